Imports WindowsApplication1

' Tab "Check Delimiters & Bulk Load" and its preview on the tab "Data".
Public Class CheckTabTests
    ''' <summary>
    ''' Picking one file is expected to put the same path in all three path boxes, take the table
    ''' name from the file name without its extension (people.csv gives people), and make that path
    ''' the only entry of the file list.
    ''' </summary>
    <Fact>
    Public Sub SelectAFileFillsTheBoxes()
        Dim f = Open()
        Dim file = WriteFile(NewFolder(), "people.csv", "a,b", "1,2")
        ' Click answers the file dialog with the path and queues nothing else, so any message box
        ' raised here would be recorded as UNANSWERED and fail the test.
        Click(f.btnSelectFile, file)
        Assert.Equal(file, f.txtFileToScan.Text)
        Assert.Equal(file, f.txtBulkLoadFile.Text)
        Assert.Equal(file, f.txtDenormaliserFile.Text)
        Assert.Equal("people", f.txtTableToCreate.Text)
        Assert.Equal({file}, f.lbFileList.Items.Cast(Of String))
    End Sub

    ''' <summary>
    ''' In folder mode the list holds the folder's files in no asserted order, so the test sorts
    ''' them before comparing.
    ''' </summary>
    <Fact>
    Public Sub SelectAFolderListsItsFilesOrSwitchesToItsOnlyFile()
        Dim f = Open()
        Dim folder = NewFolder()
        Dim files = {WriteFile(folder, "one.csv", "a,b"), WriteFile(folder, "two.csv", "a,b")}
        f.rbFolder.Checked = True
        Click(f.btnSelectFile, folder)
        Assert.Equal(folder, f.txtFileToScan.Text)
        Assert.Equal(files, f.lbFileList.Items.Cast(Of String).OrderBy(Function(s) s))

        ' A folder holding one file raises a single box, answered OK, after which the form is
        ' expected to switch to file mode and fill the boxes as for a file, with lone.txt giving
        ' the table name lone.
        Dim lone = WriteFile(NewFolder(), "lone.txt", "a,b")
        Click(f.btnSelectFile, IO.Path.GetDirectoryName(lone), "OK")
        Assert.Equal("There is only one file in this folder", Said.Single())
        Assert.True(f.rbFile.Checked)
        Assert.Equal(lone, f.txtFileToScan.Text)
        Assert.Equal(lone, f.txtBulkLoadFile.Text)
        Assert.Equal("lone", f.txtTableToCreate.Text)
    End Sub

    ''' <summary>
    ''' Toggling between file and folder is expected to empty the chosen path and the file list,
    ''' whichever way it goes.
    ''' </summary>
    <Fact>
    Public Sub SwitchingBetweenFileAndFolderClearsTheChoice()
        Dim f = Open()
        Dim file = WriteFile(NewFolder(), "people.csv", "a,b")
        Click(f.btnSelectFile, file)
        f.rbFolder.Checked = True
        Assert.Equal("", f.txtFileToScan.Text)
        Assert.Empty(f.lbFileList.Items)
        ' Choosing a folder with one file already leaves file mode on, so both options are toggled
        ' to check that switching back to file also clears the path.
        Click(f.btnSelectFile, IO.Path.GetDirectoryName(file), "OK")
        f.rbFolder.Checked = True
        f.rbFile.Checked = True
        Assert.Equal("", f.txtFileToScan.Text)
    End Sub

    ''' <summary>
    ''' The second header field holds a comma that only CSV would count, so with pipe, tab or ; the
    ''' row splits into a, b,c and d: 2 delimiters per row. txtDelim is set to ; on every pass,
    ''' which is the delimiter the other option's file uses.
    ''' </summary>
    <Fact>
    Public Sub PipeTabAndOtherDelimitersAreChecked()
        Dim f = Open()
        Dim folder = NewFolder()
        For Each choice In {New With {.Button = f.rbpipe, .Delim = "|"}, New With {.Button = f.rbtab, .Delim = vbTab}, New With {.Button = f.rbother, .Delim = ";"}}
            choice.Button.Checked = True
            f.txtDelim.Text = ";"
            f.txtFileToScan.Text = WriteFile(folder, "d.txt", String.Join(choice.Delim, "a", "b,c", "d"), String.Join(choice.Delim, "1", "2", "3"))
            Click(f.btnDelimititerCheck, "OK")
            Assert.Equal("1 = rows scanned" & vbCrLf & "2 = delimiters per row" & vbCrLf & vbCrLf & "File OK!", f.txtCheckFileReport.Text)
        Next
        ' The custom delimiter box is expected to show while the other option is chosen and to
        ' hide once CSV is picked.
        Assert.True(f.txtDelim.Visible)
        f.rbcsv.Checked = True
        Assert.False(f.txtDelim.Visible)
    End Sub

    ''' <summary>
    ''' A header and two data rows report 2 rows scanned, so the header is not counted; the preview
    ''' is expected to take its column names from the header and show one item per data row.
    ''' </summary>
    <Fact>
    Public Sub AFileThatPassesIsReportedAndPreviewed()
        Dim f = Open()
        f.txtFileToScan.Text = WriteFile(NewFolder(), "ok.csv", "a,b,c", "1,2,3", "4,5,6")
        Click(f.btnDelimititerCheck, "OK")
        ' A passing file raises only the Finished box.
        Assert.Equal({"Finished"}, Said)
        Assert.Equal("2 = rows scanned" & vbCrLf & "2 = delimiters per row" & vbCrLf & vbCrLf & "File OK!", f.txtCheckFileReport.Text)
        Assert.Equal({"a", "b", "c"}, f.ListView1.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
        Assert.Equal({"1", "4"}, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Assert.Equal("Ready", f.ToolStripStatusLabel1.Text)
    End Sub

    ''' <summary>
    ''' The header a,b,c sets 2 delimiters; 4,5 and 6,7,8,9 differ, giving 2 bad rows, yet only Row
    ''' 3 (6,7,8,9, counting the header as row 0) is listed with its 3 delimiters.
    ''' </summary>
    <Fact>
    Public Sub ADodgyFileIsRewrittenIntoACleanFileAndItsBadRows()
        Dim f = Open()
        Dim folder = NewFolder()
        f.txtFileToScan.Text = WriteFile(folder, "dodgy.csv", "a,b,c", "1,2,3", "4,5", "6,7,8,9", "10,11,12")
        ' The first box offers to write a clean file; No leaves just the report, and OK closes the
        ' box that follows.
        Click(f.btnDelimititerCheck, "No", "OK")
        Assert.StartsWith("The file contains dodgy rows", Said(0))
        Assert.Equal("4 = rows scanned" & vbCrLf & "2 = delimiters in first row" & vbCrLf & "2 = rows that don't have this many delimiters" & vbCrLf &
                     "Row 3 : delimiters = 3" & vbCrLf & vbCrLf & "Dodgy file", f.txtCheckFileReport.Text)

        Dim clean = IO.Path.Combine(folder, "clean.csv")
        ' Yes opens a save dialog: the clean file keeps the header and the matching rows, a second
        ' file named with _badrows appended holds the header and both mismatched rows, and the
        ' bulk load path moves to the clean file.
        Click(f.btnDelimititerCheck, "Yes", clean, "OK")
        Assert.Equal({"a,b,c", "1,2,3", "10,11,12"}, IO.File.ReadAllLines(clean))
        Assert.Equal({"a,b,c", "4,5", "6,7,8,9"}, IO.File.ReadAllLines(clean & "_badrows"))
        Assert.Equal(clean, f.txtBulkLoadFile.Text)
        Assert.StartsWith("Created :" & vbCrLf & clean, f.txtCheckFileReport.Text)
    End Sub

    ''' <summary>
    ''' With the text delimiter option on, a comma inside quotes does not count, so both data rows
    ''' pass; stripping then turns that comma into ~ and drops the quotes, and _badrows holds only
    ''' the header.
    ''' </summary>
    <Fact>
    Public Sub QuotedFieldsPassAndTheirQuotesAreStripped()
        Dim f = Open()
        Dim folder = NewFolder()
        f.txtFileToScan.Text = WriteFile(folder, "quoted.csv", "name,town", """Smith, J"",Leeds", "Jones,""York""")
        f.chkTextDelimeter.Checked = True
        Dim stripped = IO.Path.Combine(folder, "stripped.csv")
        ' Replies in order: Yes to File is OK, Yes to confirm stripping, the save path, then OK
        ' twice.
        Click(f.btnDelimititerCheck, "Yes", "Yes", stripped, "OK", "OK")
        Assert.StartsWith("File is OK", Said(0))
        Assert.StartsWith("Confirm striping of quotes", Said(1))
        Assert.Equal({"name,town", "Smith~ J,Leeds", "Jones,York"}, IO.File.ReadAllLines(stripped))
        Assert.Equal({"name,town"}, IO.File.ReadAllLines(stripped & "_badrows"))
    End Sub

    ''' <summary>
    ''' Merging writes the header once: two.csv's header is dropped, its short row 5 goes to the
    ''' shared _badrows file under one header, and the report names one passing and one dodgy file.
    ''' </summary>
    <Fact>
    Public Sub AFolderIsCleanedAndMergedWithoutTheLaterHeaders()
        Dim f = Open()
        Dim folder = NewFolder()
        WriteFile(folder, "one.csv", "a,b", "1,2")
        WriteFile(folder, "two.csv", "a,b", "3,4", "5")
        f.rbFolder.Checked = True
        Click(f.btnSelectFile, folder)
        Dim merged = IO.Path.Combine(NewFolder(), "merged.csv")
        ' Only one path is queued, so the merged file is asked for once for the whole folder.
        Click(f.btnDelimititerCheck, merged, "OK")
        Dim lines = IO.File.ReadAllLines(merged)
        Assert.Equal("a,b", lines(0))
        ' The order of merged data rows is not asserted, so they are sorted before comparing.
        Assert.Equal({"1,2", "3,4"}, lines.Skip(1).OrderBy(Function(s) s))
        Assert.Equal({"a,b", "5"}, IO.File.ReadAllLines(merged & "_badrows"))
        Dim report = f.txtCheckFileReport.Text
        Assert.Contains("Created :" & vbCrLf & merged, report)
        Assert.Contains("Appended :" & vbCrLf & merged, report)
        Assert.Single(Split(report, "File OK!").Skip(1))
        Assert.Single(Split(report, "Dodgy file").Skip(1))
    End Sub

    ''' <summary>
    ''' With automatic merge off, each file's report is expected once; splitting on File OK! yields
    ''' one more piece than there are matches, hence the minus one.
    ''' </summary>
    <Fact>
    Public Sub EachFilesReportStandsOnceWhenNoSecondPassRuns()
        Dim f = Open()
        Dim folder = NewFolder()
        WriteFile(folder, "one.csv", "a,b", "1,2")
        WriteFile(folder, "two.csv", "a,b", "3,4")
        f.rbFolder.Checked = True
        f.chkAutoMerge.Checked = False
        Click(f.btnSelectFile, folder)
        Click(f.btnDelimititerCheck, "OK")
        Assert.Equal(2, Split(f.txtCheckFileReport.Text, "File OK!").Length - 1)
    End Sub

    ''' <summary>
    ''' Types come from the data rows: 3-letter names give varchar(3), 1 and 255 tinyint, 32767 and
    ''' -32768 smallint, 40000 and 70000 int, 1.5 float; dates stay varchar(10) with a DATETIME
    ''' hint, and 007 and 012 are tinyint with a note that leading zeros may mean text. FIRSTROW = 2
    ''' skips the header.
    ''' </summary>
    <Fact>
    Public Sub GenerateSqlTypesTheColumnsAndBulkInsertsWithTheHeaderLeftOut()
        Dim f = Open()
        Dim file = WriteFile(NewFolder(), "people.csv", "name,small,mid,big,ratio,born,code",
                             "Ann,1,32767,40000,1.5,2020-01-05,007", "Bob,255,-32768,70000,2.25,2021-03-04,012")
        Click(f.btnSelectFile, file)
        ' No reply is queued, so generating SQL for a clean file must raise no box.
        Click(f.btnBulkLoad)
        Dim sql = f.txtCheckFileReport.Text
        Assert.StartsWith("CREATE TABLE people" & vbNewLine & "(" & vbNewLine & vbTab & "name" & vbTab & "varchar(3)" & vbNewLine, sql)
        Assert.Contains(vbNewLine & "," & vbTab & "small" & vbTab & "tinyint" & vbNewLine, sql)
        Assert.Contains(vbNewLine & "," & vbTab & "mid" & vbTab & "smallint" & vbNewLine, sql)
        Assert.Contains(vbNewLine & "," & vbTab & "big" & vbTab & "int" & vbNewLine, sql)
        Assert.Contains(vbNewLine & "," & vbTab & "ratio" & vbTab & "float" & vbNewLine, sql)
        Assert.Contains(vbNewLine & "," & vbTab & "born" & vbTab & "varchar(10)  -- DATETIME could be a date" & vbNewLine, sql)
        Assert.Contains(vbNewLine & "," & vbTab & "code" & vbTab & "tinyint  -- varchar(3)  --integers starting with 0, could be text!" & vbNewLine & ")", sql)
        Assert.EndsWith("BULK INSERT people" & vbNewLine & "FROM '" & file & "'" & vbNewLine & "WITH" & vbNewLine & "(" & vbNewLine & "MAXERRORS = 0," & vbNewLine &
                        "FIRSTROW = 2," & vbNewLine & "FIELDTERMINATOR = ','," & vbNewLine & "ROWTERMINATOR = '\n'" & vbNewLine & ")", sql)
    End Sub

    ''' <summary>
    ''' Without a header the columns are expected to be named var_0 and var_1 and typed from the
    ''' first line too: x gives varchar(1), 1 gives tinyint, FIRSTROW becomes 1 and the tab is
    ''' written as \t.
    ''' </summary>
    <Fact>
    Public Sub GenerateSqlWithoutAHeaderRowNamesTheColumnsAndTypesTheFirstLine()
        Dim f = Open()
        Dim file = WriteFile(NewFolder(), "tabbed.txt", "x" & vbTab & "1", "2" & vbTab & "3")
        Click(f.btnSelectFile, file)
        f.rbtab.Checked = True
        f.chkFirstRowIsHeader.Checked = False
        Click(f.btnDelimititerCheck, "OK")
        Click(f.btnBulkLoad)
        Dim sql = f.txtCheckFileReport.Text
        Assert.Contains(vbTab & "var_0" & vbTab & "varchar(1)", sql)
        Assert.Contains("," & vbTab & "var_1" & vbTab & "tinyint", sql)
        Assert.Contains("FIRSTROW = 1," & vbNewLine & "FIELDTERMINATOR = '\t',", sql)
    End Sub

    ''' <summary>
    ''' With 10 rows to scan, text,x is the eleventh data row and is never read, so n stays tinyint.
    ''' </summary>
    <Fact>
    Public Sub GenerateSqlScansOnlyTheRowsToScanAndStopsAtARowOfAnotherWidth()
        Dim f = Open()
        Dim rows = Enumerable.Range(1, 10).Select(Function(i) i & ",x").ToList()
        Click(f.btnSelectFile, WriteFile(NewFolder(), "ten.csv", {"n,t"}.Concat(rows).Concat({"text,x"}).ToArray()))
        f.cmbScanRows.Text = "10"
        Click(f.btnBulkLoad)
        Assert.Contains(vbTab & "n" & vbTab & "tinyint", f.txtCheckFileReport.Text)

        ' Here 4,5,6,7 is row 2 with 3 delimiters; scanning stops there after one box, so the text
        ' row after it never turns a into varchar.
        Click(f.btnSelectFile, WriteFile(NewFolder(), "wide.csv", "a,b,c", "1,2,3", "4,5,6,7", "text,2,3"))
        Click(f.btnBulkLoad, "OK")
        Assert.Equal("Row 2 has 3 delimiters when it should have 2", Said.Single())
        Assert.Contains(vbTab & "a" & vbTab & "tinyint", f.txtCheckFileReport.Text)
    End Sub

    ''' <summary>
    ''' Each mistake is expected to raise a box and end the check without writing anything.
    ''' </summary>
    <Fact>
    Public Sub HarmlessMistakesAreReported()
        Dim f = Open()
        Dim folder = NewFolder()
        f.txtFileToScan.Text = IO.Path.Combine(folder, "missing.csv")
        Click(f.btnDelimititerCheck, "OK")
        Assert.Equal("Can't find the file!", Said.Single())

        ' A file without the delimiter raises that box first, then Finished.
        f.txtFileToScan.Text = WriteFile(folder, "plain.txt", "just words", "more words")
        Click(f.btnDelimititerCheck, "OK", "OK")
        Assert.Equal({"First line in file contains no delimiters!", "Finished"}, Said)

        ' Cancelling the save dialog must write no file: the folder still holds only the two
        ' inputs and the report still ends with Dodgy file.
        f.txtFileToScan.Text = WriteFile(folder, "dodgy.csv", "a,b", "1")
        Click(f.btnDelimititerCheck, "Yes", "Cancel", "OK")
        Assert.Equal({"dodgy.csv", "plain.txt"}, IO.Directory.GetFiles(folder).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(s) s))
        Assert.EndsWith("Dodgy file", f.txtCheckFileReport.Text)
    End Sub

    ''' <summary>
    ''' With quotes on, the first line "a"x cannot be parsed, so the first box starts with Line, and
    ''' after the No reply the check of that file ends with Finished.
    ''' </summary>
    <Fact>
    Public Sub AFirstLineThatCannotBeParsedStopsTheCheckOfItsFile()
        Dim f = Open()
        Dim folder = NewFolder()
        f.chkTextDelimeter.Checked = True
        f.txtFileToScan.Text = WriteFile(folder, "bad.csv", """a""x,b", "1,2")
        Click(f.btnDelimititerCheck, "OK", "No", "OK")
        Assert.StartsWith("Line ", Said(0))
        Assert.Equal("Finished", Said.Last())

        ' In folder mode the unparsable file is passed over: good.csv's 3,4 reaches the merged
        ' file while bad.csv's 1,2 stays out of _badrows.
        WriteFile(folder, "good.csv", "a,b", "3,4")
        f.rbFolder.Checked = True
        Click(f.btnSelectFile, folder)
        Dim merged = IO.Path.Combine(NewFolder(), "merged.csv")
        Click(f.btnDelimititerCheck, merged, "OK", "OK", "OK")
        Assert.Contains("3,4", IO.File.ReadAllLines(merged))
        Assert.DoesNotContain("1,2", IO.File.ReadAllLines(merged & "_badrows"))
    End Sub
End Class
