' Checks delimited text files so that every data row has the same number of fields as the first
' row, and can write a cleaned copy. Each run first reads the delimiter choice into the form-level
' DELIM. It then makes a scan pass with rewrite off, which fills the report box and a ListView
' preview. Depending on the Boolean result, a second pass runs with rewrite on. That pass asks for
' an output path through SaveAFile and splits rows into a kept file and a "_badrows" file. The
' multi-file routine repeats this two-pass sequence for each path in the list box and gathers the
' report texts.
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the startup message, sets the status and fills the group-count combo.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MsgBox("Sams Nifty Tool..." & vbCrLf & vbCrLf & "1. Check csv file and generate bulk load code for SQL Server" & vbCrLf & "2. Column data to row data" & vbCrLf & "3. Generate KML file for plotting on Goole Earth" & vbCrLf & vbCrLf & "Have Fun! Sam - Contoso Analytics")
        updateStatus("Ready")


        'setup multi group
        For i = 2 To 5
            ' Adds the integers 2, 3, 4 and 5, so these are the only listed choices.
            cmbNewNumberOfGroups.Items.Add(i)
        Next

        ' The Integer 3 is converted to the text "3", which matches the third listed item.
        cmbNewNumberOfGroups.Text = 3


    End Sub
    ''' <summary>
    ''' The radio buttons are tested in the order csv, tab, pipe, other, and the first checked one
    ''' wins. If none is checked, an error box is shown and the initial comma is still returned.
    ''' </summary>
    Public Function getDelimiter() As String
        Dim d As String = ","
        If rbcsv.Checked = True Then
            d = ","
        ElseIf rbtab.Checked = True Then
            d = vbTab
        ElseIf rbpipe.Checked = True Then
            d = "|"
        ElseIf rbother.Checked = True Then
            ' Returns the typed text unchanged, so the delimiter can be several characters long or
            ' empty.
            d = txtDelim.Text
        Else
            MsgBox("Error")
        End If
        Return d
    End Function
    ''' <summary>
    ''' Works on a single file. A scan pass runs first. If it reports mismatched rows, a rewrite
    ''' pass lets the user save the file without them. If the file passes and quoted fields are
    ''' enabled, the user is offered a quote-stripping rewrite instead.
    ''' </summary>
    Public Sub doitfilecheck()
        Dim infile As String = txtFileToScan.Text
        If Not File.Exists(infile) Then
            MsgBox("Can't find the file!")
            Exit Sub
        End If

        DELIM = getDelimiter()

        ' The scan returns True only when at least one data row's field count differs from the
        ' first row. A first line with a single field, or a malformed first line, also yields
        ' False.
        If checkfile1(infile, DELIM, chkTextDelimeter.Checked, False, False, txtCheckFileReport, txtBulkLoadFile, ListView1) Then
            'file failed check - we need to rewrite

            checkfile1(infile, DELIM, chkTextDelimeter.Checked, True, False, txtCheckFileReport, txtBulkLoadFile, ListView1)


        Else


            If chkTextDelimeter.Checked Then 'ask if we need to remove dodgy quotes (and replace with token)
                If MsgBox("File is OK" & vbCrLf & "Do you want to strip the quotes? - any delimiters in a quoted field will be replaced" & vbCrLf & "This will be needed to do a correct bulk load", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    ' With replacequotes True, any field that contains the delimiter has the
                    ' delimiter swapped for the replacement token instead of being wrapped in
                    ' quotes.
                    checkfile1(infile, DELIM, chkTextDelimeter.Checked, True, True, txtCheckFileReport, txtBulkLoadFile, ListView1)
                    ' The new file has no quoting around those fields, so it must be scanned again
                    ' to confirm its field counts.
                    MsgBox("You will now need to re run the scan on the newly generated file")
                End If
            End If

        End If

        MsgBox("Finished")
    End Sub
    ''' <summary>
    ''' Runs the scan-then-rewrite sequence over every path in lbFileList, passing the merge options
    ''' and the file's list index to each call. After the loop, the report box shows each file's
    ''' reports joined together.
    ''' </summary>
    Public Sub doitfilecheckMulti()
        Dim infile, MERGEFILENAME As String ' mergefilename outputs to 1 file, auto merge puts all rows in this one file
        MERGEFILENAME = "" : infile = ""
        DELIM = getDelimiter()
        txtCheckFileReport.Text = ""
        If chkAutoMerge.Checked Then
            ' SaveAFile returns "" when the dialog is cancelled, so MERGEFILENAME can be empty
            ' here.
            MERGEFILENAME = SaveAFile()
        End If
        Dim allreports As String = ""
        For i = 0 To lbFileList.Items.Count - 1
            infile = lbFileList.Items(i).ToString
            If Not File.Exists(infile) Then
                MsgBox("Can't find the file " & infile)
                ' A missing file ends the whole run, so later files are not processed. Reports
                ' gathered so far are not copied back to the box, because that copy happens only
                ' after the loop.
                Exit Sub
            End If

            Dim RET As Boolean

            RET = checkfile2(infile, DELIM, chkTextDelimeter.Checked, False, False, txtCheckFileReport, txtBulkLoadFile, ListView1, chkAutoMerge.Checked, MERGEFILENAME, i, chkAutoMergeHeader.Checked) 'do the quick check


            ' The report box is captured after the check pass and again after a second pass that
            ' ran, so each file adds its check report once.
            Dim checkreport As String = txtCheckFileReport.Text
            ' Each report is preceded by two line breaks, so the combined text starts with blank
            ' lines.
            allreports = allreports & vbCrLf & vbCrLf & checkreport

            ' When auto merge is on, the rewrite pass runs for every file, even one whose scan
            ' found no mismatched rows.
            If RET = True Or chkAutoMerge.Checked = True Then
                'file failed check - we need to rewrite
                checkfile2(infile, DELIM, chkTextDelimeter.Checked, True, False, txtCheckFileReport, txtBulkLoadFile, ListView1, chkAutoMerge.Checked, MERGEFILENAME, i, chkAutoMergeHeader.Checked)

            Else
                If chkTextDelimeter.Checked Then 'ask if we need to remove dodgy quotes (and replace with token)
                    If MsgBox("File is OK" & vbCrLf & "Do you want to strip the quotes? - any delimiters in a quoted field will be replaced" & vbCrLf & "This will be needed to do a correct bulk load", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                        checkfile2(infile, DELIM, chkTextDelimeter.Checked, True, True, txtCheckFileReport, txtBulkLoadFile, ListView1, chkAutoMerge.Checked, MERGEFILENAME, i, chkAutoMergeHeader.Checked)
                        MsgBox("You will now need to re run the scan on the newly generated file")
                    End If
                End If
            End If
            ' The second report is added only when a later pass changed the box text. If no second
            ' pass ran, or it left the text unchanged, nothing is appended.
            If txtCheckFileReport.Text <> checkreport Then allreports = allreports & vbCrLf & vbCrLf & txtCheckFileReport.Text

        Next
        ' Replaces the last per-file report with the collected text of all files.
        txtCheckFileReport.Text = allreports
        MsgBox("Finished")
    End Sub
    ''' <summary>
    ''' Has no declared return type, so it returns an Object that holds either the chosen path or ""
    ''' on cancel. Callers call Trim on it through late binding.
    ''' </summary>
    Public Function SaveAFile()
        Dim mysave As New SaveFileDialog()
        Dim myDLGRes As DialogResult
        myDLGRes = mysave.ShowDialog()
        If myDLGRes = Windows.Forms.DialogResult.OK Then
            Return mysave.FileName
        End If
        Return ""
    End Function
    ''' <summary>
    ''' A line-based variant of the check. It splits each raw line on delim instead of parsing it,
    ''' so a delimiter inside quotes counts as a separator. A field count is taken as the array
    ''' upper bound, e.g. "a,b,c" splits into 3 parts, giving a count of 2.
    ''' </summary>
    Private Function checkfile(ByVal myfile As String, ByVal delim As String, ByVal TEXTdelim As Boolean, ByVal rewrite As Boolean, ByRef tb As TextBox, ByRef tb1 As TextBox, ByRef LV As ListView) As Boolean
        'check the file for dodgy delimiters at the start of the file line length <> first line length

        Dim line1Count As Integer
        Dim sfirstline As String
        Dim sline As String
        Dim badrows As String = ""
        Dim badline As String = ""
        Dim badrowcount As Long = 0
        Dim r As System.IO.StreamWriter
        Dim badr As StreamWriter

        Dim dodgyrows As Boolean
        Dim itm As ListViewItem

        Dim outfile As String = ""
        Dim badfile As String = ""

        If Not rewrite Then
            tb.Text = ""
        End If

        Dim objReader As New System.IO.StreamReader(myfile)
        Dim rowcount As Long = 0
        dodgyrows = False

        sfirstline = objReader.ReadLine()
        line1Count = sfirstline.Split(delim).GetUpperBound(0)

        ' A count of 0 means the first line is a single field, so there is nothing to compare
        ' against and the function returns False.
        If line1Count = 0 Then
            MsgBox("First line in file contains no delimiters!")
            objReader.Close()
            objReader.Dispose()
            Return False

        End If

        If rewrite Then
            ' Declining here, or cancelling the save dialog, leaves through Exit Function with the
            ' default result False, and no files are written.
            If MsgBox("The file contains dodgy rows - do you want to create a new file without these rows? (the eliminated rows will be also be written to a file)", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                outfile = SaveAFile()
                If outfile.Trim = "" Then
                    Exit Function
                End If
                r = New System.IO.StreamWriter(outfile)
                ' The bad-rows path is the output path with "_badrows" appended after the
                ' extension, e.g. "out.csv" becomes "out.csv_badrows".
                badfile = outfile & "_badrows"
                badr = New StreamWriter(badfile)
                tb1.Text = outfile
            Else
                Exit Function
            End If

        End If

        LV.Clear()
        LV.View = View.Details

        Dim itemcount As Integer
        ' Builds one 50-pixel column per first-line field, headed by that field's text.
        For i = 0 To line1Count
            LV.Columns.Add(sfirstline.Split(delim)(i), 50, HorizontalAlignment.Left)
        Next

        'setting up lv1
        If rewrite Then r.WriteLine(sfirstline)

        While objReader.Peek >= 0

            sline = objReader.ReadLine()
            rowcount += 1

            ' Every 1000 rows, the progress text is updated and DoEvents is called so the form
            ' keeps repainting. Other UI events can therefore run while the scan is in progress.
            If rowcount Mod 1000 = 0 Then
                If Not rewrite Then tb.Text = String.Format("Rows scanned = {0:N0}", rowcount) Else tb.Text = String.Format("Rows written = {0:N0}", rowcount)
                Application.DoEvents()
            End If

            itemcount = sline.Split(delim).GetUpperBound(0)

            If itemcount <> line1Count Then
                ' badline is overwritten for each mismatched row, so only the last mismatch's
                ' summary survives. badrows keeps the full text of every mismatched row.
                badline = String.Format("Row {0:N0} : delimiters = {1:N0}", rowcount, sline.Split(delim).GetUpperBound(0))
                badrows = badrows & vbCrLf & sline
                badrowcount = badrowcount + 1
                dodgyrows = True

                If rewrite Then badr.WriteLine(sline)

            Else
                ' rowcount also counts mismatched rows, so the preview holds fewer than 100 items
                ' when early rows are bad.
                If rowcount <= 100 Then ' add to LISTVIEW1
                    Dim arrr() As String = sline.Split(delim)
                    itm = New ListViewItem(arrr)
                    LV.Items.Add(itm)
                End If

                If rewrite Then r.WriteLine(sline)

            End If

        End While

        objReader.Close()
        objReader.Dispose()

        If rewrite Then
            r.Close() : r.Dispose() : badr.Close() : badr.Dispose()
        Else
            Dim myreport As String = String.Format("{0:N0} = rows scanned", rowcount)
            If Not dodgyrows Then
                myreport = myreport & vbCrLf & String.Format("{0:N0} = delimiters per row", line1Count)
                myreport = myreport & vbCrLf & vbCrLf & "File OK!"
            Else
                myreport = myreport & vbCrLf & String.Format("{0:N0} = delimiters in first row", line1Count)
                myreport = myreport & vbCrLf & String.Format("{0:N0} = rows that don't have this many delimiters", badrowcount)

                ' The row details are included only when fewer than 20 rows are mismatched, which
                ' keeps the report short.
                If badrowcount < 20 Then
                    myreport = myreport & vbCrLf & badline
                    myreport = myreport & vbCrLf & badrows

                End If
                myreport = myreport & vbCrLf & vbCrLf & "Dodgy file"
            End If
            tb.Text = myreport
        End If
        ' In rewrite mode, the report only names the two files that were written.
        If rewrite Then
            Dim myreport As String = "Created :" & vbCrLf & outfile
            myreport = myreport & vbCrLf & vbCrLf & "Eliminated rows written to :" & vbCrLf & badfile
            tb.Text = myreport
        End If
        Application.DoEvents()
        Return dodgyrows

    End Function
    ''' <summary>
    ''' Performs the same check as checkfile, but reads fields with TextFieldParser. When TEXTdelim
    ''' is True, a quoted field can hold the delimiter without being split. In rewrite mode, each
    ''' row is rebuilt field by field: a field containing the delimiter is either re-quoted or has
    ''' the delimiter replaced by "~". Matching rows go to the output file and mismatched rows go to
    ''' the "_badrows" file. The result is True when any data row's field count differs from the
    ''' first row.
    ''' </summary>
    Private Function checkfile1(ByVal myfile As String, ByVal delim As String, ByVal TEXTdelim As Boolean, ByVal rewrite As Boolean, ByVal replacequotes As Boolean, ByRef tb As TextBox, ByRef tb1 As TextBox, ByRef LV As ListView) As Boolean

        'check the file for dodgy delimiters at the start of the file line length <> first line length
        Dim badline As String = ""
        Dim badrowcount As Long = 0
        Dim r As System.IO.StreamWriter
        Dim badr As StreamWriter

        Dim dodgyrows As Boolean
        Dim itm As ListViewItem

        Dim outfile As String = ""
        Dim badfile As String = ""
        Dim rowcount As Long = 0
        ' The prompt below names this token, and the rebuilt rows use it.
        Dim quotedelimreplacement As String = "~"
        dodgyrows = False

        Dim myreport As String

        'first do the count of positive number deliminters per row - pick one and stick with it
        Dim linedelimitercount As Integer

        ' Using closes the parser on every exit path, including the early Returns inside the Try.
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(myfile)
            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.SetDelimiters(delim)
            MyReader.HasFieldsEnclosedInQuotes = TEXTdelim

            Dim currentRow As String() 'firstline

            Dim currentField As String
            Dim newrow As String

            Try
                'report error if first line has not columns
                currentRow = MyReader.ReadFields
                ' The upper bound is the field count minus one, e.g. 5 header fields give 4.
                linedelimitercount = currentRow.GetUpperBound(0)
                If linedelimitercount = 0 Then 'report then quit
                    MsgBox("First line in file contains no delimiters!")
                    Return False
                End If
                If Not rewrite Then
                    tb.Text = ""
                End If

                If rewrite Then
                    Dim dormessage As String
                    dormessage = "The file contains dodgy rows  - do you want to create a new file without these rows? (the eliminated rows will be also be written to a file"
                    If replacequotes Then dormessage = "Confirm striping of quotes (a new file will be created). Delimiters in a quote will be replace with " & quotedelimreplacement

                    ' Declining, or cancelling the save dialog, exits with the default False
                    ' before any file is opened.
                    If MsgBox(dormessage, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        outfile = SaveAFile()
                        If outfile.Trim = "" Then
                            Exit Function
                        End If
                        r = New System.IO.StreamWriter(outfile)
                        badfile = outfile & "_badrows"
                        badr = New StreamWriter(badfile)
                        tb1.Text = outfile
                    Else
                        Exit Function
                    End If

                End If

                'ListView1 will show the first 100 rows
                LV.Clear()
                LV.View = View.Details
                For Each zfield As String In currentRow
                    LV.Columns.Add(zfield, 50, HorizontalAlignment.Left)
                Next

                'setting up lv1
                If rewrite Then ' write the first line
                    ' The header row is rebuilt with the same field rules as the data rows. It is
                    ' written to both files, so the bad-rows file also starts with the header.
                    newrow = ""
                    Dim flag As Boolean = True
                    For Each currentField In currentRow
                        ' flag is True only for the first field, which gets no leading delimiter.
                        ' Every later field is prefixed with the delimiter.
                        If flag Then 'first col - not use delim

                            If currentField.Contains(delim) Then
                                If replacequotes = False Then

                                    ' Example with delim ",": the field x,y becomes "x,y" here, or
                                    ' x~y in the replacement branch.
                                    newrow = """" & currentField & """"
                                Else 'do replacing of quotes = field is wrapped in quotes
                                    newrow = currentField.Replace(delim, quotedelimreplacement)


                                End If

                            Else
                                newrow = currentField
                            End If

                            flag = False

                        Else
                            If currentField.Contains(delim) Then
                                If replacequotes = False Then

                                    newrow = newrow & delim & """" & currentField & """"

                                Else 'do replacing of quotes = field is wrapped in quotes
                                    newrow = newrow & delim & currentField.Replace(delim, quotedelimreplacement)
                                End If
                            Else
                                newrow = newrow & delim & currentField
                            End If

                        End If

                    Next
                    r.WriteLine(newrow)
                    badr.WriteLine(newrow)

                End If

            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                ' A malformed first line ends the call with False, so callers treat the file as
                ' passing.
                MsgBox("Line " & ex.Message & "is not valid and will be skipped.")
                Return False

            End Try

            While Not MyReader.EndOfData
                Try
                    currentRow = MyReader.ReadFields

                    rowcount = rowcount + 1

                    If rowcount Mod 1000 = 0 Then
                        If Not rewrite Then tb.Text = String.Format("Rows scanned = {0:N0}", rowcount) Else tb.Text = String.Format("Rows written = {0:N0}", rowcount)
                        Application.DoEvents()
                    End If

                    ' Example: a 5-field header gives 4, so a 6-field row (5) is counted as
                    ' mismatched.
                    If currentRow.GetUpperBound(0) <> linedelimitercount Then
                        badline = String.Format("Row {0:N0} : delimiters = {1:N0}", rowcount, currentRow.GetUpperBound(0))
                        badrowcount = badrowcount + 1
                        dodgyrows = True

                        ' A mismatched row is rebuilt with the same field rules and written only
                        ' to the bad-rows file.
                        If rewrite Then
                            newrow = ""
                            Dim flag As Boolean = True
                            For Each currentField In currentRow
                                If flag Then 'first col - not use delim

                                    If currentField.Contains(delim) Then
                                        If replacequotes = False Then

                                            newrow = """" & currentField & """"
                                        Else 'do replacing of quotes = field is wrapped in quotes
                                            newrow = currentField.Replace(delim, quotedelimreplacement)
                                        End If

                                    Else
                                        newrow = currentField
                                    End If

                                    flag = False

                                Else
                                    If currentField.Contains(delim) Then
                                        If replacequotes = False Then

                                            newrow = newrow & delim & """" & currentField & """"

                                        Else 'do replacing of quotes = field is wrapped in quotes
                                            newrow = newrow & delim & currentField.Replace(delim, quotedelimreplacement)
                                        End If
                                    Else
                                        newrow = newrow & delim & currentField
                                    End If

                                End If

                            Next
                            badr.WriteLine(newrow)

                        End If

                    Else
                        ' Only matching rows among the first 100 data rows are shown in the
                        ' preview.
                        If rowcount <= 100 Then ' add to LISTVIEW1

                            itm = New ListViewItem(currentRow)
                            LV.Items.Add(itm)

                        End If


                        If rewrite Then

                            newrow = ""
                            Dim flag As Boolean = True
                            For Each currentField In currentRow
                                If flag Then 'first col - not use delim

                                    If currentField.Contains(delim) Then
                                        If replacequotes = False Then

                                            newrow = """" & currentField & """"
                                        Else 'do replacing of quotes = field is wrapped in quotes
                                            newrow = currentField.Replace(delim, quotedelimreplacement)
                                        End If

                                    Else
                                        newrow = currentField
                                    End If

                                    flag = False

                                Else
                                    If currentField.Contains(delim) Then
                                        If replacequotes = False Then

                                            newrow = newrow & delim & """" & currentField & """"

                                        Else 'do replacing of quotes = field is wrapped in quotes
                                            newrow = newrow & delim & currentField.Replace(delim, quotedelimreplacement)
                                        End If
                                    Else
                                        newrow = newrow & delim & currentField
                                    End If

                                End If

                            Next

                            ' Matching rows go to the output file in the same rebuilt form.
                            r.WriteLine(newrow)

                        End If

                    End If

                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    ' ReadFields throws before rowcount is incremented, so a malformed line is
                    ' neither counted nor marked as mismatched. Only this message records it.
                    MsgBox("Line " & ex.Message & "is not valid and will be skipped.")

                End Try
            End While

            If rewrite Then 'close files
                ' Both writers are closed before the report is built, so the output files are
                ' complete by the time the report is shown.
                r.Close() : r.Dispose() : badr.Close() : badr.Dispose()

            End If

        End Using

        If Not rewrite Then 'display report

            myreport = String.Format("{0:N0} = rows scanned", rowcount)
            If Not dodgyrows Then
                myreport = myreport & vbCrLf & String.Format("{0:N0} = delimiters per row", linedelimitercount)
                myreport = myreport & vbCrLf & vbCrLf & "File OK!"
            Else
                myreport = myreport & vbCrLf & String.Format("{0:N0} = delimiters in first row", linedelimitercount)
                myreport = myreport & vbCrLf & String.Format("{0:N0} = rows that don't have this many delimiters", badrowcount)

                ' Only the last mismatch summary is shown, and only when fewer than 20 rows are
                ' mismatched.
                If badrowcount < 20 Then
                    myreport = myreport & vbCrLf & badline

                End If
                myreport = myreport & vbCrLf & vbCrLf & "Dodgy file"
            End If


        Else

            ' After a rewrite, the report lists the two created paths instead of the row counts.
            myreport = "Created :" & vbCrLf & outfile
            myreport = myreport & vbCrLf & vbCrLf & "Eliminated rows written to :" & vbCrLf & badfile

        End If

        tb.Text = myreport

        ' DoEvents lets the report box repaint before control returns to the caller.
        Application.DoEvents()
        Return dodgyrows

    End Function

End Class
