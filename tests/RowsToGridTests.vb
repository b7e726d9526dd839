Imports WindowsApplication1

' Tab "Rows to Grid", fed by the file checked on the first tab.
Public Class RowsToGridTests
    ''' <summary>
    ''' Checks a pipe-delimited file on the first tab, and the Rows to Grid tab is expected to take
    ''' its path from the bulk load box.
    ''' </summary>
    Private Shared Function Checked(ByVal ParamArray lines As String()) As Form1
        Dim f = Open()
        f.rbpipe.Checked = True
        Click(f.btnSelectFile, WriteFile(NewFolder(), "visits.txt", lines))
        Click(f.btnDelimititerCheck, "OK")
        Return f
    End Function

    Private Shared ReadOnly visits As String() = {"theatre|day|patients", "A|Mon|3", "A|Mon|2.5", "B|Mon|4", "A|Tue|1", "B|Tue|5", "B|Tue|closed", "C|Wed|7"}

    <Fact>
    Public Sub ReadColumnNamesFillsTheCombosWithTheirDefaults()
        Dim f = Checked(visits)
        Assert.Equal(f.txtBulkLoadFile.Text, f.txtDenormaliserFile.Text)
        ' Reading column names is expected to fill all three combos with the header and default
        ' them to the first, second and third columns.
        Click(f.Button2)
        For Each combo In {f.cmbRowHeaders, f.cmbColumnHeaders, f.cmbValues}
            Assert.Equal({"theatre", "day", "patients"}, combo.Items.Cast(Of String))
        Next
        Assert.Equal("theatre", f.cmbRowHeaders.Text)
        Assert.Equal("day", f.cmbColumnHeaders.Text)
        Assert.Equal("patients", f.cmbValues.Text)
    End Sub

    ''' <summary>
    ''' Theatres A, B and C count 3; patients has seven distinct values including closed, sorted in
    ''' current-culture order.
    ''' </summary>
    <Fact>
    Public Sub CountDistinctValuesGivesTheCountAndTheSortedValues()
        Dim f = Checked(visits)
        Click(f.Button2)
        Click(f.btnCountRows)
        Assert.Equal("3", f.lblNumRows.Text)
        Assert.Equal({"A", "B", "C"}, f.ListBox1.Items.Cast(Of String))
        f.cmbColumnHeaders.Text = "patients"
        Click(f.btnCountCols)
        Assert.Equal("7", f.lblNumCols.Text)
        Assert.Equal({"1", "2.5", "3", "4", "5", "7", "closed"}.OrderBy(Function(s) s, StringComparer.CurrentCulture), f.ListBox1.Items.Cast(Of String))

        ' With no column chosen the count is expected to be -99.
        f.cmbRowHeaders.Text = ""
        Click(f.btnCountRows)
        Assert.Equal("-99", f.lblNumRows.Text)
    End Sub

    <Fact>
    Public Sub GenerateFillsTheGridAndSavesIt()
        ' A blank line, which the check passes over, adds no value.
        Dim f = Checked(visits.Take(3).Concat({""}).Concat(visits.Skip(3)).ToArray())
        Click(f.Button2)
        Dim saved = IO.Path.Combine(NewFolder(), "grid.txt")
        ' Values for one theatre and day combine: A on Mon gives 3 + 2.5 = 5.5, while B on Tue,
        ' with 5 and closed, shows closed; empty cells show blank in the grid and ? in the saved
        ' pipe-delimited file.
        Click(f.Button3, saved, "OK")
        Assert.Equal("Done", Said.Single())
        Dim g = f.DataGridView
        Assert.Equal({"day_Mon", "day_Tue", "day_Wed"}, g.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
        Assert.Equal({"theatre_A", "theatre_B", "theatre_C"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.HeaderCell.Value)))
        Assert.Equal({"5.5", "1", "", "4", "closed", "", "", "", "7"},
                     g.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value))))
        Assert.Equal({"theatre|day_Mon|day_Tue|day_Wed", "theatre_A|5.5|1|?", "theatre_B|4|closed|?", "theatre_C|?|?|7"}, IO.File.ReadAllLines(saved))
    End Sub
End Class
