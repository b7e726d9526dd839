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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btnDelimititerCheck = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmbRowHeaders = New System.Windows.Forms.ComboBox()
        Me.cmbColumnHeaders = New System.Windows.Forms.ComboBox()
        Me.cmbValues = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCountRows = New System.Windows.Forms.Button()
        Me.btnCountCols = New System.Windows.Forms.Button()
        Me.lblNumRows = New System.Windows.Forms.Label()
        Me.lblNumCols = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.DataGridView = New System.Windows.Forms.DataGridView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lbFileList = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbFolder = New System.Windows.Forms.RadioButton()
        Me.rbFile = New System.Windows.Forms.RadioButton()
        Me.chkTextDelimeter = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTableToCreate = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbScanRows = New System.Windows.Forms.ComboBox()
        Me.chkFirstRowIsHeader = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBulkLoadFile = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnBulkLoad = New System.Windows.Forms.Button()
        Me.btnSelectFile = New System.Windows.Forms.Button()
        Me.txtFileToScan = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDelim = New System.Windows.Forms.TextBox()
        Me.rbother = New System.Windows.Forms.RadioButton()
        Me.rbpipe = New System.Windows.Forms.RadioButton()
        Me.rbtab = New System.Windows.Forms.RadioButton()
        Me.rbcsv = New System.Windows.Forms.RadioButton()
        Me.txtCheckFileReport = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDenormaliserFile = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.frameNewGroup = New System.Windows.Forms.GroupBox()
        Me.rbGroups2stddev = New System.Windows.Forms.RadioButton()
        Me.rbGroups1stdev = New System.Windows.Forms.RadioButton()
        Me.rbGroupsEqual = New System.Windows.Forms.RadioButton()
        Me.btnGenerateNewGroupField = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cmbNewNumberOfGroups = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtNewGroupFieldName = New System.Windows.Forms.TextBox()
        Me.cmbNewGroupField = New System.Windows.Forms.ComboBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnPaste = New System.Windows.Forms.Button()
        Me.lblLong = New System.Windows.Forms.Label()
        Me.lblLat = New System.Windows.Forms.Label()
        Me.cmbLat = New System.Windows.Forms.ComboBox()
        Me.cmbLong = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnGoogleEarth = New System.Windows.Forms.Button()
        Me.chkExtremesOnly = New System.Windows.Forms.CheckBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cmbGroup = New System.Windows.Forms.ComboBox()
        Me.txtLegend = New System.Windows.Forms.TextBox()
        Me.cmbDesciptionMO = New System.Windows.Forms.ComboBox()
        Me.clbDescriptionMC = New System.Windows.Forms.CheckedListBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.chkNoGrouping = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnGenerateKML = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnVerifyData = New System.Windows.Forms.Button()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cmbWorkSheets = New System.Windows.Forms.ComboBox()
        Me.txtExcelFile = New System.Windows.Forms.TextBox()
        Me.btnOpenExcel = New System.Windows.Forms.Button()
        Me.txtStyles = New System.Windows.Forms.TextBox()
        Me.txtKML = New System.Windows.Forms.RichTextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.chkAutoMerge = New System.Windows.Forms.CheckBox()
        Me.chkAutoMergeHeader = New System.Windows.Forms.CheckBox()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.frameNewGroup.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnDelimititerCheck
        '
        Me.btnDelimititerCheck.Location = New System.Drawing.Point(27, 156)
        Me.btnDelimititerCheck.Name = "btnDelimititerCheck"
        Me.btnDelimititerCheck.Size = New System.Drawing.Size(100, 28)
        Me.btnDelimititerCheck.TabIndex = 0
        Me.btnDelimititerCheck.Text = "3. Do the check"
        Me.btnDelimititerCheck.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(18, 159)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(144, 28)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "1. read column names"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'cmbRowHeaders
        '
        Me.cmbRowHeaders.FormattingEnabled = True
        Me.cmbRowHeaders.Location = New System.Drawing.Point(95, 29)
        Me.cmbRowHeaders.Name = "cmbRowHeaders"
        Me.cmbRowHeaders.Size = New System.Drawing.Size(156, 21)
        Me.cmbRowHeaders.TabIndex = 2
        '
        'cmbColumnHeaders
        '
        Me.cmbColumnHeaders.FormattingEnabled = True
        Me.cmbColumnHeaders.Location = New System.Drawing.Point(95, 56)
        Me.cmbColumnHeaders.Name = "cmbColumnHeaders"
        Me.cmbColumnHeaders.Size = New System.Drawing.Size(156, 21)
        Me.cmbColumnHeaders.TabIndex = 3
        '
        'cmbValues
        '
        Me.cmbValues.FormattingEnabled = True
        Me.cmbValues.Location = New System.Drawing.Point(95, 83)
        Me.cmbValues.Name = "cmbValues"
        Me.cmbValues.Size = New System.Drawing.Size(156, 21)
        Me.cmbValues.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(29, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "row header"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "column header"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "grid value"
        '
        'btnCountRows
        '
        Me.btnCountRows.Location = New System.Drawing.Point(262, 30)
        Me.btnCountRows.Name = "btnCountRows"
        Me.btnCountRows.Size = New System.Drawing.Size(125, 19)
        Me.btnCountRows.TabIndex = 8
        Me.btnCountRows.Text = "Count Distinct Values"
        Me.btnCountRows.UseVisualStyleBackColor = True
        '
        'btnCountCols
        '
        Me.btnCountCols.Location = New System.Drawing.Point(262, 56)
        Me.btnCountCols.Name = "btnCountCols"
        Me.btnCountCols.Size = New System.Drawing.Size(125, 19)
        Me.btnCountCols.TabIndex = 9
        Me.btnCountCols.Text = "Count Distinct Values"
        Me.btnCountCols.UseVisualStyleBackColor = True
        '
        'lblNumRows
        '
        Me.lblNumRows.AutoSize = True
        Me.lblNumRows.Location = New System.Drawing.Point(404, 29)
        Me.lblNumRows.Name = "lblNumRows"
        Me.lblNumRows.Size = New System.Drawing.Size(19, 13)
        Me.lblNumRows.TabIndex = 10
        Me.lblNumRows.Text = "??"
        '
        'lblNumCols
        '
        Me.lblNumCols.AutoSize = True
        Me.lblNumCols.Location = New System.Drawing.Point(404, 59)
        Me.lblNumCols.Name = "lblNumCols"
        Me.lblNumCols.Size = New System.Drawing.Size(19, 13)
        Me.lblNumCols.TabIndex = 11
        Me.lblNumCols.Text = "??"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(458, 19)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(106, 95)
        Me.ListBox1.TabIndex = 12
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(18, 327)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(106, 28)
        Me.Button3.TabIndex = 14
        Me.Button3.Text = "3. Generate"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'DataGridView
        '
        Me.DataGridView.AllowUserToAddRows = False
        Me.DataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView.Location = New System.Drawing.Point(130, 327)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.Size = New System.Drawing.Size(458, 214)
        Me.DataGridView.TabIndex = 15
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(7, 6)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(841, 618)
        Me.TabControl1.TabIndex = 16
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chkAutoMergeHeader)
        Me.TabPage1.Controls.Add(Me.chkAutoMerge)
        Me.TabPage1.Controls.Add(Me.lbFileList)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.chkTextDelimeter)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.txtTableToCreate)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.cmbScanRows)
        Me.TabPage1.Controls.Add(Me.chkFirstRowIsHeader)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.txtBulkLoadFile)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.btnBulkLoad)
        Me.TabPage1.Controls.Add(Me.btnSelectFile)
        Me.TabPage1.Controls.Add(Me.txtFileToScan)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.txtDelim)
        Me.TabPage1.Controls.Add(Me.rbother)
        Me.TabPage1.Controls.Add(Me.rbpipe)
        Me.TabPage1.Controls.Add(Me.rbtab)
        Me.TabPage1.Controls.Add(Me.rbcsv)
        Me.TabPage1.Controls.Add(Me.txtCheckFileReport)
        Me.TabPage1.Controls.Add(Me.btnDelimititerCheck)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(833, 592)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Check Delimiters & Bulk Load"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lbFileList
        '
        Me.lbFileList.FormattingEnabled = True
        Me.lbFileList.HorizontalScrollbar = True
        Me.lbFileList.Location = New System.Drawing.Point(638, 72)
        Me.lbFileList.Name = "lbFileList"
        Me.lbFileList.Size = New System.Drawing.Size(178, 316)
        Me.lbFileList.TabIndex = 23
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbFolder)
        Me.GroupBox3.Controls.Add(Me.rbFile)
        Me.GroupBox3.Location = New System.Drawing.Point(119, 40)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(473, 35)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        '
        'rbFolder
        '
        Me.rbFolder.AutoSize = True
        Me.rbFolder.Location = New System.Drawing.Point(99, 10)
        Me.rbFolder.Name = "rbFolder"
        Me.rbFolder.Size = New System.Drawing.Size(106, 17)
        Me.rbFolder.TabIndex = 1
        Me.rbFolder.TabStop = True
        Me.rbFolder.Text = "All files in a folder"
        Me.rbFolder.UseVisualStyleBackColor = True
        '
        'rbFile
        '
        Me.rbFile.AutoSize = True
        Me.rbFile.Checked = True
        Me.rbFile.Location = New System.Drawing.Point(6, 10)
        Me.rbFile.Name = "rbFile"
        Me.rbFile.Size = New System.Drawing.Size(83, 17)
        Me.rbFile.TabIndex = 0
        Me.rbFile.TabStop = True
        Me.rbFile.Text = "A Single File"
        Me.rbFile.UseVisualStyleBackColor = True
        '
        'chkTextDelimeter
        '
        Me.chkTextDelimeter.AutoSize = True
        Me.chkTextDelimeter.Location = New System.Drawing.Point(401, 126)
        Me.chkTextDelimeter.Name = "chkTextDelimeter"
        Me.chkTextDelimeter.Size = New System.Drawing.Size(241, 17)
        Me.chkTextDelimeter.TabIndex = 21
        Me.chkTextDelimeter.Text = "Fields contain quoted text (eg ""this is, a field"")"
        Me.chkTextDelimeter.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(131, 164)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(190, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "see 'Data' tab for a preview of the data"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 454)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Table to create :"
        '
        'txtTableToCreate
        '
        Me.txtTableToCreate.Location = New System.Drawing.Point(97, 451)
        Me.txtTableToCreate.Name = "txtTableToCreate"
        Me.txtTableToCreate.Size = New System.Drawing.Size(256, 20)
        Me.txtTableToCreate.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 485)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(181, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Rows to scan to determine field type:"
        '
        'cmbScanRows
        '
        Me.cmbScanRows.FormattingEnabled = True
        Me.cmbScanRows.Items.AddRange(New Object() {"10", "100", "1,000", "10,000", "ALL"})
        Me.cmbScanRows.Location = New System.Drawing.Point(193, 477)
        Me.cmbScanRows.Name = "cmbScanRows"
        Me.cmbScanRows.Size = New System.Drawing.Size(65, 21)
        Me.cmbScanRows.TabIndex = 16
        Me.cmbScanRows.Text = "1,000"
        '
        'chkFirstRowIsHeader
        '
        Me.chkFirstRowIsHeader.AutoSize = True
        Me.chkFirstRowIsHeader.Checked = True
        Me.chkFirstRowIsHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFirstRowIsHeader.Location = New System.Drawing.Point(330, 481)
        Me.chkFirstRowIsHeader.Name = "chkFirstRowIsHeader"
        Me.chkFirstRowIsHeader.Size = New System.Drawing.Size(175, 17)
        Me.chkFirstRowIsHeader.TabIndex = 15
        Me.chkFirstRowIsHeader.Text = "First Row Contains Field Names"
        Me.chkFirstRowIsHeader.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 428)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "file to load :"
        '
        'txtBulkLoadFile
        '
        Me.txtBulkLoadFile.Enabled = False
        Me.txtBulkLoadFile.Location = New System.Drawing.Point(97, 425)
        Me.txtBulkLoadFile.Name = "txtBulkLoadFile"
        Me.txtBulkLoadFile.Size = New System.Drawing.Size(508, 20)
        Me.txtBulkLoadFile.TabIndex = 13
        Me.txtBulkLoadFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(23, 397)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(313, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "SQL code can be generated to bulk load the file into SQL server."
        '
        'btnBulkLoad
        '
        Me.btnBulkLoad.Location = New System.Drawing.Point(6, 513)
        Me.btnBulkLoad.Name = "btnBulkLoad"
        Me.btnBulkLoad.Size = New System.Drawing.Size(121, 28)
        Me.btnBulkLoad.TabIndex = 11
        Me.btnBulkLoad.Text = "4. Generate SQL"
        Me.btnBulkLoad.UseVisualStyleBackColor = True
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Location = New System.Drawing.Point(27, 51)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(83, 45)
        Me.btnSelectFile.TabIndex = 10
        Me.btnSelectFile.Text = "1. Select File / Folder"
        Me.btnSelectFile.UseVisualStyleBackColor = True
        '
        'txtFileToScan
        '
        Me.txtFileToScan.Location = New System.Drawing.Point(116, 77)
        Me.txtFileToScan.Name = "txtFileToScan"
        Me.txtFileToScan.Size = New System.Drawing.Size(476, 20)
        Me.txtFileToScan.TabIndex = 9
        Me.txtFileToScan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(29, 111)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "2. Specify Delimiter :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(24, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(653, 26)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'txtDelim
        '
        Me.txtDelim.Location = New System.Drawing.Point(319, 127)
        Me.txtDelim.Name = "txtDelim"
        Me.txtDelim.Size = New System.Drawing.Size(50, 20)
        Me.txtDelim.TabIndex = 6
        Me.txtDelim.Visible = False
        '
        'rbother
        '
        Me.rbother.AutoSize = True
        Me.rbother.Location = New System.Drawing.Point(271, 127)
        Me.rbother.Name = "rbother"
        Me.rbother.Size = New System.Drawing.Size(49, 17)
        Me.rbother.TabIndex = 5
        Me.rbother.Text = "other"
        Me.rbother.UseVisualStyleBackColor = True
        '
        'rbpipe
        '
        Me.rbpipe.AutoSize = True
        Me.rbpipe.Location = New System.Drawing.Point(118, 127)
        Me.rbpipe.Name = "rbpipe"
        Me.rbpipe.Size = New System.Drawing.Size(62, 17)
        Me.rbpipe.TabIndex = 4
        Me.rbpipe.Text = "pipe ( | )"
        Me.rbpipe.UseVisualStyleBackColor = True
        '
        'rbtab
        '
        Me.rbtab.AutoSize = True
        Me.rbtab.Location = New System.Drawing.Point(202, 127)
        Me.rbtab.Name = "rbtab"
        Me.rbtab.Size = New System.Drawing.Size(40, 17)
        Me.rbtab.TabIndex = 3
        Me.rbtab.Text = "tab"
        Me.rbtab.UseVisualStyleBackColor = True
        '
        'rbcsv
        '
        Me.rbcsv.AutoSize = True
        Me.rbcsv.Checked = True
        Me.rbcsv.Location = New System.Drawing.Point(32, 127)
        Me.rbcsv.Name = "rbcsv"
        Me.rbcsv.Size = New System.Drawing.Size(59, 17)
        Me.rbcsv.TabIndex = 2
        Me.rbcsv.TabStop = True
        Me.rbcsv.Text = "comma"
        Me.rbcsv.UseVisualStyleBackColor = True
        '
        'txtCheckFileReport
        '
        Me.txtCheckFileReport.Location = New System.Drawing.Point(26, 198)
        Me.txtCheckFileReport.Multiline = True
        Me.txtCheckFileReport.Name = "txtCheckFileReport"
        Me.txtCheckFileReport.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCheckFileReport.Size = New System.Drawing.Size(566, 186)
        Me.txtCheckFileReport.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.ListView1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(833, 592)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Data"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(12, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(314, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "This grid will just preview the data read by many of the other tabs."
        '
        'ListView1
        '
        Me.ListView1.Location = New System.Drawing.Point(3, 39)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(814, 542)
        Me.ListView1.TabIndex = 22
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.txtDenormaliserFile)
        Me.TabPage2.Controls.Add(Me.DataGridView)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(833, 592)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Rows to Grid"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(15, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(538, 65)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = resources.GetString("Label15.Text")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.btnCountRows)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbValues)
        Me.GroupBox1.Controls.Add(Me.ListBox1)
        Me.GroupBox1.Controls.Add(Me.cmbColumnHeaders)
        Me.GroupBox1.Controls.Add(Me.btnCountCols)
        Me.GroupBox1.Controls.Add(Me.lblNumCols)
        Me.GroupBox1.Controls.Add(Me.cmbRowHeaders)
        Me.GroupBox1.Controls.Add(Me.lblNumRows)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 193)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(570, 128)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "2.  Specify the 3 fields required..."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(259, 83)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(177, 39)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "The counts give you the size of the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "resulting grid - check its not going to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "be too big."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(15, 117)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(535, 13)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "First do stages 1-3 of the 'Check Delimiters and Bulk Load' tab to check the file." & _
    " The file will then be listed here..."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(4, 136)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "file to transform :"
        '
        'txtDenormaliserFile
        '
        Me.txtDenormaliserFile.Enabled = False
        Me.txtDenormaliserFile.Location = New System.Drawing.Point(94, 133)
        Me.txtDenormaliserFile.Name = "txtDenormaliserFile"
        Me.txtDenormaliserFile.Size = New System.Drawing.Size(508, 20)
        Me.txtDenormaliserFile.TabIndex = 16
        Me.txtDenormaliserFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label20)
        Me.TabPage4.Controls.Add(Me.frameNewGroup)
        Me.TabPage4.Controls.Add(Me.DataGridView1)
        Me.TabPage4.Controls.Add(Me.Label21)
        Me.TabPage4.Controls.Add(Me.btnPaste)
        Me.TabPage4.Controls.Add(Me.lblLong)
        Me.TabPage4.Controls.Add(Me.lblLat)
        Me.TabPage4.Controls.Add(Me.cmbLat)
        Me.TabPage4.Controls.Add(Me.cmbLong)
        Me.TabPage4.Controls.Add(Me.GroupBox2)
        Me.TabPage4.Controls.Add(Me.btnVerifyData)
        Me.TabPage4.Controls.Add(Me.Label54)
        Me.TabPage4.Controls.Add(Me.cmbWorkSheets)
        Me.TabPage4.Controls.Add(Me.txtExcelFile)
        Me.TabPage4.Controls.Add(Me.btnOpenExcel)
        Me.TabPage4.Controls.Add(Me.txtStyles)
        Me.TabPage4.Controls.Add(Me.txtKML)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(833, 592)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Google Earth Maps"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(93, 22)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(265, 39)
        Me.Label20.TabIndex = 47
        Me.Label20.Text = "This will generate a KML file to plot in Google Earth." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The source file must contain the latit" & _
    "ude and longitude." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The markers can be coloured by a grouping fie" & _
    "ld"
        '
        'frameNewGroup
        '
        Me.frameNewGroup.Controls.Add(Me.rbGroups2stddev)
        Me.frameNewGroup.Controls.Add(Me.rbGroups1stdev)
        Me.frameNewGroup.Controls.Add(Me.rbGroupsEqual)
        Me.frameNewGroup.Controls.Add(Me.btnGenerateNewGroupField)
        Me.frameNewGroup.Controls.Add(Me.Label41)
        Me.frameNewGroup.Controls.Add(Me.Label40)
        Me.frameNewGroup.Controls.Add(Me.Label39)
        Me.frameNewGroup.Controls.Add(Me.cmbNewNumberOfGroups)
        Me.frameNewGroup.Controls.Add(Me.Label38)
        Me.frameNewGroup.Controls.Add(Me.txtNewGroupFieldName)
        Me.frameNewGroup.Controls.Add(Me.cmbNewGroupField)
        Me.frameNewGroup.Location = New System.Drawing.Point(19, 228)
        Me.frameNewGroup.Name = "frameNewGroup"
        Me.frameNewGroup.Size = New System.Drawing.Size(445, 142)
        Me.frameNewGroup.TabIndex = 46
        Me.frameNewGroup.TabStop = False
        Me.frameNewGroup.Text = "Group - use to colour the map markers by"
        '
        'rbGroups2stddev
        '
        Me.rbGroups2stddev.AutoSize = True
        Me.rbGroups2stddev.Location = New System.Drawing.Point(207, 119)
        Me.rbGroups2stddev.Name = "rbGroups2stddev"
        Me.rbGroups2stddev.Size = New System.Drawing.Size(93, 17)
        Me.rbGroups2stddev.TabIndex = 46
        Me.rbGroups2stddev.Text = "Real Extremes"
        Me.rbGroups2stddev.UseVisualStyleBackColor = True
        '
        'rbGroups1stdev
        '
        Me.rbGroups1stdev.AutoSize = True
        Me.rbGroups1stdev.Checked = True
        Me.rbGroups1stdev.Location = New System.Drawing.Point(207, 101)
        Me.rbGroups1stdev.Name = "rbGroups1stdev"
        Me.rbGroups1stdev.Size = New System.Drawing.Size(116, 17)
        Me.rbGroups1stdev.TabIndex = 45
        Me.rbGroups1stdev.TabStop = True
        Me.rbGroups1stdev.Text = "Moderate Extremes"
        Me.rbGroups1stdev.UseVisualStyleBackColor = True
        '
        'rbGroupsEqual
        '
        Me.rbGroupsEqual.AutoSize = True
        Me.rbGroupsEqual.Location = New System.Drawing.Point(207, 83)
        Me.rbGroupsEqual.Name = "rbGroupsEqual"
        Me.rbGroupsEqual.Size = New System.Drawing.Size(118, 17)
        Me.rbGroupsEqual.TabIndex = 44
        Me.rbGroupsEqual.Text = "Equal Sized Groups"
        Me.rbGroupsEqual.UseVisualStyleBackColor = True
        '
        'btnGenerateNewGroupField
        '
        Me.btnGenerateNewGroupField.Location = New System.Drawing.Point(357, 97)
        Me.btnGenerateNewGroupField.Name = "btnGenerateNewGroupField"
        Me.btnGenerateNewGroupField.Size = New System.Drawing.Size(82, 34)
        Me.btnGenerateNewGroupField.TabIndex = 42
        Me.btnGenerateNewGroupField.Text = "Generate"
        Me.btnGenerateNewGroupField.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(23, 85)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(122, 13)
        Me.Label41.TabIndex = 41
        Me.Label41.Text = "in this number of groups:"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(162, 26)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(13, 13)
        Me.Label40.TabIndex = 40
        Me.Label40.Text = "="
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(204, 26)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(55, 13)
        Me.Label39.TabIndex = 39
        Me.Label39.Text = "This Field:"
        '
        'cmbNewNumberOfGroups
        '
        Me.cmbNewNumberOfGroups.FormattingEnabled = True
        Me.cmbNewNumberOfGroups.Location = New System.Drawing.Point(92, 101)
        Me.cmbNewNumberOfGroups.Name = "cmbNewNumberOfGroups"
        Me.cmbNewNumberOfGroups.Size = New System.Drawing.Size(52, 21)
        Me.cmbNewNumberOfGroups.TabIndex = 38
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(35, 25)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(81, 13)
        Me.Label38.TabIndex = 37
        Me.Label38.Text = "new field name:"
        '
        'txtNewGroupFieldName
        '
        Me.txtNewGroupFieldName.Location = New System.Drawing.Point(7, 51)
        Me.txtNewGroupFieldName.Name = "txtNewGroupFieldName"
        Me.txtNewGroupFieldName.Size = New System.Drawing.Size(138, 20)
        Me.txtNewGroupFieldName.TabIndex = 36
        Me.txtNewGroupFieldName.Text = "group_"
        '
        'cmbNewGroupField
        '
        Me.cmbNewGroupField.FormattingEnabled = True
        Me.cmbNewGroupField.Location = New System.Drawing.Point(207, 51)
        Me.cmbNewGroupField.Name = "cmbNewGroupField"
        Me.cmbNewGroupField.Size = New System.Drawing.Size(232, 21)
        Me.cmbNewGroupField.TabIndex = 32
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(14, 378)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(810, 208)
        Me.DataGridView1.TabIndex = 12
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(93, 96)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(16, 13)
        Me.Label21.TabIndex = 45
        Me.Label21.Text = "or"
        '
        'btnPaste
        '
        Me.btnPaste.Location = New System.Drawing.Point(11, 80)
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(70, 47)
        Me.btnPaste.TabIndex = 44
        Me.btnPaste.Text = "Paste Data from Clipboard"
        Me.btnPaste.UseVisualStyleBackColor = True
        '
        'lblLong
        '
        Me.lblLong.AutoSize = True
        Me.lblLong.Location = New System.Drawing.Point(23, 202)
        Me.lblLong.Name = "lblLong"
        Me.lblLong.Size = New System.Drawing.Size(54, 13)
        Me.lblLong.TabIndex = 37
        Me.lblLong.Text = "Longitude"
        '
        'lblLat
        '
        Me.lblLat.AutoSize = True
        Me.lblLat.Location = New System.Drawing.Point(23, 173)
        Me.lblLat.Name = "lblLat"
        Me.lblLat.Size = New System.Drawing.Size(45, 13)
        Me.lblLat.TabIndex = 36
        Me.lblLat.Text = "Latitude"
        '
        'cmbLat
        '
        Me.cmbLat.FormattingEnabled = True
        Me.cmbLat.Location = New System.Drawing.Point(78, 170)
        Me.cmbLat.Name = "cmbLat"
        Me.cmbLat.Size = New System.Drawing.Size(298, 21)
        Me.cmbLat.TabIndex = 38
        '
        'cmbLong
        '
        Me.cmbLong.FormattingEnabled = True
        Me.cmbLong.Location = New System.Drawing.Point(78, 199)
        Me.cmbLong.Name = "cmbLong"
        Me.cmbLong.Size = New System.Drawing.Size(298, 21)
        Me.cmbLong.TabIndex = 39
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnGoogleEarth)
        Me.GroupBox2.Controls.Add(Me.chkExtremesOnly)
        Me.GroupBox2.Controls.Add(Me.Label47)
        Me.GroupBox2.Controls.Add(Me.cmbGroup)
        Me.GroupBox2.Controls.Add(Me.txtLegend)
        Me.GroupBox2.Controls.Add(Me.cmbDesciptionMO)
        Me.GroupBox2.Controls.Add(Me.clbDescriptionMC)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.chkNoGrouping)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.btnGenerateKML)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Location = New System.Drawing.Point(472, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(352, 368)
        Me.GroupBox2.TabIndex = 35
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Generate Map"
        '
        'btnGoogleEarth
        '
        Me.btnGoogleEarth.Location = New System.Drawing.Point(203, 315)
        Me.btnGoogleEarth.Name = "btnGoogleEarth"
        Me.btnGoogleEarth.Size = New System.Drawing.Size(143, 42)
        Me.btnGoogleEarth.TabIndex = 44
        Me.btnGoogleEarth.Text = "View saved map in Google Earth"
        Me.btnGoogleEarth.UseVisualStyleBackColor = True
        '
        'chkExtremesOnly
        '
        Me.chkExtremesOnly.AutoSize = True
        Me.chkExtremesOnly.Location = New System.Drawing.Point(253, 68)
        Me.chkExtremesOnly.Name = "chkExtremesOnly"
        Me.chkExtremesOnly.Size = New System.Drawing.Size(91, 17)
        Me.chkExtremesOnly.TabIndex = 32
        Me.chkExtremesOnly.Text = "Extremes only"
        Me.chkExtremesOnly.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(6, 221)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(43, 13)
        Me.Label47.TabIndex = 35
        Me.Label47.Text = "Legend"
        '
        'cmbGroup
        '
        Me.cmbGroup.FormattingEnabled = True
        Me.cmbGroup.Location = New System.Drawing.Point(138, 41)
        Me.cmbGroup.Name = "cmbGroup"
        Me.cmbGroup.Size = New System.Drawing.Size(208, 21)
        Me.cmbGroup.TabIndex = 9
        '
        'txtLegend
        '
        Me.txtLegend.Location = New System.Drawing.Point(11, 240)
        Me.txtLegend.Multiline = True
        Me.txtLegend.Name = "txtLegend"
        Me.txtLegend.Size = New System.Drawing.Size(335, 58)
        Me.txtLegend.TabIndex = 34
        '
        'cmbDesciptionMO
        '
        Me.cmbDesciptionMO.FormattingEnabled = True
        Me.cmbDesciptionMO.Location = New System.Drawing.Point(139, 92)
        Me.cmbDesciptionMO.Name = "cmbDesciptionMO"
        Me.cmbDesciptionMO.Size = New System.Drawing.Size(208, 21)
        Me.cmbDesciptionMO.TabIndex = 25
        '
        'clbDescriptionMC
        '
        Me.clbDescriptionMC.FormattingEnabled = True
        Me.clbDescriptionMC.Location = New System.Drawing.Point(139, 125)
        Me.clbDescriptionMC.Name = "clbDescriptionMC"
        Me.clbDescriptionMC.Size = New System.Drawing.Size(208, 109)
        Me.clbDescriptionMC.TabIndex = 33
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 92)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(124, 13)
        Me.Label16.TabIndex = 24
        Me.Label16.Text = "Description (mouse over)"
        '
        'chkNoGrouping
        '
        Me.chkNoGrouping.AutoSize = True
        Me.chkNoGrouping.Location = New System.Drawing.Point(58, 68)
        Me.chkNoGrouping.Name = "chkNoGrouping"
        Me.chkNoGrouping.Size = New System.Drawing.Size(176, 17)
        Me.chkNoGrouping.TabIndex = 22
        Me.chkNoGrouping.Text = "Just colour all markers the same"
        Me.chkNoGrouping.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(7, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(231, 16)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "What do you want to map today?"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(40, 49)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(92, 13)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Colour Markers by"
        '
        'btnGenerateKML
        '
        Me.btnGenerateKML.Location = New System.Drawing.Point(6, 316)
        Me.btnGenerateKML.Name = "btnGenerateKML"
        Me.btnGenerateKML.Size = New System.Drawing.Size(148, 42)
        Me.btnGenerateKML.TabIndex = 11
        Me.btnGenerateKML.Text = "Generate, Save and View in Google Earth"
        Me.btnGenerateKML.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 125)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(125, 13)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "Description (mouse click)"
        '
        'btnVerifyData
        '
        Me.btnVerifyData.Location = New System.Drawing.Point(401, 289)
        Me.btnVerifyData.Name = "btnVerifyData"
        Me.btnVerifyData.Size = New System.Drawing.Size(41, 27)
        Me.btnVerifyData.TabIndex = 13
        Me.btnVerifyData.Text = "Veryify Data"
        Me.btnVerifyData.UseVisualStyleBackColor = True
        Me.btnVerifyData.Visible = False
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(198, 109)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(68, 13)
        Me.Label54.TabIndex = 11
        Me.Label54.Text = "Select Sheet"
        '
        'cmbWorkSheets
        '
        Me.cmbWorkSheets.FormattingEnabled = True
        Me.cmbWorkSheets.Location = New System.Drawing.Point(277, 106)
        Me.cmbWorkSheets.Name = "cmbWorkSheets"
        Me.cmbWorkSheets.Size = New System.Drawing.Size(179, 21)
        Me.cmbWorkSheets.TabIndex = 10
        '
        'txtExcelFile
        '
        Me.txtExcelFile.Location = New System.Drawing.Point(198, 80)
        Me.txtExcelFile.Name = "txtExcelFile"
        Me.txtExcelFile.Size = New System.Drawing.Size(258, 20)
        Me.txtExcelFile.TabIndex = 9
        '
        'btnOpenExcel
        '
        Me.btnOpenExcel.Location = New System.Drawing.Point(122, 80)
        Me.btnOpenExcel.Name = "btnOpenExcel"
        Me.btnOpenExcel.Size = New System.Drawing.Size(70, 47)
        Me.btnOpenExcel.TabIndex = 5
        Me.btnOpenExcel.Text = "Select Excel  File"
        Me.btnOpenExcel.UseVisualStyleBackColor = True
        '
        'txtStyles
        '
        Me.txtStyles.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtStyles.Location = New System.Drawing.Point(16, 385)
        Me.txtStyles.Multiline = True
        Me.txtStyles.Name = "txtStyles"
        Me.txtStyles.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtStyles.Size = New System.Drawing.Size(448, 78)
        Me.txtStyles.TabIndex = 41
        Me.txtStyles.Text = resources.GetString("txtStyles.Text")
        Me.txtStyles.Visible = False
        Me.txtStyles.WordWrap = False
        '
        'txtKML
        '
        Me.txtKML.DetectUrls = False
        Me.txtKML.EnableAutoDragDrop = True
        Me.txtKML.Location = New System.Drawing.Point(17, 293)
        Me.txtKML.Name = "txtKML"
        Me.txtKML.Size = New System.Drawing.Size(447, 74)
        Me.txtKML.TabIndex = 40
        Me.txtKML.Text = ""
        Me.txtKML.Visible = False
        Me.txtKML.WordWrap = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 627)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(929, 22)
        Me.StatusStrip1.TabIndex = 30
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(121, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(121, 17)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        '
        'chkAutoMerge
        '
        Me.chkAutoMerge.AutoSize = True
        Me.chkAutoMerge.Checked = True
        Me.chkAutoMerge.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoMerge.Location = New System.Drawing.Point(333, 163)
        Me.chkAutoMerge.Name = "chkAutoMerge"
        Me.chkAutoMerge.Size = New System.Drawing.Size(128, 17)
        Me.chkAutoMerge.TabIndex = 24
        Me.chkAutoMerge.Text = "Clean and Merge files"
        Me.chkAutoMerge.UseVisualStyleBackColor = True
        '
        'chkAutoMergeHeader
        '
        Me.chkAutoMergeHeader.AutoSize = True
        Me.chkAutoMergeHeader.Checked = True
        Me.chkAutoMergeHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoMergeHeader.Location = New System.Drawing.Point(464, 163)
        Me.chkAutoMergeHeader.Name = "chkAutoMergeHeader"
        Me.chkAutoMergeHeader.Size = New System.Drawing.Size(154, 17)
        Me.chkAutoMergeHeader.TabIndex = 25
        Me.chkAutoMergeHeader.Text = "First Rows are Field Names"
        Me.chkAutoMergeHeader.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(929, 649)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Phils Nifty Tools"
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.frameNewGroup.ResumeLayout(False)
        Me.frameNewGroup.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
