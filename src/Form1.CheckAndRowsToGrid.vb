' Scans and rewrites delimited text files, lists the distinct values of a column, pivots a
' long-format file into a grid, and drafts SQL table and bulk-load statements from a sampled file.
' checkfile2 reads a file with TextFieldParser and takes the field count of the first row as the
' expected count. It then either reports rows that differ or writes matching and mismatching rows
' to two separate files. For the pivot, doitdenormaliser first stores the chosen path in gfname
' and fills three combos from its header row; getDistinct and Button3_Click later reread that
' gfname file, splitting each line on DELIM. generateBulkLoadCode scans up to a chosen number of
' rows, passes each one to getTypes, and turns the per-column facts it gathers into column types.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when any later row's field count differed from the first row's. It returns
    ''' False after a clean scan, and also when it stops early: no delimiter in the first row, a
    ''' declined prompt, an empty output name, or a malformed first line. With rewrite False it only
    ''' counts rows and reports in tb. With rewrite True it writes good rows to the chosen file and
    ''' mismatching rows to that name plus _badrows, and both files start with the first row.
    ''' </summary>
    Private Function checkfile2(ByVal myfile As String, ByVal delim As String, ByVal TEXTdelim As Boolean, ByVal rewrite As Boolean, ByVal replacequotes As Boolean, ByRef tb As TextBox, ByRef tb1 As TextBox, ByRef LV As ListView, ByRef AutoCleanAndMerge As Boolean, ByVal mergefileName As String, ByVal fileNum As Int32, ByVal headerRow As Boolean) As Boolean
        'goes thru file and fixes line delimiters


        '1) read a line
        '2) check number of items in line matches the number of items in first line
        '3) if check fails write the row out (all rows from then on will just be added to the end of file)


        Dim append As Boolean

        Dim badrowcount As Long
        Dim badline As String
        Dim fname, fname2 As String
        Dim rowcount As Long


        badrowcount = 0


        fname = ""
        fname2 = ""
        badline = ""
        rowcount = 0
        Dim sDodgyDelim As String
        ' Used when replacequotes is on to replace the delimiter inside a field, so with a comma
        ' delimiter the field a,b is written as a~b and no longer splits into two fields.
        sDodgyDelim = "~"

        Dim sw1, sw2 As System.IO.StreamWriter
        Dim linedelimitercount As Int32
        Dim dodgyrows As Boolean
        dodgyrows = False

        Dim output As String

        Using MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(myfile)
            MyReader.TextFieldType = FileIO.FieldType.Delimited

            MyReader.SetDelimiters(delim)
            MyReader.HasFieldsEnclosedInQuotes = TEXTdelim

            '################# READS FIRST LINE

            Try
                'CReads line - only for counting !!!!

                Dim currentRow As String() = MyReader.ReadFields()
                ' The upper bound is the field count minus one, so a 5-field first row gives 4,
                ' and every later row is compared against this value.
                linedelimitercount = currentRow.GetUpperBound(0)


                ' A first row that parses to a single field has bound 0, meaning the chosen
                ' delimiter never splits it, so the check stops here.
                If linedelimitercount = 0 Then
                    MsgBox("First line in file" + vbNewLine + myfile + vbNewLine + "contains no delimiters!")
                    Return False
                End If


                If Not rewrite Then
                    tb.Text = ""
                End If


                If rewrite Then
                    'create file for output

                    Dim msg As String
                    msg = "The file contains dodgy rows  - do you want to create a new file without these rows? (the eliminated rows will be also be written to a file"

                    If replacequotes Then
                        msg = "Confirm striping of quotes (a new file will be created). Delimiters in a quote will be replace with " + sDodgyDelim
                    End If

                    ' In auto clean-and-merge mode the caller supplies the output name and no
                    ' prompt appears; otherwise the user confirms and picks a file, and declining
                    ' ends the call with False.
                    If AutoCleanAndMerge Then
                        fname = mergefileName
                    Else
                        If MsgBox(msg, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            fname = SaveAFile()
                        Else
                            Return False
                        End If
                    End If

                    If fname.Trim = "" Then
                        Return False
                    End If


                    fname2 = fname + "_badrows"


                    ' Only later files in a merge (fileNum above 0) append, so fileNum 0 starts
                    ' both output files fresh and fileNum 1, 2 and onward add to them.
                    If fileNum > 0 And AutoCleanAndMerge Then
                        append = True
                    Else
                        append = False
                    End If

                    ' Both writers exist only when rewrite is True; every later use of sw1 and sw2
                    ' is guarded by the same flag.
                    sw1 = New System.IO.StreamWriter(fname, append)

                    sw2 = New System.IO.StreamWriter(fname2, append)

                    tb1.Text = fname

                End If

                '################# only process the first line if not automerge and not automerge with header OR.......
                'not automerge and not automerge with header

                If rewrite Then

                    ' Rebuilds the row from the parsed fields. A field holding the delimiter is
                    ' either wrapped in double quotes or has the delimiter swapped for
                    ' sDodgyDelim, so the written row splits back into the same number of fields:
                    ' with a comma delimiter, the fields x and a,b become x,"a,b" or x,a~b.
                    output = ""
                    Dim first As Boolean = True
                    For Each item In currentRow

                        If (first) Then
                            If item.Contains(delim) Then
                                If Not replacequotes Then
                                    output = """" + item + """"
                                Else
                                    output = item.Replace(delim, sDodgyDelim)
                                End If
                            Else
                                output = item
                            End If

                            first = False
                        Else
                            If item.Contains(delim) Then
                                If Not replacequotes Then
                                    output = output + delim + """" + item + """"
                                Else
                                    output = output + delim + item.Replace(delim, sDodgyDelim)
                                End If

                            Else
                                output = output + delim + item
                            End If
                        End If
                    Next

                    ' When merging files that have header rows, files after the first skip their
                    ' header so the merged output holds only one; in every other case the first
                    ' row goes to both the good and the bad-row file.
                    If AutoCleanAndMerge And headerRow And fileNum > 0 Then
                    Else
                        sw1.WriteLine(output)
                        sw2.WriteLine(output)
                    End If

                End If


            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException

                ' A malformed first line aborts the whole call, whereas malformed later lines are
                ' only skipped.
                MsgBox("Line " & ex.Message & "is not valid and will be skipped.")
                Return False

            End Try

            'reading the rest of the lines
            '################################################################################################################################################################################################################################################################################################################################################################################
            '################################################################################################################################################################################################################################################################################################################################################################################
            '################################################################################################################################################################################################################################################################################################################################################################################

            While Not MyReader.EndOfData

                Try

                    Dim currentRow As String() = MyReader.ReadFields()

                    ' Counts only rows after the first that parsed; a malformed line throws before
                    ' this point, so it is not counted and the row numbers reported later exclude
                    ' it.
                    rowcount += 1

                    ' Every 1000 rows the count is shown and DoEvents lets the form repaint; the
                    ' same counter feeds both labels and includes good and bad rows alike.
                    If rowcount Mod 1000 = 0 Then
                        If Not rewrite Then
                            tb.Text = String.Format("Rows scanned = {0:N0}", rowcount)
                        Else
                            tb.Text = String.Format("Rows written = {0:N0}", rowcount)

                        End If
                        Application.DoEvents()
                    End If

                    ' A row whose upper bound differs from the first row's, whether it has more
                    ' fields or fewer, is treated as bad.
                    If currentRow.GetUpperBound(0) <> linedelimitercount Then

                        badline = String.Format("Row {0:N0} : delimiters = {1:N0}", rowcount, currentRow.GetUpperBound(0))      'capture the last dodgy row for later reporting
                        badrowcount = badrowcount + 1
                        dodgyrows = True

                        'write it to file no matter what
                        If rewrite Then
                            ' Same rebuild as for the first row, but the mismatching row goes only
                            ' to the _badrows file.
                            output = ""
                            Dim first As Boolean = True
                            For Each item In currentRow
                                If (first) Then
                                    If item.Contains(delim) Then
                                        If Not replacequotes Then
                                            output = """" + item + """"
                                        Else
                                            output = item.Replace(delim, sDodgyDelim)

                                        End If
                                    Else
                                        output = item
                                    End If

                                    first = False
                                Else
                                    If item.Contains(delim) Then
                                        If Not replacequotes Then
                                            output = output + delim + """" + item + """"
                                        Else
                                            output = output + delim + item.Replace(delim, sDodgyDelim)
                                        End If
                                    Else
                                        output = output + delim + item
                                    End If
                                End If

                            Next
                            sw2.WriteLine(output)


                        End If
                    Else
                        '################### THIS IS IF the rowcount matched with the original row number

                        If rewrite Then
                            ' Rows that match the first row's field count go only to the main
                            ' output file.
                            output = ""
                            Dim first As Boolean = True
                            For Each item In currentRow
                                If (first) Then
                                    If item.Contains(delim) Then
                                        If Not replacequotes Then
                                            output = """" + item + """"
                                        Else
                                            output = item.Replace(delim, sDodgyDelim)

                                        End If
                                    Else
                                        output = item
                                    End If

                                    first = False
                                Else
                                    If item.Contains(delim) Then
                                        If Not replacequotes Then
                                            output = output + delim + """" + item + """"
                                        Else
                                            output = output + delim + item.Replace(delim, sDodgyDelim)
                                        End If
                                    Else
                                        output = output + delim + item
                                    End If
                                End If

                            Next
                            sw1.WriteLine(output)
                        End If

                    End If

                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException

                    ' A malformed later line is reported, is not written to either file, and the
                    ' loop continues with the next line.
                    MsgBox("Line " & ex.Message & "is not valid and will be skipped.")

                End Try

            End While

            ' The writers are closed inside the Using block, so both files are flushed before the
            ' summary names them.
            If rewrite Then
                sw1.Close()
                sw1.Dispose()
                sw2.Close()
                sw2.Dispose()
            End If
        End Using

        Dim s As String

        ' In scan mode the summary compares against the first row's delimiter count; a sample bad
        ' row is added only for fewer than 20 bad rows, as noted below.
        If Not rewrite Then

            s = myfile
            s = s + vbNewLine + String.Format("{0:N0}" & " = rows scanned", rowcount)

            If dodgyrows = False Then

                s = s + vbNewLine + String.Format("{0:N0} = delimiters per row", linedelimitercount)
                s += vbNewLine + vbNewLine + "File OK!"
            Else
                s = s + vbNewLine + String.Format("{0:N0} = delimiters in first row", linedelimitercount)
                s = s + vbNewLine + String.Format("{0:N0} = rows that don't have this many delimiters", badrowcount)
                ' The sample row is added only when fewer than 20 rows mismatched. badline holds the
                ' last mismatching row seen.
                If badrowcount < 20 Then
                    s = s + vbNewLine + badline
                End If
                s += vbNewLine + vbNewLine + "Dodgy file"

            End If
        Else
            ' append is still False when rewrite is False, so this branch depends only on the
            ' merge decision made above.
            If append Then
                s = "Appended :" + vbNewLine + fname
                s = s + vbNewLine + vbNewLine + "Eliminated rows written to :" + vbNewLine + fname2

            Else
                s = "Created :" + vbNewLine + fname
                s = s + vbNewLine + vbNewLine + "Eliminated rows written to :" + vbNewLine + fname2
            End If

        End If


        tb.Text = s

        Application.DoEvents()
        ' The summary is written to tb even in rewrite mode, replacing the progress text.
        Return dodgyrows
    End Function


    ''' <summary>
    ''' Shows an open-file dialog filtered by ext and returns the chosen path, or an empty string on
    ''' cancel, which callers test with Trim.
    ''' </summary>
    Function SelectAFile(ByVal ext As String)

        Dim filePicker As New OpenFileDialog
        filePicker.Filter = ext


        Dim ret As DialogResult = filePicker.ShowDialog()

        If ret = System.Windows.Forms.DialogResult.OK Then

            Return filePicker.FileName

        End If

        Return ""


    End Function
    ''' <summary>
    ''' Returns the chosen folder path, or an empty string when the dialog is cancelled; new folders
    ''' cannot be created from the dialog.
    ''' </summary>
    Function SelectAFolder()


        Dim filePicker As New FolderBrowserDialog
        filePicker.Description = "Select the folder that contains all the files to scan"
        filePicker.ShowNewFolderButton = False

        Dim ret As DialogResult = filePicker.ShowDialog()

        If ret = System.Windows.Forms.DialogResult.OK Then

            Return filePicker.SelectedPath

        End If

        Return ""

    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        doitdenormaliser()
    End Sub

    ''' <summary>
    ''' gfname is shared state read later by the count and pivot buttons, so this must run before
    ''' them for their file to be set.
    ''' </summary>
    Sub doitdenormaliser()

        Dim s As String
        s = txtBulkLoadFile.Text
        gfname = s
        fillHeaders(s, DELIM)
    End Sub


    ''' <summary>
    ''' Reads only the first line, splits it on one character (CChar keeps just the first character
    ''' of delim), and gives the same names to all three combos. The default picks are the first,
    ''' second and third headers, each only if that many exist, so a three-column file starts with
    ''' rows from column 0, columns from column 1 and values from column 2.
    ''' </summary>
    Sub fillHeaders(ByVal myfile As String, ByVal delim As String)     'fills the combo with the first row of data - assumes 

        Dim reader As System.IO.TextReader
        Dim sItems As String
        Dim vItems As String()


        reader = New StreamReader(myfile)

        sItems = reader.ReadLine

        vItems = sItems.Split(CChar(delim))


        reader.Close()
        reader.Dispose()

        fillCombo(cmbColumnHeaders, vItems)
        fillCombo(cmbRowHeaders, vItems)
        fillCombo(cmbValues, vItems)

        If cmbRowHeaders.Items.Count > 0 Then
            cmbRowHeaders.SelectedIndex = 0
        End If

        If cmbColumnHeaders.Items.Count > 1 Then
            cmbColumnHeaders.SelectedIndex = 1
        End If

        If cmbValues.Items.Count > 2 Then
            cmbValues.SelectedIndex = 2
        End If

    End Sub

    ''' <summary>
    ''' Replaces the combo's items with the array in array order.
    ''' </summary>
    Sub fillCombo(ByRef cb As ComboBox, ByVal v As String())

        cb.Items.Clear()

        For k = v.GetLowerBound(0) To v.GetUpperBound(0)
            cb.Items.Add(v(k))
        Next


    End Sub

    ''' <summary>
    ''' The distinct values come back in tmparray but are not used here; only the count is shown.
    ''' </summary>
    Private Sub btnCountRows_Click(sender As Object, e As EventArgs) Handles btnCountRows.Click
        Dim tmparray(0 To 0) As String
        lblNumRows.Text = getDistinct(cmbRowHeaders.Text, gfname, tmparray, lblNumRows)
    End Sub

    ''' <summary>
    ''' Counts the distinct values of colName below the header line, checking each value by linear
    ''' search through vals and growing vals by one slot per new value. vals is reset to a single
    ''' slot and returned ByRef holding the distinct values. lbl shows progress whenever the
    ''' distinct count is a multiple of 10, which includes every line while it is still 0. A blank
    ''' colName returns -99 without opening the file.
    ''' </summary>
    Function getDistinct(ByVal colName As String, ByRef myfile As String, ByRef vals As String(), ByRef lbl As Label) As Int32     'returns the number of distict values of "colName"

        Dim reader As System.IO.TextReader
        Dim sItems As String
        Dim vItems As String()
        Dim cnt As Int32
        Dim bg As Boolean
        Dim sItemVal As String


        If colName.Trim = "" Then
            Return -99
        End If


        reader = New StreamReader(myfile)
        ReDim vals(0 To 0)

        Dim headCols As Int32

        cnt = 0
        sItems = reader.ReadLine

        vItems = sItems.Split(CChar(DELIM))


        'get the col number
        For k = 0 To vItems.GetUpperBound(0)
            ' If no header matches, headCols keeps its default 0 and the first column is counted.
            If vItems(k) = colName Then
                headCols = k
                GoTo endit
            End If
        Next k
endit:
        'read the rest of the file
        Do While reader.Peek() >= 0


            If cnt Mod 10 = 0 Then
                lbl.Text = cnt
                Application.DoEvents()
            End If


            sItems = reader.ReadLine

            vItems = sItems.Split(CChar(DELIM))
            ' A blank line, or a short one without this column, is passed over.
            If sItems = "" Or headCols > vItems.GetUpperBound(0) Then Continue Do

            sItemVal = vItems(headCols)

            ' The first value fills the single slot created by the ReDim, so the array grows only
            ' from the second distinct value onward.
            If cnt = 0 Then
                vals(vals.GetUpperBound(0)) = sItemVal
                cnt = cnt + 1
            Else

                bg = False
                For k = 0 To vals.GetUpperBound(0)
                    If vals(k) = sItemVal Then
                        bg = True
                        Exit For
                    End If
                Next

                'add new value to array of distinct values (vals)
                If Not bg Then

                    ReDim Preserve vals(vals.GetUpperBound(0) + 1)
                    vals(vals.GetUpperBound(0)) = sItemVal
                    cnt = cnt + 1

                End If

            End If

        Loop

        reader.Close()
        reader.Dispose()


        ' Only with fewer than 2000 distinct values are they sorted and listed in ListBox1;
        ' Array.Sort reorders vals in place, so a caller receives them sorted only in that case.
        If cnt < 2000 Then
            Array.Sort(vals)
            ListBox1.Items.Clear()
            For k = vals.GetLowerBound(0) To vals.GetUpperBound(0)
                ' Comparing with Nothing in VB treats an empty string as equal, so empty values
                ' are left out of the list as well.
                If vals(k) <> Nothing Then
                    ListBox1.Items.Add(vals(k))
                End If
            Next
        End If

        Return cnt

    End Function

    Private Sub btnCountCols_Click(sender As Object, e As EventArgs) Handles btnCountCols.Click
        Dim tmparray(0 To 0) As String
        lblNumCols.Text = getDistinct(cmbColumnHeaders.Text, gfname, tmparray, lblNumCols)
    End Sub

    ''' <summary>
    ''' Pivots the file: distinct values of the column field become grid columns, distinct values of
    ''' the row field become grid rows, and each cell holds the value field for that pair. When a
    ''' pair repeats, numeric old and new values are summed; otherwise the newer value replaces the
    ''' older one. For example, rows (A,X,2) and (A,X,3) give 5, and a later (A,X,n/a) makes it n/a.
    ''' The grid is shown and then offered for saving.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim vColValues(0 To 0) As String

        Dim vRowValues(0 To 0) As String


        'get the values for the column headers e.g. theatre
        DataGridView.ColumnCount = getDistinct(cmbColumnHeaders.Text, gfname, vColValues, lblNumCols)
        DataGridView.RowCount = getDistinct(cmbRowHeaders.Text, gfname, vRowValues, lblNumRows)

        ' The grid is indexed column first and row second, matching the DataGridView(column, row)
        ' indexer used below; the "?" fill marks cells that have not been set.
        Dim grid(0 To vColValues.GetUpperBound(0), 0 To vRowValues.GetUpperBound(0)) As String


        For c1 As Integer = 0 To grid.GetUpperBound(0)
            For c2 As Integer = 0 To grid.GetUpperBound(1)
                grid(c1, c2) = "?"
            Next
        Next


        Dim reader As System.IO.TextReader
        Dim sItems As String
        Dim vItems As String()


        '#########################################################################################
        '#########################################################################################
        '#########################################################################################

        reader = New StreamReader(gfname)


        Dim q, q2, q3 As String
        sItems = reader.ReadLine
        vItems = sItems.Split(CChar(DELIM))

        Dim ix1, ix2, ix3 As Int32


        q = cmbColumnHeaders.Text
        q2 = cmbRowHeaders.Text
        q3 = cmbValues.Text

        ' Maps each chosen combo to its header position; the ElseIf chain lets one header fill
        ' only one role, and a name with no match leaves its index at 0.
        For k = 0 To vItems.GetUpperBound(0)

            If vItems(k) = q Then
                ix1 = k
            ElseIf vItems(k) = q2 Then
                ix2 = k
            ElseIf vItems(k) = q3 Then
                ix3 = k
            End If

        Next

        'loop
        Do While reader.Peek() >= 0


            sItems = reader.ReadLine
            vItems = sItems.Split(CChar(DELIM))
            ' A line without all three fields, a blank one too, adds nothing to the grid.
            If Math.Max(ix1, Math.Max(ix2, ix3)) > vItems.GetUpperBound(0) Then Continue Do

            Dim sval As String
            Dim scol As String
            Dim srow As String

            sval = vItems(ix3)
            scol = vItems(ix1)
            srow = vItems(ix2)


            'sort the column headers:
            Dim ic As Int32
            Dim ir As Int32

            ' Finds the cell's column and row by linear search through the distinct values from
            ' getDistinct.
            For k = 0 To vColValues.GetUpperBound(0)
                If vColValues(k) = scol Then
                    ic = k
                    Exit For
                End If
            Next

            For k = 0 To vRowValues.GetUpperBound(0)
                If vRowValues(k) = srow Then
                    ir = k
                    Exit For
                End If
            Next

            ' The first value for a cell replaces the "?" marker; numeric values are summed
            ' through CDbl and stored back as text.
            If grid(ic, ir) = "?" Then
                grid(ic, ir) = sval
            Else
                If (IsNumeric(grid(ic, ir))) And IsNumeric(sval) Then
                    grid(ic, ir) = CStr(CDbl(grid(ic, ir)) + CDbl(sval))
                Else
                    grid(ic, ir) = sval
                End If

            End If


        Loop

        reader.Close()
        reader.Dispose()


        ' Headers read as fieldname_value, so a column field named theatre with the value A shows
        ' as theatre_A.
        For k = 0 To vColValues.GetUpperBound(0)
            DataGridView.Columns(k).HeaderText = cmbColumnHeaders.Text + "_" + vColValues(k)


        Next


        For k = 0 To vRowValues.GetUpperBound(0)
            DataGridView.Rows(k).HeaderCell.Value = cmbRowHeaders.Text + "_" + vRowValues(k)
        Next

        DataGridView.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)

        ' Cells still holding "?" are shown blank in the view, while the grid array itself keeps
        ' the marker.
        For k = 0 To grid.GetUpperBound(0)
            For ix2 = 0 To grid.GetUpperBound(1)
                Dim ss As String = grid(k, ix2)
                If ss = "?" Then
                    ss = ""
                End If
                DataGridView(k, ix2).Value = ss
            Next

        Next


        'out----


        Dim fname As String
        ' Declining the save dialog keeps the grid on screen and writes nothing.
        fname = SaveAFile()
        If fname.Trim = "" Then
            Exit Sub
        End If


        Dim writer As System.IO.StreamWriter
        writer = New System.IO.StreamWriter(fname)


        Dim ss1 As String

        'create header row
        ' The first header cell is the row field's name, and each data row starts with name_value.
        ss1 = q2
        For k = 0 To vColValues.GetUpperBound(0)
            ss1 += DELIM + cmbColumnHeaders.Text + "_" + vColValues(k)
        Next

        writer.WriteLine(ss1)

        'write the data rows


        For j = 0 To vRowValues.GetUpperBound(0)
            ' Each saved row writes the grid values in column order straight from the array, so
            ' cells that were never set are written as "?".
            ss1 = cmbRowHeaders.Text + "_" + vRowValues(j)
            For k = 0 To vColValues.GetUpperBound(0)

                ss1 += DELIM + grid(k, j)

            Next

            writer.WriteLine(ss1)

        Next

        writer.Close()
        writer.Dispose()

        MsgBox("Done")


    End Sub


    ''' <summary>
    ''' Runs the single-file check or the folder check depending on the radio choice, with the
    ''' status showing Busy in between.
    ''' </summary>
    Private Sub btnDelimititerCheck_Click(sender As Object, e As EventArgs) Handles btnDelimititerCheck.Click
        updateStatus("Busy...")

        If rbFile.Checked Then

            doitfilecheck()
        ElseIf rbFolder.Checked Then
            doitfilecheckMulti()
        End If

        updateStatus("Ready")
    End Sub

    Private Sub rbother_CheckedChanged(sender As Object, e As EventArgs) Handles rbother.CheckedChanged
        txtDelim.Visible = rbother.Checked
    End Sub

    ''' <summary>
    ''' Switching to folder mode clears the earlier single-file choice and its list.
    ''' </summary>
    Private Sub rbFolder_CheckedChanged(sender As Object, e As EventArgs) Handles rbFolder.CheckedChanged
        txtFileToScan.Text = ""
        lbFileList.Items.Clear()
    End Sub

    Private Sub btnSelectFile_Click(sender As Object, e As EventArgs) Handles btnSelectFile.Click

        If rbFile.Checked Then
            selectFile()
        Else
            selectFolder()
        End If


    End Sub
    ''' <summary>
    ''' One chosen file fills the scan, bulk-load and table-name boxes; the table name is the file
    ''' name without its extension.
    ''' </summary>
    Private Sub selectFile()
        Dim s As String

        s = SelectAFile("CSV (*.csv)|*.csv|TEXT (*.txt)|*.txt|ALL (*.*)|*.*")
        If s.Trim = "" Then
            Exit Sub
        End If

        txtFileToScan.Text = s
        txtBulkLoadFile.Text = s
        txtTableToCreate.Text = FileNameWithoutExtension(s)

        lbFileList.Items.Clear()
        lbFileList.Items.Add(s)

    End Sub
    ''' <summary>
    ''' Lists every file in the chosen folder for the multi-file check and clears the single-file
    ''' fields. A folder with exactly one file switches to single-file mode and fills the boxes as
    ''' selectFile does, and an empty folder leaves the list empty.
    ''' </summary>
    Private Sub selectFolder()


        Dim s As String

        s = SelectAFolder()
        If s.Trim = "" Then
            Exit Sub
        End If

        lbFileList.Items.Clear()

        txtFileToScan.Text = s


        txtBulkLoadFile.Text = ""
        txtTableToCreate.Text = ""


        Dim di As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(s)


        Dim fiArr As IO.FileInfo() = di.GetFiles("*.*")

        If fiArr.Length = 1 Then
            MsgBox("There is only one file in this folder")
            rbFile.Checked = True
            Dim s1 As String = fiArr.First.FullName
            txtFileToScan.Text = s1
            txtBulkLoadFile.Text = s1
            txtTableToCreate.Text = FileNameWithoutExtension(s1)

        Else
            For Each fr In fiArr
                lbFileList.Items.Add(fr.FullName)
            Next
        End If


    End Sub
    Private Sub btnBulkLoad_Click(sender As Object, e As EventArgs) Handles btnBulkLoad.Click
        updateStatus("Busy...")
        generateBulkLoadCode()
        updateStatus("Ready")
    End Sub
    ''' <summary>
    ''' Samples the file to choose a SQL type for each column, then writes a CREATE TABLE statement
    ''' and a BULK INSERT statement into txtCheckFileReport without running either. The column count
    ''' comes from the first line, and every flag array is sized to that upper bound. vIsNumeric and
    ''' vIsDateMaybe start True, while the other Boolean flags start False.
    ''' </summary>
    Sub generateBulkLoadCode()
        Dim sbulk, sTableDef, s1, s2 As String
        Dim vHeadings(), vVals() As String

        Dim infile As String

        infile = txtBulkLoadFile.Text

        If Not System.IO.File.Exists(infile) Then
            MsgBox("Can't find file" + vbNewLine + infile)
            Exit Sub
        End If

        'readfile to get field types (unless user supplies)


        Dim vColIsText(), vIsIntegerWithLeadingZero(), vIsDateMaybe() As Boolean
        Dim vLowestNumber() As Double
        Dim vIsNumeric() As Boolean
        Dim vColLength() As Int32, vHighestNumber() As Double
        Dim headerRowAdjust As Int32

        Dim cnt As Long

        Dim maxRows As Long


        ' A numeric entry caps how many rows are sampled; any other text falls back to a cap so
        ' large that it covers the whole file in practice.
        If IsNumeric(cmbScanRows.Text) Then
            maxRows = cmbScanRows.Text
        Else
            maxRows = 1000000000
        End If


        'process file
        Dim reader As System.IO.TextReader

        reader = New StreamReader(infile)

        cnt = 0
        s1 = reader.ReadLine
        vVals = s1.Split(CChar(DELIM))


        Dim numCols, k As Integer

        numCols = vVals.GetUpperBound(0)


        ReDim vHeadings(numCols)
        ReDim vIsIntegerWithLeadingZero(numCols)
        ReDim vColLength(numCols)
        ReDim vHighestNumber(numCols)
        ReDim vLowestNumber(numCols)
        ReDim vColIsText(numCols)
        ReDim vIsNumeric(numCols)
        ReDim vIsDateMaybe(numCols)


        For k = 0 To numCols
            vIsNumeric(k) = True
            vIsDateMaybe(k) = True
        Next

        'get headings

        If chkFirstRowIsHeader.Checked Then


            For k = 0 To numCols
                vHeadings(k) = vVals(k)
            Next

        Else
            For k = 0 To numCols
                vHeadings(k) = "var_" + CStr(k)
            Next

            getTypes(vVals, vColLength, vHighestNumber, vLowestNumber, vColIsText, vIsNumeric, vIsDateMaybe, vIsIntegerWithLeadingZero)

        End If

        ' The loop test runs before each read, so up to maxRows rows after the first line are
        ' scanned.
        Do Until reader.Peek() < 0 Or cnt >= maxRows

            s1 = reader.ReadLine
            cnt = cnt + 1

            If cnt Mod 1000 = 0 Then
                txtCheckFileReport.Text = String.Format("Rows scanned for type = {0:N0}", cnt)
                Application.DoEvents()
            End If
            vVals = s1.Split(CChar(DELIM))

            ' A row with the wrong field count shows a message and pushes cnt past maxRows to end
            ' the loop; types gathered from the rows already read are kept.
            If vVals.GetUpperBound(0) = numCols Then
                getTypes(vVals, vColLength, vHighestNumber, vLowestNumber, vColIsText, vIsNumeric, vIsDateMaybe, vIsIntegerWithLeadingZero)
            Else
                MsgBox("Row " & cnt & " has " & vVals.GetUpperBound(0) & " delimiters when it should have " & numCols, MsgBoxStyle.Critical)
                cnt = maxRows + 1
            End If


        Loop

        reader.Close()
        reader.Dispose()


        'create table

        Dim colflds As String
        Dim colfld As String
        Dim commter As String

        colflds = ""

        For k = 0 To numCols

            commter = ""

            colfld = vbTab + vHeadings(k)

            ' Text columns become varchar sized by the longest value seen. Numeric columns get the
            ' smallest integer type that fits their range, so a low of 0 and a high of 300 give
            ' smallint, and all other columns become float.
            If vColIsText(k) Then
                colfld = colfld + vbTab + "varchar(" + CStr(vColLength(k)) + ")"
                If vIsDateMaybe(k) Then
                    commter = "  -- DATETIME could be a date"
                End If
            Else
                If vIsNumeric(k) Then


                    ' 0..255 maps to tinyint, -32768..32767 to smallint, and anything else to int.
                    If vLowestNumber(k) >= 0 And vHighestNumber(k) <= 255 Then
                        colfld += vbTab + "tinyint"
                    ElseIf vLowestNumber(k) >= -32768 And vHighestNumber(k) <= 32767 Then
                        colfld += vbTab + "smallint"
                    Else
                        colfld += vbTab + "int"
                    End If

                    If vIsIntegerWithLeadingZero(k) Then
                        commter = "  -- varchar(" + CStr(vColLength(k)) + ")  --integers starting with 0, could be text!"
                    End If

                Else
                    colfld += vbTab + "float"
                End If
            End If

            ' Every column after the first gets a leading comma, so the list has no trailing
            ' comma; the hint comment is appended after the type.
            If k <> 0 Then
                colfld = "," + colfld

            End If
            colfld += commter
            colflds += vbNewLine + colfld

        Next


        sTableDef = "CREATE TABLE " + txtTableToCreate.Text + vbNewLine + "(" + colflds + vbNewLine + ")"


        headerRowAdjust = 1
        If chkFirstRowIsHeader.Checked Then
            headerRowAdjust = 2
        End If

        s2 = DELIM
        ' A tab delimiter is written as the \t escape so that it is visible in the generated SQL
        ' text.
        If s2 = vbTab Then
            s2 = "\t"
        End If

        sbulk = "BULK INSERT " + txtTableToCreate.Text + vbNewLine
        sbulk += "FROM '" + txtBulkLoadFile.Text + "'" + vbNewLine
        sbulk += "WITH" + vbNewLine
        sbulk += "(" + vbNewLine
        sbulk += "MAXERRORS = 0," + vbNewLine
        sbulk += "FIRSTROW = " + CStr(headerRowAdjust) + "," + vbNewLine
        sbulk += "FIELDTERMINATOR = '" + s2 + "'," + vbNewLine
        sbulk += "ROWTERMINATOR = '\n'" + vbNewLine
        sbulk += ")"




        txtCheckFileReport.Text = sTableDef + vbNewLine + vbNewLine + vbNewLine + sbulk
    End Sub

End Class
