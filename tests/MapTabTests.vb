Imports System.IO.Compression
Imports WindowsApplication1

' Tab "Google Earth Maps".
Public Class MapTabTests
    ' Towns with a blank column and a blank row; Hull's latitude is no number, Diss has no score.
    Private Shared ReadOnly towns As String()() = {
        New String() {"name", "lat", "lon", "blank", "score"},
        New String() {"Leeds", "53.8", "-1.55", "", "10"},
        New String() {"York", "53.96", "-1.08", "", "1"},
        New String() {"", "", "", "", ""},
        New String() {"Hull", "x", "-0.33", "", "9"},
        New String() {"Bath & Wells", "51.38", "-2.36", "", "19"},
        New String() {"Ely", "52.4", "0.26", "", "8"},
        New String() {"Wells", "51.21", "-2.65", "", "11"},
        New String() {"Ripon", "54.14", "-1.52", "", "12"},
        New String() {"Diss", "52.38", "1.11", "", "n/a"}}

    ''' <summary>
    ''' Puts the rows on the clipboard as tab-separated lines joined by CR LF, then clicks Paste.
    ''' </summary>
    Private Shared Function Pasted(ByVal rows As IEnumerable(Of String())) As Form1
        Dim f = Open()
        Clipboard.SetText(String.Join(vbCrLf, rows.Select(Function(r) String.Join(vbTab, r))))
        Click(f.btnPaste)
        Return f
    End Function

    ''' <summary>
    ''' Value.ToString() throws on a Nothing value, so the asserts rely on each cell holding a
    ''' value, an empty string included.
    ''' </summary>
    Private Shared Function Cells(ByVal f As Form1, ByVal column As String) As IEnumerable(Of String)
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(column).Value.ToString())
    End Function

    Private Shared Function Headers(ByVal f As Form1) As IEnumerable(Of String)
        Return f.DataGridView1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText)
    End Function

    ' A workbook of the given sheets, each a list of rows; numbers become number cells.
    Private Shared Function Workbook(ByVal path As String, ByVal sheets As Dictionary(Of String, String()())) As String
        ' Writes a minimal SpreadsheetML package by hand: a root relationship to the workbook, the
        ' workbook listing each sheet with an rId, the workbook relationships mapping each rId to
        ' a worksheet part, then one worksheet per sheet.
        Const main = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Const rels = "http://schemas.openxmlformats.org/package/2006/relationships"
        Const relType = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/"
        ' The zip is only complete once the archive is disposed at End Using, which is why the
        ' path is returned after the block.
        Using zip As New ZipArchive(IO.File.Create(path), ZipArchiveMode.Create)
            Dim part = Sub(name As String, xml As String)
                           Using w As New IO.StreamWriter(zip.CreateEntry(name).Open())
                               w.Write(xml)
                           End Using
                       End Sub
            part("_rels/.rels", $"<Relationships xmlns=""{rels}""><Relationship Id=""rId1"" Type=""{relType}officeDocument"" Target=""xl/workbook.xml""/></Relationships>")
            Dim names = sheets.Keys.ToList()
            part("xl/workbook.xml", $"<workbook xmlns=""{main}"" xmlns:r=""{relType.TrimEnd("/"c)}""><sheets>" &
                 String.Concat(names.Select(Function(n, i) $"<sheet name=""{n}"" sheetId=""{i + 1}"" r:id=""rId{i + 1}""/>")) & "</sheets></workbook>")
            part("xl/_rels/workbook.xml.rels", $"<Relationships xmlns=""{rels}"">" &
                 String.Concat(names.Select(Function(n, i) $"<Relationship Id=""rId{i + 1}"" Type=""{relType}worksheet"" Target=""worksheets/sheet{i + 1}.xml""/>")) & "</Relationships>")
            ' Sheet i is written to sheetN.xml with N = i + 1, matching its rId and target, so the
            ' dictionary's order is the workbook's sheet order.
            For i = 0 To names.Count - 1
                ' An empty string writes no cell, numeric strings become value cells and others
                ' inline strings with XML escaped; ChrW(65 + c) makes column 0 A and column 4 E,
                ' which only holds for up to 26 columns.
                part($"xl/worksheets/sheet{i + 1}.xml", $"<worksheet xmlns=""{main}""><sheetData>" & String.Concat(sheets(names(i)).Select(
                     Function(row, r) $"<row r=""{r + 1}"">" & String.Concat(row.Select(Function(v, c) If(v = "", "",
                         If(IsNumeric(v), $"<c r=""{ChrW(65 + c)}{r + 1}""><v>{v}</v></c>",
                            $"<c r=""{ChrW(65 + c)}{r + 1}"" t=""inlineStr""><is><t>{Security.SecurityElement.Escape(v)}</t></is></c>")))) & "</row>")) & "</sheetData></worksheet>")
            Next
        End Using
        Return path
    End Function

    ''' <summary>
    ''' Sheets are expected to be listed with a $ suffix and the first selected, the blank column
    ''' and row dropped, the lat and long combos set to Latitude and Longitude, and the folder
    ''' stored in xldirectory.
    ''' </summary>
    <Fact>
    Public Sub SelectAnExcelFileListsItsSheetsAndFillsTheGridFromTheFirst()
        Dim f = Open()
        Dim folder = NewFolder()
        ' The rows are copied so renaming the headers leaves the shared towns array intact for
        ' other tests.
        Dim sheet = towns.Select(Function(r) r.ToArray()).ToArray()
        sheet(0)(1) = "Latitude"
        sheet(0)(2) = "Longitude"
        Dim book = Workbook(IO.Path.Combine(folder, "towns.xlsx"), New Dictionary(Of String, String()()) From {{"Towns", sheet}, {"Other", {New String() {"a", "b"}, New String() {"1", "2"}}}})
        Click(f.btnOpenExcel, book)
        Assert.Equal(book, f.txtExcelFile.Text)
        Assert.Equal(folder, Global.WindowsApplication1.My.MySettings.Default.xldirectory)
        Assert.Equal({"Towns$", "Other$"}, f.cmbWorkSheets.Items.Cast(Of String))
        Assert.Equal("Towns$", f.cmbWorkSheets.Text)
        Assert.Equal({"name", "Latitude", "Longitude", "score"}, Headers(f))
        Assert.Equal({"Leeds", "York", "Hull", "Bath & Wells", "Ely", "Wells", "Ripon", "Diss"}, Cells(f, "name"))
        Assert.Equal("Latitude", f.cmbLat.Text)
        Assert.Equal("Longitude", f.cmbLong.Text)

        ' Choosing the second sheet reloads the grid from it.
        f.cmbWorkSheets.SelectedIndex = 1
        Assert.Equal({"a", "b"}, Headers(f))
    End Sub

    ''' <summary>
    ''' A text file named .xlsx is expected to raise one error box and list no sheets.
    ''' </summary>
    <Fact>
    Public Sub AWorkbookThatCannotBeReadIsReported()
        Dim f = Open()
        Click(f.btnOpenExcel, WriteFile(NewFolder(), "broken.xlsx", "not a workbook"), "OK")
        Assert.StartsWith("Problem connecting to data source:", Said.Single())
        Assert.Empty(f.cmbWorkSheets.Items)
    End Sub

    ''' <summary>
    ''' Pasting drops the all-blank row and column; the combos pick lat and lon, and the group field
    ''' list offers every remaining column.
    ''' </summary>
    <Fact>
    Public Sub PasteFillsTheGridWithoutBlankRowsAndColumns()
        Dim f = Pasted(towns)
        Assert.Equal({"name", "lat", "lon", "score"}, Headers(f))
        Assert.Equal({"Leeds", "York", "Hull", "Bath & Wells", "Ely", "Wells", "Ripon", "Diss"}, Cells(f, "name"))
        Assert.Equal("lat", f.cmbLat.Text)
        Assert.Equal("lon", f.cmbLong.Text)
        Assert.Equal({"name", "lat", "lon", "score"}, f.cmbNewGroupField.Items.Cast(Of String))
    End Sub

    ''' <summary>
    ''' Equal groups take any count, but both standard deviation kinds are expected to force 3, even
    ''' after 5 was chosen.
    ''' </summary>
    <Fact>
    Public Sub TheNumberOfGroupsFollowsTheKindOfGroups()
        Dim f = Pasted(towns)
        f.cmbNewGroupField.Text = "score"
        Assert.Equal("group_score", f.txtNewGroupFieldName.Text)
        f.cmbNewNumberOfGroups.Text = "4"
        Assert.True(f.rbGroupsEqual.Checked)
        f.rbGroups2stddev.Checked = True
        Assert.Equal("3", f.cmbNewNumberOfGroups.Text)
        f.cmbNewNumberOfGroups.Text = "5"
        f.rbGroups1stdev.Checked = True
        Assert.Equal("3", f.cmbNewNumberOfGroups.Text)
        Assert.True(f.rbGroups1stdev.Checked)
    End Sub

    ''' <summary>
    ''' Scores in grid order are 10, 1, 9, 19, 8, 11, 12 and n/a, which gets no group. Two equal
    ''' groups split the seven sorted scores into 1, 8, 9, 10 and 11, 12, 19.
    ''' </summary>
    <Fact>
    Public Sub GenerateGroupFieldsOfEqualSizeAndOfExtremes()
        Dim f = Pasted(towns)
        For Each kind In {New With {.Choice = f.rbGroupsEqual, .Groups = "2", .Expected = {"1", "1", "1", "2", "1", "2", "2", ""}},
                          New With {.Choice = f.rbGroupsEqual, .Groups = "3", .Expected = {"2", "1", "1", "3", "1", "2", "3", ""}},
                          New With {.Choice = f.rbGroupsEqual, .Groups = "4", .Expected = {"2", "1", "2", "4", "1", "3", "3", ""}},
                          New With {.Choice = f.rbGroupsEqual, .Groups = "5", .Expected = {"3", "1", "2", "5", "1", "3", "4", ""}},
                          New With {.Choice = f.rbGroups1stdev, .Groups = "3", .Expected = {"2", "1", "2", "3", "2", "2", "2", ""}},
                          New With {.Choice = f.rbGroups2stddev, .Groups = "3", .Expected = {"2", "2", "2", "2", "2", "2", "2", ""}}}
            f.cmbNewGroupField.Text = "score"
            kind.Choice.Checked = True
            f.cmbNewNumberOfGroups.Text = kind.Groups
            ' Each pass names its column from the current column count, so each pass reads its own
            ' new column.
            Dim name = "group_score" & f.DataGridView1.Columns.Count
            f.txtNewGroupFieldName.Text = name
            Click(f.btnGenerateNewGroupField)
            ' The seven scores have mean 10 and a standard deviation near 5, so one deviation
            ' leaves York's 1 below and Bath's 19 above (groups 1 and 3), while two leave every
            ' town in group 2.
            Assert.Equal(kind.Expected, Cells(f, name))
            ' The new column also becomes the field the map is grouped by.
            Assert.Equal(name, f.cmbGroup.Text)
        Next
    End Sub

    ' The towns with a score, grouped into moderate extremes, York below and Bath above; the
    ' description fields are pre-checked from the BubbleContent setting.
    Private Shared Function Grouped() As Form1
        ' Set only around generating the group field and emptied right after, so later tests start
        ' with an empty BubbleContent.
        Global.WindowsApplication1.My.MySettings.Default.BubbleContent = "name;LAT;score"
        ' Diss is left out, so every row has a numeric score.
        Dim f = Pasted(towns.Take(towns.Length - 1))
        f.cmbNewGroupField.Text = "score"
        Click(f.btnGenerateNewGroupField)
        Global.WindowsApplication1.My.MySettings.Default.BubbleContent = ""
        f.txtLegend.Text = "Scores" & vbCrLf & "by town"
        Return f
    End Function

    ''' <summary>
    ''' Answers the save dialog, then No to the single box reporting File Saved OK, and returns the
    ''' written KML.
    ''' </summary>
    Private Shared Function Map(ByVal f As Form1) As String
        Dim saved = IO.Path.Combine(NewFolder(), "towns.kml")
        Click(f.btnGenerateKML, saved, "No")
        Assert.StartsWith("File Saved OK", Said.Single())
        Return IO.File.ReadAllText(saved)
    End Function

    ''' <summary>
    ''' Returns each placemark body with CR removed, so the asserts compare against LF only.
    ''' </summary>
    Private Shared Function Placemarks(ByVal kml As String) As IEnumerable(Of String)
        Return Split(kml, "<Placemark>").Skip(1).Select(Function(p) p.Substring(0, p.IndexOf("</Placemark>")).Replace(vbCr, "").Trim())
    End Function

    ''' <summary>
    ''' Expected: names are lower-cased with &amp; escaped; the description shows lat with two
    ''' decimals while coordinates keep the raw text as longitude,latitude,0; Hull's latitude x
    ''' gives no placemark, leaving six towns and a final Info mark carrying the legend with its
    ''' line break as &lt;/BR&gt;.
    ''' </summary>
    <Fact>
    Public Sub GenerateKmlWritesAPlacemarkForEachRowWithALatitudeAndLongitude()
        Dim f = Grouped()
        Dim kml = Map(f)
        Assert.StartsWith(f.txtStyles.Text, kml)
        Assert.Contains("<Style id=""S12"">", kml)
        Assert.EndsWith("</Document>" & vbLf & "</kml>", kml.Replace(vbCr, ""))
        Dim marks = Placemarks(kml).ToList()
        Assert.Equal(7, marks.Count)
        Assert.Equal("<name>leeds</name>" & vbLf & "<styleUrl>#S3</styleUrl>" & vbLf &
                     "<description>&lt;div&gt;<![CDATA[<B>name</B> = leeds</BR><B>lat</B> = 53.80</BR><B>score</B> = 10</BR>]]>&lt;/div&gt;</description>" & vbLf &
                     "<Point><coordinates>-1.55,53.8,0</coordinates></Point>", marks(0))
        ' Group 1 (York) maps to S1, group 2 to S3 and group 3 (Bath & Wells) to S12.
        Assert.Equal({"#S3", "#S1", "#S12", "#S3", "#S3", "#S3", "#info"}, marks.Select(Function(m) Split(Split(m, "<styleUrl>")(1), "<")(0)))
        Assert.StartsWith("<name>bath &amp; wells</name>", marks(2))
        Assert.Contains("<B>name</B> = bath &amp; wells</BR>", marks(2))
        Assert.Equal("<name>Info</name><description><![CDATA[Scores</BR>by town]]></description><styleUrl>#info</styleUrl><Point><coordinates>135.5,-22.8,0</coordinates></Point>", marks(6))
    End Sub

    ''' <summary>
    ''' Under de-DE the pasted 53,8 and -1,55 are expected to be written with points.
    ''' </summary>
    <Fact>
    Public Sub GenerateKmlWritesCoordinatesWithAPointInAnyCulture()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim f = Pasted({New String() {"name", "lat", "lon"}, New String() {"Leeds", "53,8", "-1,55"}})
            f.chkNoGrouping.Checked = True
            Assert.Contains("<coordinates>-1.55,53.8,0</coordinates>", Map(f))
        Finally
            ' Restored in Finally so a failed assertion does not leave de-DE for later tests.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ''' <summary>
    ''' No grouping gives every town S1; extremes only keeps just York, Bath &amp; Wells and the
    ''' Info mark.
    ''' </summary>
    <Fact>
    Public Sub GenerateKmlInOneColourOrWithExtremesOnly()
        Dim f = Grouped()
        f.chkNoGrouping.Checked = True
        Assert.Equal({"#S1", "#S1", "#S1", "#S1", "#S1", "#S1"}, Placemarks(Map(f)).Take(6).Select(Function(m) Split(Split(m, "<styleUrl>")(1), "<")(0)))
        f.chkNoGrouping.Checked = False
        f.chkExtremesOnly.Checked = True
        Assert.Equal({"<name>york</name>", "<name>bath &amp; wells</name>", "<name>Info</name>"}, Placemarks(Map(f)).Select(Function(m) m.Substring(0, m.IndexOf("</name>") + 7)))
    End Sub

    ''' <summary>
    ''' Cancelling the open dialog is expected to raise no box.
    ''' </summary>
    <Fact>
    Public Sub ViewASavedMapAsksForItsFile()
        Dim f = Open()
        Click(f.btnGoogleEarth, "Cancel")
        Assert.Empty(Said)
    End Sub

    ''' <summary>
    ''' Lat and long mapped to the same column raise Please map the fields.
    ''' </summary>
    <Fact>
    Public Sub HarmlessMapMistakesAreReported()
        Dim f = Grouped()
        f.cmbLong.SelectedIndex = f.cmbLat.SelectedIndex
        Click(f.btnGenerateKML, "OK")
        Assert.Equal("Please map the fields", Said.Single())

        f.cmbLong.Text = "lon"
        Dim folder = NewFolder()
        ' A .txt name is refused after the save dialog, and nothing is written to the folder.
        Click(f.btnGenerateKML, IO.Path.Combine(folder, "towns.txt"), "OK")
        Assert.Equal("Invalid file extension - must be .kml for plotting in google earth", Said.Single())
        Assert.Empty(IO.Directory.GetFiles(folder))

        ' A folder named like the KML makes the write fail; saveIt is called directly, so no
        ' dialog comes first, and the box must carry a reason after its prefix.
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "taken.kml"))
        Run(Sub() f.saveIt(IO.Path.Combine(folder, "taken.kml")), "OK")
        Assert.StartsWith("Error Saving File: ", Said.Single())
        Assert.True(Said.Single().Length > "Error Saving File: ".Length)
    End Sub
End Class
