Imports WindowsApplication1

Public Class StartTests
    ''' <summary>
    ''' Opening raises only the welcome box, which Open answers with OK; group counts 2 to 5 are
    ''' offered with 3 chosen.
    ''' </summary>
    <Fact>
    Public Sub StartsWithTheWelcomeBoxAndFourTabs()
        Dim f = Open()
        Assert.StartsWith("Sams Nifty Tool", Said.Single())
        Assert.Equal("Ready", f.ToolStripStatusLabel1.Text)
        Assert.Equal({"Check Delimiters & Bulk Load", "Data", "Rows to Grid", "Google Earth Maps"}, f.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        Assert.Equal({2, 3, 4, 5}, f.cmbNewNumberOfGroups.Items.Cast(Of Integer))
        Assert.Equal("3", f.cmbNewNumberOfGroups.Text)
    End Sub
End Class
