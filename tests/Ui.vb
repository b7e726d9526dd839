Imports System.Reflection
Imports WindowsApplication1

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives Form1 as a user does: the modal boxes that a click raises are answered in order by a
' timer, with a button's text for a message box or a path for a file or folder dialog.
Friend Module Ui
    ' The text of each message box shown, and "UNANSWERED" for a box that had no answer left.
    Friend Said As New List(Of String)
    Private answers As New Queue(Of String)
    Private WithEvents answerer As New Timer With {.Interval = 50}

    ' Form1 as My.Application creates it (OnCreateMainForm), shown with its welcome box answered.
    Friend Function Open() As Form1
        Dim app As New Global.WindowsApplication1.My.MyApplication()
        Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
        GetType(Global.WindowsApplication1.My.MyApplication).GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim f = DirectCast(GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", flags).GetValue(app), Form1)
        Run(AddressOf f.Show, "OK")
        Return f
    End Function

    Friend Sub Click(ByVal b As Control, ByVal ParamArray replies As String())
        Run(Sub() DirectCast(b, Button).PerformClick(), replies)
    End Sub

    Friend Sub Run(ByVal action As Action, ByVal ParamArray replies As String())
        Said.Clear()
        answers = New Queue(Of String)(replies)
        answerer.Start()
        Try
            action()
        Finally
            answerer.Stop()
        End Try
        Assert.DoesNotContain("UNANSWERED", Said)
        Assert.Empty(answers)
    End Sub

    Private Sub Answer() Handles answerer.Tick
        Dim box = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) Not TypeOf o Is Form1 AndAlso o.Visible)
        If box Is Nothing Then Exit Sub
        Dim text = TryCast(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(box), String)
        If text IsNot Nothing Then Said.Add(text)
        If answers.Count = 0 Then
            Said.Add("UNANSWERED")
            box.DialogResult = DialogResult.Cancel
        ElseIf text IsNot Nothing Then
            box.Controls.OfType(Of Button).First(Function(b) b.Text = answers.Peek()).PerformClick()
            answers.Dequeue()
        Else
            ' A file or folder dialog: its owner takes the path, and OK closes it.
            Dim dialog = box.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)
            If TypeOf dialog Is FolderBrowserDialog Then
                DirectCast(dialog, FolderBrowserDialog).SelectedPath = answers.Dequeue()
            Else
                DirectCast(dialog, FileDialog).FileName = answers.Dequeue()
            End If
            box.DialogResult = DialogResult.OK
        End If
        box.Close()
    End Sub

    ' A new empty folder for one test's files.
    Friend Function NewFolder() As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "wa1tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(path)
        Return path
    End Function
End Module
