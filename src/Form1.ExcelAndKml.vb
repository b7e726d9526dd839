' Loads a table into DataGridView1, either from one sheet of a workbook read through OLE DB or
' from tab-style text on the clipboard, and strips rows and columns that hold nothing. It then
' fills the field-mapping lists from the grid headers with best guesses, can add a computed group
' column, and builds KML placemark text in txtKML that is saved to a .kml file. Opening a workbook
' runs openExcel, then listExcelTables; selecting the first sheet raises
' cmbWorkSheets_SelectedIndexChanged, which calls fillGrid and then verifyData.
' excelConnectionString is shared between openExcel and fillGrid. Every combo's SelectedIndex is
' used directly as a grid column index, so the combos must be filled from the headers in column
' order. generateKML checks the mapping, then calls getBody (which calls createGroupsLV and then
' getPlaceMarkerLV for each row) and addLegend.
Imports System.Data.OleDb
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'best guesses from the worksheet (MC) or denormaliser (MO)

    Public Sub getTypes(ByVal v As String(), ByVal maxWidth As Int32(), ByVal maxVal As Double(), ByVal minVal As Double(), ByVal isString As Boolean(), ByVal isInteger As Boolean(), ByVal isadate As Boolean(), ByVal isZeroInteger As Boolean())
        Dim i As Integer
        Dim d As Double
        Dim l As Integer
        Dim lIntVal As Integer

        ' Every output array is indexed like v, with one slot per column, and is only ever pushed
        ' one way: isString and isZeroInteger are only set True, isInteger and isadate are only
        ' cleared, and the widths and extremes only grow. Calling this once per row therefore
        ' accumulates over the whole sheet, provided the caller seeds the flags and the min and
        ' max first.
        For I = 0 To v.GetUpperBound(0)
            'check each element in the array
            If v(I) = "" Then
                'ignore
            ElseIf Not Integer.TryParse(v(I), lIntVal) And Not Double.TryParse(v(I), d) Then
                'definitely string
                isString(I) = True
                'check for date
                If Not IsDate(v(I)) Then
                    ' A value that is neither numeric nor a date clears the date flag for the
                    ' column; numeric and empty values leave that flag untouched.
                    isadate(I) = False
                End If
            Else
                'may be integer
                If isInteger(I) = True Then
                    ' A value like "12.5" parses as a Double but not as an Integer, so it clears
                    ' the flag. Once the flag is cleared, the outer test skips this block for
                    ' later rows.
                    If Not Integer.TryParse(v(I), lIntVal) Then
                        isInteger(I) = False
                    End If
                    ' Leading zeros such as "007" or "-01" mark a column whose text would change
                    ' if it were stored as a number; "0" alone does not count.
                    If isInteger(I) AndAlso v(I) <> "0" AndAlso (v(I).StartsWith("0") Or v(I).StartsWith("-0")) Then
                        isZeroInteger(I) = True
                    End If
                End If

                'check min and max for numbers
                d = Val(v(I))
                ' Empty cells were skipped above, so they never pull the minimum toward zero.
                If d > maxVal(I) Then maxVal(I) = d
                If d < minVal(I) Then minVal(I) = d
            End If

            'check the length of this cell
            l = v(I).Length
            ' Width is the raw character count, including any surrounding spaces.
            If l > maxWidth(I) Then maxWidth(I) = l
        Next
    End Sub

    Public Function FileNameWithoutExtension(ByVal FullPath As String) As String

        Return System.IO.Path.GetFileNameWithoutExtension(FullPath)

    End Function

    Private Sub txtBulkLoadFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBulkLoadFile.TextChanged
        ' Copies the bulk-load path into the denormaliser box on every change, so the two always
        ' match.
        txtDenormaliserFile.Text = txtBulkLoadFile.Text
    End Sub
    Private Sub btnOpenExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenExcel.Click
        Dim bOK = False

        Dim openFileDialog As New OpenFileDialog
        With openFileDialog
            .Title = "Select the Excel file"
            .InitialDirectory = My.Settings.xldirectory
            .Filter = "Excel File|*.xls;*.xlsx;*.xlsm;*.xlsb"
            .FilterIndex = 1
            .RestoreDirectory = True

            If openFileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                bOK = True
                txtExcelFile.Text = openFileDialog.FileName
                ' The folder is stored so the next dialog opens there through InitialDirectory.
                My.Settings.xldirectory = IO.Path.GetDirectoryName(openFileDialog.FileName)
            End If

        End With
        'required to allow the focus to be changed.. before cmbWorkSheets_SelectedIndexChanged is called
        Application.DoEvents()

        If bOK Then


            If IO.Path.GetExtension(txtExcelFile.Text).ToLower = ".sql" Then

            Else

                ' Runs only for a file accepted by the dialog, after DoEvents has let the dialog
                ' finish closing.
                LoadXLData()
            End If
        End If
    End Sub
    Public Sub LoadXLData()
        'Excel
        bExcelLoading = True 'get round the change any checkboxes change event
        ' The open connection is only needed to list sheet names and is closed straight away;
        ' fillGrid later builds its own adapter from excelConnectionString.
        If openExcel(txtExcelFile.Text, cnConExcel) Then
            listExcelTables(cnConExcel)
            closeConnectionOLEDB(cnConExcel)
        End If

        ' The flag stays True while listExcelTables selects the first sheet. The resulting
        ' SelectedIndexChanged chain therefore runs as part of the load.
        bExcelLoading = False

    End Sub
    Public Function openExcel(ByVal fname As String, ByVal cnExcel As System.Data.OleDb.OleDbConnection) As Boolean
        Dim errMsg As String = ""
        ' ".xls" files go through the Jet 4.0 provider; every other extension the dialog allows
        ' goes through ACE 12.0. HDR=YES makes the first sheet row the column names.
        If fname.ToLower.EndsWith(".xls") Then
            excelConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
            "Data Source=" & fname & ";" & _
            "Extended Properties=""Excel 8.0;HDR=YES;"""
        Else
            'Utility.Ace OleDb.dll for this in the reference part..
            excelConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;" & _
                                "Data Source=" & fname & ";" & _
                                "Extended Properties=""Excel 12.0 Xml;HDR=YES"";"
        End If
        updateStatus("Connecting...")


        ' openConnectionOLEDB closes the connection before reopening it and returns the reason in
        ' errMsg; the status line returns to "Ready" on both paths.
        If Not openConnectionOLEDB(excelConnectionString, cnExcel, errMsg) Then
            MsgBox(errMsg)
            updateStatus()
            Return False
        End If


        updateStatus()
        Return True
    End Function
    Public Sub listExcelTables(ByVal cnExcel As OleDbConnection)

        'GetOleDbSchemaTable method, passing both 
        'a Guid and an Object array containing a value for TABLE_TYPE 
        'of the schema rowset. The values in the array represent 
        'restrictions that are applied to the GetOleDbSchemaTable call.
        Dim mySchemaTable As DataTable
        Dim i As Integer
        updateStatus("Getting Sheet Names...")

        Try
            cmbWorkSheets.Items.Clear()
            ' All four restrictions are Nothing, so every table the provider knows is returned;
            ' the TABLE_TYPE test below keeps only those reported as "TABLE".
            mySchemaTable = cnExcel.GetOleDbSchemaTable(Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, _
                                                                                    Nothing})
            For i = 0 To mySchemaTable.Rows.Count - 1
                'EXCEL
                If (mySchemaTable.Rows(i)("TABLE_TYPE").ToString = "TABLE") Then
                    ' The name is stored exactly as the provider gives it, because fillGrid places
                    ' it inside brackets in its SELECT.
                    cmbWorkSheets.Items.Add(mySchemaTable.Rows(i)("TABLE_NAME").ToString)
                End If

            Next i
        Catch e As Exception
            ' On failure the list keeps whatever names were added before the error.
            MessageBox.Show(e.Message, "Data Load Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        'worksheets
        If cmbWorkSheets.Items.Count > 0 Then cmbWorkSheets.SelectedIndex = 0
        updateStatus()
    End Sub
    Private Sub cmbWorkSheets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWorkSheets.SelectedIndexChanged
        ' Loads the grid first, so verifyData then rebuilds every mapping combo from the new
        ' sheet's headers.
        SetUpXLPlotting()
        'do verify in set ups so can decide which boxes are to be checked
        verifyData()
    End Sub


    Private Sub SetUpXLPlotting(Optional ByVal bFillGrid As Boolean = True)
        Dim wasLoading As Boolean

        ' The previous value is saved and restored rather than set to False, so a call made during
        ' LoadXLData leaves the flag True for the rest of that load.
        wasLoading = bExcelLoading
        bExcelLoading = True

        If bFillGrid Then
            fillGrid(cmbWorkSheets.Text)
        End If

        bExcelLoading = wasLoading
    End Sub
    Private Sub fillGrid(ByVal myTable As String)
        updateStatus("Getting Excel Data...")
        ' Brackets let sheet names containing spaces or "$" be used as a table name.
        Dim SQL As String = "SELECT * FROM [" & myTable & "];"

        Dim dst As New DataSet
        Dim da As Data.Common.DataAdapter

        'EXCEL
        da = New OleDbDataAdapter(SQL, excelConnectionString)

        ' An adapter built from a connection string opens and closes its own connection during
        ' Fill, so this does not depend on cnConExcel, which is already closed.
        Try
            'fill da dataset
            da.Fill(dst)


            'create datatable see Tables consist of tables in the adce database 
            'can be multiple in a dataset 
            Dim dt As DataTable = dst.Tables(0)

            ' Clearing before rebinding stops columns from the previous sheet staying in the grid.
            Clear_Grid_View(DataGridView1)

            DataGridView1.DataSource = dt
        Catch

            MsgBox(Err.Description)
        End Try

        ' Runs even when the load failed, in which case it scans whatever the grid still shows.
        removeblankrowsandcolumns(DataGridView1)
        updateStatus()

    End Sub

    Private Sub Clear_Grid_View(ByVal myDataGrid As DataGridView)
        ' The data source is removed first because a data-bound grid does not allow its Rows
        ' collection to be cleared directly.
        myDataGrid.DataSource = Nothing
        myDataGrid.Rows.Clear()
        myDataGrid.Columns.Clear()
    End Sub

    ''' <summary>
    ''' The clipboard's rows are lines and its cells are split on delimiter (a tab, as a spreadsheet
    ''' copies them). The first line gives the field names.
    ''' </summary>
    Private Sub btnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaste.Click
        Dim lines() As String = Clipboard.GetText().Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim dt As New DataTable
        ' DataTable column names must be unique, so the header line needs distinct field names.
        For Each fieldName In lines(0).Split(delimiter)
            dt.Columns.Add(fieldName)
        Next
        For i = 1 To lines.GetUpperBound(0)
            ' Cells are matched to columns by position; a shorter line leaves its trailing columns
            ' empty.
            dt.Rows.Add(lines(i).Split(delimiter))
        Next

        Clear_Grid_View(DataGridView1)
        DataGridView1.DataSource = dt
        removeblankrowsandcolumns(DataGridView1)
        verifyData()
    End Sub

    Public Sub removeblankrowsandcolumns(ByVal myDataGrid As DataGridView)
        updateStatus("scanning for blank rows and columns...")
        Dim mystring As String
        Dim mycount As Long = 0
        Dim statusCount As String = ""
        Try
            Dim bLookGood As Boolean

            ' The scan runs from the last row backward so that deleting a row never shifts rows
            ' still to be visited.
            For currentRowIndex As Integer = myDataGrid.Rows.Count - 1 To 0 Step -1
                Dim currentRow As DataGridViewRow = myDataGrid.Rows(currentRowIndex)
                mycount += 1
                ' Status is shown every 1000 rows; updateStatus also pumps the message loop, which
                ' keeps the window responsive on large sheets.
                If mycount Mod 1000 = 0 Then
                    statusCount = String.Format("rows scanned...{0:N0}", mycount)
                    updateStatus(statusCount)
                End If
                bLookGood = True
                For Each col As DataGridViewColumn In myDataGrid.Columns
                    mystring = myDataGrid.Item(col.Index, currentRow.Index).Value.ToString.Trim
                    ' A cell counts as blank when it is empty after trimming or is the text NULL
                    ' in any case; for example, " null " is blank.
                    If mystring <> "" AndAlso mystring.ToUpper <> "NULL" Then
                        bLookGood = False
                        Exit For
                    End If

                Next
                If bLookGood Then
                    ' Deleting through the DataRowView removes the row from the bound table, so
                    ' later code that counts grid rows (getBody, createGroupsLV) no longer sees
                    ' it.
                    CType(currentRow.DataBoundItem, DataRowView).Delete()
                End If
            Next
            'remove the blank columns
            mycount = 0

            ' Columns are scanned backward for the same reason as rows.
            For currentColIndex As Integer = myDataGrid.Columns.Count - 1 To 0 Step -1
                Dim currentCol As DataGridViewColumn = myDataGrid.Columns(currentColIndex)
                mycount += 1
                If mycount Mod 1000 = 0 Then
                    statusCount = String.Format("cols scanned...{0:N0}", mycount)
                    updateStatus(statusCount)
                End If
                bLookGood = True
                For Each row As DataGridViewRow In myDataGrid.Rows
                    mystring = myDataGrid.Item(currentCol.Index, row.Index).Value.ToString.Trim
                    If mystring <> "" AndAlso mystring.ToUpper <> "NULL" Then
                        bLookGood = False
                        Exit For
                    End If
                Next row
                If bLookGood Then
                    ' Only the grid column is removed; the DataTable still holds it, so rebinding
                    ' the table (as btnGenerateNewGroupField does) brings it back until the next
                    ' scan.
                    myDataGrid.Columns.Remove(currentCol)
                End If
            Next
        Catch ex As Exception
        End Try
        ' Any exception ends the scan where it stood; the status line is reset either way.
        updateStatus()
    End Sub

    ''' <summary>
    ''' c is closed first because ConnectionString cannot be changed on an open connection. Any
    ''' failure, including setting the string, comes back as False with a message in errMsg.
    ''' </summary>
    Public Function openConnectionOLEDB(ByVal constr As String, ByRef c As OleDbConnection, ByRef errMsg As String) As Boolean


        ' open a connection
        closeConnectionOLEDB(c)

        Try
            c.ConnectionString = constr
            c.Open()


        Catch ex As Exception
            errMsg = "Problem connecting to data source:" & vbCrLf & vbCrLf & ex.Message
            Return False
        End Try
        ' A successful open always leaves errMsg empty, so callers can rely on it only after a
        ' False result.
        errMsg = ""
        Return True
    End Function

    Public Sub closeConnectionOLEDB(ByRef c As OleDbConnection)
        'close down a connection
        If Not c Is Nothing Then
            c.Close()
        End If
    End Sub
    Private Sub btnVerifyData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerifyData.Click
        verifyData()
    End Sub

    Private Sub cmbNewGroupField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNewGroupField.SelectedIndexChanged
        ' The default name for the new column is "group_" followed by the source field's name.
        txtNewGroupFieldName.Text = "group_" & cmbNewGroupField.Text
    End Sub

    'extremes are always 3 groups: below, between and above
    Private Sub rbGroupsExtremes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGroups1stdev.CheckedChanged, rbGroups2stddev.CheckedChanged
        ' CheckedChanged fires for both the button being unchecked and the one being checked, so
        ' only the newly checked button sets the count.
        If CType(sender, RadioButton).Checked Then
            ' The integer is converted to the text "3".
            cmbNewNumberOfGroups.Text = 3
        End If
    End Sub

    Private Sub cmbNewNumberOfGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNewNumberOfGroups.SelectedIndexChanged
        ' Any count other than three forces equal-sized groups, because the deviation modes always
        ' produce exactly three groups.
        If cmbNewNumberOfGroups.Text <> "3" Then
            rbGroupsEqual.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Adds a group field to the grid's table from the values of cmbNewGroupField: equal sized
    ''' groups numbered 1 (lowest values) upward, or 1, 2 and 3 for below, between and above the
    ''' mean less and plus one (moderate) or two (real) standard deviations. A value that is not a
    ''' number gets an empty group and is left out of the figures.
    ''' </summary>
    Private Sub btnGenerateNewGroupField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateNewGroupField.Click
        ' The grid is bound to a DataTable both by fillGrid and by the paste handler.
        Dim dt As DataTable = CType(DataGridView1.DataSource, DataTable)
        Dim myField As String = cmbNewGroupField.Text
        ' Only rows whose value passes IsNumeric are kept, sorted ascending. Deleted rows are
        ' already gone from DefaultView. Rows left out never receive a group value.
        Dim myRows As List(Of DataRowView) = dt.DefaultView.Cast(Of DataRowView).Where(Function(r) IsNumeric(r(myField).ToString)).OrderBy(Function(r) CDbl(r(myField))).ToList()
        Dim vals As List(Of Double) = myRows.Select(Function(r) CDbl(r(myField))).ToList()

        Dim mean As Double = vals.Average()
        ' This is the sample standard deviation, dividing by n − 1. For the values 2, 4 and 6: the
        ' mean is 4, the squared gaps sum to 8, 8 / 2 = 4, and the deviation is 2.
        Dim stdev As Double = Math.Sqrt(vals.Sum(Function(v) (v - mean) ^ 2) / (vals.Count - 1))
        Dim spread As Double = If(rbGroups2stddev.Checked, 2 * stdev, stdev)
        Dim numberOfGroups As Integer = CInt(cmbNewNumberOfGroups.Text)

        Dim newField As String = txtNewGroupFieldName.Text
        ' The new column has no type, so it is a String column, and its name must not already
        ' exist in the table.
        dt.Columns.Add(newField)
        For i = 0 To myRows.Count - 1
            Dim myGroup As Integer
            If rbGroupsEqual.Checked Then
                ' Groups split by sorted position, not by value. For example, 10 rows into 4
                ' groups: i·4/10 gives group 1 for rows 0–2, group 2 for rows 3–4, group 3 for
                ' rows 5–7 and group 4 for rows 8–9. Equal values can land in different groups.
                myGroup = Int(i * numberOfGroups / myRows.Count) + 1
            Else
                ' The bounds are strict: a value exactly at mean ± spread stays in group 2. With
                ' mean 4 and spread 2, the value 6 is group 2 and 6.1 is group 3.
                myGroup = If(vals(i) < mean - spread, 1, If(vals(i) > mean + spread, 3, 2))
            End If
            myRows(i)(newField) = CStr(myGroup)
        Next

        ' Rebinding shows the new column and restores any columns hidden by the last blank scan.
        Clear_Grid_View(DataGridView1)
        DataGridView1.DataSource = dt
        removeblankrowsandcolumns(DataGridView1)
        ' Setting the guess makes fillCombos preselect the first header that contains this name in
        ' cmbGroup.
        myGuessGroup = newField
        verifyData()
    End Sub
    Public Function verifyData() As Boolean

        'v is an array of table names or field names
        Dim v(DataGridView1.Columns.Count - 1) As String
        ' Headers are taken in Columns collection order, which is the order that Cells(i) uses in
        ' getPlaceMarkerLV and getDescriptionMC.
        For I = 0 To v.GetUpperBound(0)
            v(I) = DataGridView1.Columns(I).HeaderText
        Next
        fillCombos(v)
        Return True
    End Function
    Private Sub fillCombos(ByVal v As String())
        'fill the combos and set the defaults
        Dim mystring As String
        ' A saved BubbleContent, a list of names separated by semicolons, takes priority over the
        ' guessed description fields.
        If My.Settings.BubbleContent = "" Then
            mystring = myGuessDescription
        Else
            mystring = My.Settings.BubbleContent
        End If

        fillComboclb(clbDescriptionMC, mystring, v)
        fillCombo1(cmbDesciptionMO, myGuessDescriptionMO, v)
        fillCombo1(cmbGroup, myGuessGroup, v)
        ' These are substring guesses, so "lon" matches a header such as "longitude"; the first
        ' matching column wins.
        fillCombo1(cmbLong, "lon", v)
        fillCombo1(cmbLat, "lat", v)
        fillCombo1(cmbNewGroupField, "", v)
    End Sub
    Private Sub fillCombo1(ByVal myCombo As ComboBox, ByVal myGuess As String, ByVal v As String())
        Dim i As Integer
        Dim bFound As Boolean = False
        With myCombo
            .Items.Clear()
            For i = 0 To v.GetUpperBound(0)
                .Items.Add(v(i))
                ' The match is a case-insensitive substring test, and bFound keeps the first hit.
                ' An empty guess matches the first item, because InStr finds an empty string at
                ' position 1.
                If InStr(v(i).ToLower, myGuess.ToLower) > 0 And Not bFound Then
                    .SelectedIndex = i
                    bFound = True
                End If
            Next
            ' With no match, the first column is selected.
            If Not bFound Then .SelectedIndex = 0
        End With
    End Sub
    Private Sub fillComboclb(ByVal myCombo As CheckedListBox, ByVal myGuess As String, ByVal v As String())
        ' The default checks a column headed exactly "A" or "a".
        If myGuess = "" Then
            myGuess = "A"
        End If
        ' Each part is compared for exact equality (ignoring case) below, unlike the substring
        ' test in fillCombo1.
        Dim a() As String = myGuess.Split(";")
        Dim i As Integer
        Dim j As Integer

        ' bForceCheck is True only while this method sets the check marks.
        bForceCheck = True
        With myCombo
            .Items.Clear()
            For i = 0 To v.GetUpperBound(0)
                .Items.Add(v(i))
                'default if there is a font text match
                For j = 0 To a.GetUpperBound(0)
                    If v(i).ToLower = a(j).ToLower Then
                        .SetItemChecked(i, True)
                    End If
                Next
            Next

        End With
        bForceCheck = False
    End Sub


#Region "kml"
    ''' <summary>
    ''' Clears the secondary label, then repaints the strip and calls DoEvents, so the text shows
    ''' during long loops; queued UI events can also run in the middle of the caller's work.
    ''' </summary>
    Private Sub updateStatus(Optional ByVal mytext As String = "Ready")
        ToolStripStatusLabel1.Text = mytext
        ToolStripStatusLabel2.Text = ""
        StatusStrip1.Refresh()
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' This only repaints and does not pump messages.
    ''' </summary>
    Private Sub updateStatusTime(Optional ByVal mytext = "Ready")
        ToolStripStatusLabel2.Text = mytext.ToString
        StatusStrip1.Refresh()
    End Sub
    Public Sub btnGenerateKML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerateKML.Click
        ' generateKML leaves txtKML empty when the field mapping is rejected, which ends the
        ' handler here.
        generateKML()
        If txtKML.Text.Trim = "" Then Exit Sub
        'write the output
        Dim saveFileDialog As New SaveFileDialog
        saveFileDialog.Filter = "kml|*.kml"
        saveFileDialog.Title = "Save The KML to a file"
        ' The dialog result is not checked; Cancel leaves FileName empty, which the next test
        ' catches.
        saveFileDialog.ShowDialog()
        Dim fName As String = saveFileDialog.FileName
        If fName.Trim = "" Then Exit Sub
        saveIt(fName)

    End Sub
    Public Sub generateKML()
        Dim mybody() As String
        Dim myend As String
        Dim mystyle As String
        txtKML.Clear()

        ' The three mapped columns must be at three different positions; the description fields
        ' are not checked.
        If Not mapfieldscheck() Then
            MsgBox("Please map the fields", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' Refresh paints the wait message before the long build blocks the UI thread.
        txtKML.Text = "Please wait..."
        txtKML.Refresh()


        ' Only the closing tags are added here. The opening of the document and the styles that
        ' "#S<n>" and "#info" refer to have to come from txtStyles.
        mystyle = txtStyles.Text
        myend = "</Document>" & vbCrLf & "</kml>"

        mybody = getBody()
        ' Assigning Lines joins the array with line breaks; skipped rows become blank lines.
        txtKML.Lines = mybody
        ' The final order is styles, placemarks, legend, and then the closing Document and kml
        ' tags.
        txtKML.Text = mystyle & vbCrLf & txtKML.Text & vbCrLf & addLegend() & vbCrLf & myend
    End Sub
    Private Function mapfieldscheck() As Boolean
        'check we have mapped lat, long and group to different fields
        If Me.cmbGroup.SelectedIndex = cmbLat.SelectedIndex Then
            Return False
        End If
        If Me.cmbGroup.SelectedIndex = cmbLong.SelectedIndex Then
            Return False
        End If

        If Me.cmbLat.SelectedIndex = cmbLong.SelectedIndex Then
            Return False
        End If
        Return True
    End Function

    Public Function getBody() As String()
        'create placemarks from the grid rows
        Dim groups(0) As String
        Dim X As String()

        Dim I As Integer

        If Not chkNoGrouping.Checked Then
            createGroupsLV(groups)
            ' The count is only reported; rows are still written.
            If (groups.GetUpperBound(0) + 1) > numGroups Then
                MsgBox("Warning - there are " & groups.GetUpperBound(0) + 1 & " group levels , but we only have " & numGroups & " coloured markers!")
            End If
        End If


        ' There is one entry per remaining grid row, in grid order.
        ReDim X(DataGridView1.Rows.Count - 1)

        For I = 0 To X.GetUpperBound(0)

            X(I) = getPlaceMarkerLV(DataGridView1.Rows(I), groups)
            ' "X" marks a row with unusable coordinates or a failed build and is written as a
            ' blank line.
            If X(I) = "X" Then X(I) = ""
        Next
        getBody = X
    End Function
    Public Function getPlaceMarkerLV(ByVal dgRow As DataGridViewRow, ByVal GRP_LIST As String()) As String
        Dim mydesc As String
        Dim mydescMO As String
        Dim myGroup As String
        Dim myLat As Double
        Dim myLatS As String
        Dim myLong As Double
        Dim myLongS As String
        Dim i As Integer

        Dim myPlaceMarker As String
        Dim j As Integer

        Try
            myPlaceMarker = ""

            ' The combo's index is used as the cell index, which works because the combos were
            ' filled from the headers in column order.
            myLatS = dgRow.Cells(cmbLat.SelectedIndex).Value.ToString.ToLower.Trim()
            myLongS = dgRow.Cells(cmbLong.SelectedIndex).Value.ToString.ToLower.Trim()
            ' Or evaluates both tests; if either coordinate is not numeric, the row is marked "X".
            If Not IsNumeric(myLatS) Or Not IsNumeric(myLongS) Then
                getPlaceMarkerLV = "X"
                Exit Function
            End If

            myLat = CDbl(myLatS)
            myLong = CDbl(myLongS)

            myGroup = dgRow.Cells(cmbGroup.SelectedIndex).Value.ToString.ToLower.Trim()
            mydesc = getDescriptionMC(dgRow)
            mydescMO = dgRow.Cells(cmbDesciptionMO.SelectedIndex).Value.ToString.ToLower.Trim()
            ' Style numbers: for sorted groups {"1","2","3"}, "1" gets S1, "2" is moved from 2 to
            ' S3, and the last group gets S<numGroups>. With five groups a–e, a–d get S1–S4 and e
            ' gets S<numGroups>. A single group keeps S1.
            i = 1
            If GRP_LIST.GetUpperBound(0) > 0 Then
                For j = 0 To GRP_LIST.GetUpperBound(0)
                    If myGroup.ToLower.Trim = GRP_LIST(j).ToLower.Trim Then
                        i = j + 1
                        If j = GRP_LIST.GetUpperBound(0) Then
                            'like CIT so can also show extremes only if desired
                            i = numGroups
                        Else
                            If GRP_LIST.GetUpperBound(0) = 2 And i = 2 Then
                                i = 3
                            End If
                        End If
                    End If
                Next
            End If
            ' Extremes only: with exactly three groups, a row whose style number ended at 3 is
            ' left out as an empty string.
            If GRP_LIST.GetUpperBound(0) = 2 AndAlso i = 3 AndAlso chkExtremesOnly.Checked Then
                getPlaceMarkerLV = ""
                Exit Function
            End If

            ' Example: "a&b" becomes "&lt;div&gt;a&amp;b&lt;/div&gt;". Here the text is the CDATA
            ' block built by getDescriptionMC.
            mydesc = addtags(tidydesc(mydesc))
            ' The "&" escaping happens first; done the other way round, the "&lt;" added here
            ' would become "&amp;lt;".
            mydescMO = tidydesc(mydescMO).Replace("<", "&lt;")
            myPlaceMarker = vbCrLf & "<Placemark>" & vbCrLf & "<name>" & mydescMO & "</name>" & vbCrLf
            myPlaceMarker = myPlaceMarker & "<styleUrl>#S" & i & "</styleUrl>" & vbCrLf
            myPlaceMarker = myPlaceMarker & "<description>" & mydesc & "</description>" & vbCrLf
            ' Coordinates are written as longitude,latitude,altitude, the order KML expects, with a
            ' decimal point in any culture.
            myPlaceMarker = myPlaceMarker & "<Point><coordinates>" & myLong.ToString(Globalization.CultureInfo.InvariantCulture) & "," & myLat.ToString(Globalization.CultureInfo.InvariantCulture) & ",0</coordinates></Point>" & vbCrLf
            myPlaceMarker = myPlaceMarker & "</Placemark>" & vbCrLf

            getPlaceMarkerLV = myPlaceMarker

        Catch ex As Exception
            MsgBox("Problem with:" & vbCrLf & "?" & vbCrLf & "Ignoring" & vbCrLf & Err.Description)
            getPlaceMarkerLV = "X"
        End Try
    End Function

    Public Function getDescriptionMC(ByVal dgrow As DataGridViewRow)
        Dim s As String = "<![CDATA["
        For i = 0 To clbDescriptionMC.Items.Count - 1
            If clbDescriptionMC.GetItemCheckState(i) = CheckState.Checked Then
                ' The list index doubles as the cell index, since fillComboclb added the items in
                ' header order. The values are lowercased and their numbers reformatted.
                s = s & "<B>" & clbDescriptionMC.Items(i).ToString & "</B> = " & doNumberFormat(dgrow.Cells(i).Value.ToString.ToLower.Trim()) & "</BR>"
            End If
        Next
        s = s & "]]>"
        Return s
    End Function
    Public Function doNumberFormat(ByVal s As String) As String
        If Not IsNumeric(s) Then
            Return s
        End If
        Dim X As Double = CDbl(s)
        ' Whole numbers are written with no decimals and others with two, using the current
        ' culture's separators; "1234" becomes "1,234" and "3.14159" becomes "3.14" under an
        ' English culture.
        If X Mod 1 = 0 Then
            s = X.ToString("N0")
        Else
            s = X.ToString("N2")
        End If
        Return s


    End Function


    Public Function getPlaceMarker(ByVal s As String, ByVal GRP_LIST As String()) As String
        'create placemarks from a delimited line
        Dim mydesc As String
        Dim mydescMO As String
        Dim myGroup As String
        Dim myLat As Double
        Dim myLatS As String
        Dim myLong As Double
        Dim myLongS As String
        Dim i As Integer

        Dim myPlaceMarker As String
        Dim v() As String
        Dim j As Integer

        Try
            myPlaceMarker = ""
            ' A blank line yields an empty string rather than "X".
            If s.Trim = "" Then
                getPlaceMarker = myPlaceMarker
                Exit Function
            End If
            ' Fields are taken by the positions of the mapping combos, the same as the grid
            ' columns.
            v = s.Split(delimiter)


            myLatS = v(cmbLat.SelectedIndex).ToLower.Trim()
            myLongS = v(cmbLong.SelectedIndex).ToLower.Trim()
            ' Unlike getPlaceMarkerLV, this shows a message for each line with bad coordinates.
            If Not IsNumeric(myLatS) Or Not IsNumeric(myLongS) Then
                MsgBox("Invalid lat long data")
                getPlaceMarker = "X"
                Exit Function
            End If

            myLat = CDbl(v(cmbLat.SelectedIndex))
            myLong = CDbl(v(cmbLong.SelectedIndex))

            myGroup = v(cmbGroup.SelectedIndex).ToLower.Trim()
            ' No description fields are read here, so the description becomes an empty div.
            mydesc = ""
            mydescMO = v(cmbDesciptionMO.SelectedIndex)

            i = 1
            If GRP_LIST.GetUpperBound(0) > 0 Then
                For j = 0 To GRP_LIST.GetUpperBound(0)
                    If myGroup.ToLower.Trim = GRP_LIST(j).ToLower.Trim Then
                        i = j + 1
                        If j = GRP_LIST.GetUpperBound(0) Then
                            'like CIT so can also show extremes only if desired
                            i = numGroups
                        Else
                            If GRP_LIST.GetUpperBound(0) = 2 And i = 2 Then
                                i = 3
                            End If
                        End If
                    End If
                Next
            End If
            mydesc = addtags(tidydesc(mydesc))
            mydescMO = tidydesc(mydescMO).Replace("<", "&lt;")
            myPlaceMarker = vbCrLf & "<Placemark>" & vbCrLf & "<name>" & mydescMO & "</name>" & vbCrLf
            myPlaceMarker = myPlaceMarker & "<styleUrl>#S" & i & "</styleUrl>" & vbCrLf
            myPlaceMarker = myPlaceMarker & "<description>" & mydesc & "</description>" & vbCrLf
            myPlaceMarker = myPlaceMarker & "<Point><coordinates>" & myLong.ToString(Globalization.CultureInfo.InvariantCulture) & "," & myLat.ToString(Globalization.CultureInfo.InvariantCulture) & ",0</coordinates></Point>" & vbCrLf
            myPlaceMarker = myPlaceMarker & "</Placemark>" & vbCrLf

            getPlaceMarker = myPlaceMarker

        Catch ex As Exception
            MsgBox("Problem with:" & vbCrLf & s & vbCrLf & "Ignoring")
            getPlaceMarker = "X"
        End Try
    End Function
    Public Function tidydesc(ByVal s As String) As String
        ' Only "&" is escaped.
        s = s.Replace("&", "&amp;")
        Return s
    End Function
    Public Function addtags(ByVal s As String) As String
        s = "&lt;div&gt;" & s & "&lt;/div&gt;"
        Return s
    End Function
    Public Sub saveIt(ByVal fName As String)

        ' The check ignores case, so ".KML" is accepted too.
        If Not fName.ToLower.EndsWith(".kml") Then
            MsgBox("Invalid file extension - must be .kml for plotting in google earth")
            Exit Sub
        End If


        Dim ret As Boolean
        Dim err As String = ""
        ' On failure, err holds the exception message from SaveTextToFile.
        ret = SaveTextToFile(txtKML.Text, fName, err)
        If ret Then
            If MsgBox("File Saved OK" & vbCrLf & fName & vbCrLf & " View in Google Earth ???", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Starting a document path opens it with whatever program the system associates
                ' with .kml files.
                System.Diagnostics.Process.Start(fName)
            End If
        Else
            MsgBox("Error Saving File: " & err)
        End If

    End Sub
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As Boolean
        Dim bAns As Boolean = False

        Try
            ' This constructor replaces any existing file and writes UTF-8.
            Dim objReader As New System.IO.StreamWriter(FullPath)
            objReader.Write(strData)
            objReader.Close()
            bAns = True
        Catch ex As Exception
            ErrInfo = ex.Message
        End Try
        Return bAns
    End Function

    Private Sub btnGoogleEarth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoogleEarth.Click
        Dim fName As String

        Dim openFileDialog As New OpenFileDialog
        openFileDialog.Filter = "kml|*.kml"
        openFileDialog.Title = "KML file to view"
        ' Cancel leaves FileName empty, so nothing is started.
        openFileDialog.ShowDialog()
        fName = openFileDialog.FileName
        If fName.Trim = "" Then Exit Sub

        System.Diagnostics.Process.Start(fName)
    End Sub

    Public Function addLegend() As String
        ' Line breaks in the legend text become </BR> inside CDATA; the point is fixed at
        ' longitude 135.5, latitude -22.8.
        Return "<Placemark><name>Info</name><description><![CDATA[" & txtLegend.Text.Replace(vbCrLf, "</BR>") & "]]></description><styleUrl>#info</styleUrl><Point><coordinates>135.5,-22.8,0</coordinates></Point></Placemark>"
    End Function
    Private Sub createGroupsLV(ByRef group_list As String())
        Dim mystring As String
        Dim colField As Integer
        colField = cmbGroup.SelectedIndex
        Dim bFound As Boolean
        bFound = False

        ' The ByRef array is replaced with one slot, which the first row fills; later rows are
        ' added only when new.
        ReDim group_list(0)
        Dim i As Integer
        Dim j As Integer
        For i = 0 To DataGridView1.Rows.Count - 1
            ' Values are lowercased and trimmed, so "High " and "high" form one group, matching
            ' the comparison in getPlaceMarkerLV.
            mystring = DataGridView1.Item(colField, i).Value.ToString.ToLower.Trim()
            If i = 0 Then
                group_list(0) = mystring
            Else
                bFound = False
                For j = 0 To group_list.GetUpperBound(0)
                    If mystring = group_list(j) Then
                        bFound = True
                        Exit For
                    End If
                Next

                If Not bFound Then
                    ' Growing by one with ReDim Preserve copies the array each time a new group is
                    ' found.
                    ReDim Preserve group_list(group_list.GetUpperBound(0) + 1)
                    group_list(group_list.GetUpperBound(0)) = mystring
                End If
            End If
        Next
        'order by
        Array.Sort(group_list)
    End Sub
#End Region


End Class
