Imports System.Reflection
Imports WindowsApplication1

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives Form1 as a user does: the modal boxes that a click raises are answered in order by a
' timer, with a button's text for a message box, or a path (or "Cancel") for a file or folder dialog.
Friend Module Ui
    ' The text of each message box shown, and "UNANSWERED" for a box that had no answer that fits.
    Friend Said As New List(Of String)
    Private answers As New Queue(Of String)
    Private WithEvents answerer As New Timer With {.Interval = 50}

    ' Form1 as My.Application creates it (OnCreateMainForm), shown with its welcome box answered.
    Friend Function Open() As Form1
        For Each earlier In Application.OpenForms.Cast(Of Form).ToList()
            earlier.Dispose()
        Next
        Dim app As New Global.WindowsApplication1.My.MyApplication()
        Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
        GetType(Global.WindowsApplication1.My.MyApplication).GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim f = DirectCast(GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", flags).GetValue(app), Form1)
        Run(AddressOf f.Show, "OK")
        Return f
    End Function

    ' Clicks a button on its own tab, which a user brings to the front first.
    Friend Sub Click(ByVal b As Control, ByVal ParamArray replies As String())
        Dim page = b.Parent
        While Not TypeOf page Is TabPage
            page = page.Parent
        End While
        DirectCast(page.Parent, TabControl).SelectedTab = DirectCast(page, TabPage)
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
        Dim buttons = box.Controls.OfType(Of Button)()
        Dim reply = If(answers.Count = 0, "", answers.Dequeue())
        If text Is Nothing AndAlso reply <> "Cancel" AndAlso reply <> "" Then
            ' A file or folder dialog: the path goes where a user types or picks it, then OK.
            Dim folderDialog = TryCast(box.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box), FolderBrowserDialog)
            If folderDialog IsNot Nothing Then
                folderDialog.SelectedPath = reply
            Else
                box.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = reply
            End If
            reply = buttons.First(Function(b) {"OK", "Open", "Save"}.Contains(b.Text)).Text
        End If
        Dim button = buttons.FirstOrDefault(Function(b) b.Text = reply)
        If button Is Nothing Then
            Said.Add("UNANSWERED")
            box.Close()
        Else
            button.PerformClick()
        End If
    End Sub

    ' A new empty folder for one test's files.
    Friend Function NewFolder() As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "wa1tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(path)
        Return path
    End Function

    Friend Function WriteFile(ByVal folder As String, ByVal name As String, ByVal ParamArray lines As String()) As String
        Dim path = IO.Path.Combine(folder, name)
        IO.File.WriteAllLines(path, lines)
        Return path
    End Function
End Module
