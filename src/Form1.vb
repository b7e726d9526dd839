' Holds form-level state, including delimiters, an OLE DB connection with its connection string,
' guess strings and a group count, plus a constructor that builds the form's designer controls.
Imports System.Data.OleDb
Partial Public Class Form1
    Private gfname As String

    Private DELIM As String = ","
    Private TEXTDELIM As Boolean

    Private bExcelLoading As Boolean = False
    Private excelConnectionString As String = ""

    Private cnConExcel As New OleDb.OleDbConnection
    Private myGuessDescription As String = ""
    Private myGuessDescriptionMO As String = ""

    Private myGuessGroup As String = ""

    Private bForceCheck As Boolean

    Private numGroups As Integer = 12

    ''' <summary>
    ''' Separate from DELIM: this one defaults to a tab, while DELIM defaults to a comma.
    ''' </summary>
    Private delimiter As String = vbTab

    ''' <summary>
    ''' InitializeComponent creates the designer controls, so any code that touches them must come
    ''' after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
