Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal dialogs (MsgBox, InputBox, FoYubin, ...) that the code under test opens, in
''' the order queued, and keeps what each dialog said.
''' </summary>
Friend Module Helpers

    Private loAnswers As New Queue(Of Action(Of Form))
    Private WithEvents loTimer As New Timer With {.Interval = 100}
    ''' <summary>The text fields of every dialog answered so far.</summary>
    Friend lsShown As New List(Of String)

    Friend Sub subAnswer(ByVal hiResult As DialogResult, Optional ByVal hsInput As String = Nothing)
        subAnswer(Sub(f)
                      If hsInput IsNot Nothing Then
                          For Each loCtl As Control In f.Controls
                              If TypeOf loCtl Is TextBox Then loCtl.Text = hsInput
                          Next
                      End If
                      f.DialogResult = hiResult
                  End Sub)
    End Sub

    Friend Sub subAnswer(ByVal hoAnswer As Action(Of Form))
        loAnswers.Enqueue(hoAnswer)
        loTimer.Start()
    End Sub

    Private loSeen As New Dictionary(Of Form, DateTime)

    Private Sub loTimer_Tick(sender As Object, e As EventArgs) Handles loTimer.Tick
        For Each loForm As Form In Application.OpenForms
            If loForm.Modal AndAlso loForm.Visible Then
                ' A dialog is answered once it is active (its Activated handlers have run).
                If Not loSeen.ContainsKey(loForm) Then loSeen(loForm) = DateTime.Now
                If Form.ActiveForm IsNot loForm AndAlso DateTime.Now < loSeen(loForm).AddSeconds(2) Then Exit For
                loSeen.Remove(loForm)
                Dim lsText As String = loForm.Text
                For Each loField As FieldInfo In loForm.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                    If loField.FieldType Is GetType(String) Then lsText &= "|" & CStr(loField.GetValue(loForm))
                Next
                lsShown.Add(lsText)
                If loAnswers.Count = 0 Then
                    ' Not expected: closed so that the test goes on and fails on what it checks.
                    loForm.DialogResult = DialogResult.Cancel
                Else
                    loAnswers.Dequeue()(loForm)
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>A fresh start for each test: no queued answers, nothing shown.</summary>
    Friend Sub subReset()
        loAnswers.Clear()
        lsShown.Clear()
        loTimer.Start()
    End Sub

    ''' <summary>Runs the window messages for a while, as the program's own loop would.</summary>
    Friend Sub subPump(Optional ByVal hiMilliseconds As Integer = 500)
        Dim ldEnd As DateTime = DateTime.Now.AddMilliseconds(hiMilliseconds)
        Do While DateTime.Now < ldEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Calls a private member, such as an event handler, as the form itself would.</summary>
    Friend Function funcCall(ByVal hoTarget As Object, ByVal hsName As String, ParamArray hoArgs() As Object) As Object
        Try
            Return hoTarget.GetType.InvokeMember(hsName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.InvokeMethod, Nothing, hoTarget, hoArgs)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>
    ''' Runs hoAction with a stand-in xdg-open first on PATH, which notes what ShellExecuteA hands
    ''' it, and gives back those notes.
    ''' </summary>
    Friend Function funcOpened(ByVal hoAction As Action) As String
        Dim lsDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "xdg-open-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(lsDir)
        IO.File.WriteAllText(lsDir & "/xdg-open", "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & lsDir & "/opened""" & vbLf)
        Process.Start("chmod", "+x " & lsDir & "/xdg-open").WaitForExit()
        Dim lsPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", lsDir & ":" & lsPath)
        Try
            hoAction()
            subPump(1000)
        Finally
            Environment.SetEnvironmentVariable("PATH", lsPath)
        End Try
        Return If(IO.File.Exists(lsDir & "/opened"), IO.File.ReadAllText(lsDir & "/opened").Trim(), "")
    End Function

    Friend Function funcField(ByVal hoTarget As Object, ByVal hsName As String) As Object
        Return hoTarget.GetType.GetField(hsName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(hoTarget)
    End Function

End Module
