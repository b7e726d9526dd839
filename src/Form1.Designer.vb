<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnDelimititerCheck As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cmbRowHeaders As System.Windows.Forms.ComboBox
    Friend WithEvents cmbColumnHeaders As System.Windows.Forms.ComboBox
    Friend WithEvents cmbValues As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCountRows As System.Windows.Forms.Button
    Friend WithEvents btnCountCols As System.Windows.Forms.Button
    Friend WithEvents lblNumRows As System.Windows.Forms.Label
    Friend WithEvents lblNumCols As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents DataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtCheckFileReport As System.Windows.Forms.TextBox
    Friend WithEvents txtDelim As System.Windows.Forms.TextBox
    Friend WithEvents rbother As System.Windows.Forms.RadioButton
    Friend WithEvents rbpipe As System.Windows.Forms.RadioButton
    Friend WithEvents rbtab As System.Windows.Forms.RadioButton
    Friend WithEvents rbcsv As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnSelectFile As System.Windows.Forms.Button
    Friend WithEvents txtFileToScan As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnBulkLoad As System.Windows.Forms.Button
    Friend WithEvents txtBulkLoadFile As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbScanRows As System.Windows.Forms.ComboBox
    Friend WithEvents chkFirstRowIsHeader As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTableToCreate As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtDenormaliserFile As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents btnOpenExcel As System.Windows.Forms.Button
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents cmbWorkSheets As System.Windows.Forms.ComboBox
    Friend WithEvents txtExcelFile As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents btnVerifyData As System.Windows.Forms.Button
    Friend WithEvents lblLong As System.Windows.Forms.Label
    Friend WithEvents lblLat As System.Windows.Forms.Label
    Friend WithEvents cmbLat As System.Windows.Forms.ComboBox
    Friend WithEvents cmbLong As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkExtremesOnly As System.Windows.Forms.CheckBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents cmbGroup As System.Windows.Forms.ComboBox
    Friend WithEvents txtLegend As System.Windows.Forms.TextBox
    Friend WithEvents cmbDesciptionMO As System.Windows.Forms.ComboBox
    Friend WithEvents clbDescriptionMC As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chkNoGrouping As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnGenerateKML As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtKML As System.Windows.Forms.RichTextBox
    Friend WithEvents txtStyles As System.Windows.Forms.TextBox
    Friend WithEvents btnGoogleEarth As System.Windows.Forms.Button
    Friend WithEvents btnPaste As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents frameNewGroup As System.Windows.Forms.GroupBox
    Friend WithEvents rbGroups2stddev As System.Windows.Forms.RadioButton
    Friend WithEvents rbGroups1stdev As System.Windows.Forms.RadioButton
    Friend WithEvents rbGroupsEqual As System.Windows.Forms.RadioButton
    Friend WithEvents btnGenerateNewGroupField As System.Windows.Forms.Button
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cmbNewNumberOfGroups As System.Windows.Forms.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtNewGroupFieldName As System.Windows.Forms.TextBox
    Friend WithEvents cmbNewGroupField As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents chkTextDelimeter As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbFolder As System.Windows.Forms.RadioButton
    Friend WithEvents rbFile As System.Windows.Forms.RadioButton
    Friend WithEvents lbFileList As System.Windows.Forms.ListBox
    Friend WithEvents chkAutoMerge As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoMergeHeader As System.Windows.Forms.CheckBox

End Class
