' Stand-in for the Windows OLE DB Excel provider (Jet 4.0 and ACE 12.0), which Mono lacks.
' Compiled into the program only off Windows; it has just the members that Form1 calls and reads
' the workbook named by "Data Source=" with the ExcelDataReader package.
Namespace Global.System.Data.OleDb

    Public Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As Guid = Guid.NewGuid()
    End Class

    Public Class OleDbConnection
        Public Property ConnectionString As String = ""
        Private sheets As List(Of String)

        Public Sub Open()
            sheets = New List(Of String)
            Using reader = OleDbDataAdapter.OpenWorkbook(ConnectionString)
                Do
                    sheets.Add(reader.Name)
                Loop While reader.NextResult()
            End Using
        End Sub

        Public Sub Close()
            sheets = Nothing
        End Sub

        ' One row a worksheet, named as the provider names it: "<sheet>$".
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim table As New DataTable()
            table.Columns.Add("TABLE_NAME")
            table.Columns.Add("TABLE_TYPE")
            For Each sheet In sheets
                table.Rows.Add(sheet & "$", "TABLE")
            Next
            Return table
        End Function
    End Class

    Public Class OleDbDataAdapter
        Inherits Common.DataAdapter
        Private ReadOnly selectText As String
        Private ReadOnly connectionString As String

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            selectText = selectCommandText
            connectionString = selectConnectionString
        End Sub

        Friend Shared Function OpenWorkbook(ByVal connectionString As String) As ExcelDataReader.IExcelDataReader
            Dim source = connectionString.Split(";"c).First(Function(part) part.StartsWith("Data Source=")).Substring("Data Source=".Length)
            Dim stream = IO.File.OpenRead(source)
            Try
                Return ExcelDataReader.ExcelReaderFactory.CreateReader(stream)
            Catch
                stream.Dispose()
                Throw
            End Try
        End Function

        ' Runs "SELECT * FROM [<sheet>$];" with HDR=YES: the first row names the columns (F1, F2...
        ' where it is blank), the other rows are the data, and empty cells are DBNull.
        Public Overrides Function Fill(ByVal dataSet As DataSet) As Integer
            Dim start = selectText.IndexOf("[") + 1
            Dim sheet = selectText.Substring(start, selectText.IndexOf("$]") - start)
            Dim table As New DataTable(sheet)
            Using reader = OpenWorkbook(connectionString)
                While reader.Name <> sheet
                    If Not reader.NextResult() Then Throw New ArgumentException("'" & sheet & "$' is not a table in this workbook.")
                End While
                If reader.Read() Then
                    For i = 0 To reader.FieldCount - 1
                        Dim name = Convert.ToString(reader.GetValue(i)).Trim()
                        If name = "" OrElse table.Columns.Contains(name) Then name = "F" & (i + 1)
                        table.Columns.Add(name, GetType(Object))
                    Next
                End If
                While reader.Read()
                    Dim row = table.NewRow()
                    For i = 0 To table.Columns.Count - 1
                        row(i) = If(reader.GetValue(i), DBNull.Value)
                    Next
                    table.Rows.Add(row)
                End While
            End Using
            dataSet.Tables.Add(table)
            Return table.Rows.Count
        End Function
    End Class
End Namespace
