Imports System.IO

''' <summary>
''' Fensario's folder as the program finds it beside itself (Application.StartupPath, the test
''' host's folder here): Data.mdb made from Data.sql with the given rows, FMGSYS.INI with the given
''' lines. Disposing closes the window and removes what the test made.
''' </summary>
Friend Class FensarioApp
    Implements IDisposable

    Friend ReadOnly lsFolder As String = Application.StartupPath
    Friend loMain As Fensario.FoFmgsys

    Friend Sub New(ByVal hsRows As String, Optional ByVal hsIni As String = "")
        subRemove()
        subReset()
        If hsRows IsNot Nothing Then funcSql(File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(FensarioApp).Assembly.Location), "Data.sql")) & hsRows)
        If hsIni <> "" Then File.WriteAllText(Path.Combine(lsFolder, "FMGSYS.INI"), hsIni)
    End Sub

    ''' <summary>Runs SQL on Data.mdb with the sqlite3 tool, beside the program under test.</summary>
    Friend Function funcSql(ByVal hsSql As String) As String
        Dim loInfo As New ProcessStartInfo("sqlite3", """" & Path.Combine(lsFolder, "Data.mdb") & """") With {
            .RedirectStandardInput = True, .RedirectStandardOutput = True, .UseShellExecute = False}
        Using loProcess As Process = Process.Start(loInfo)
            loProcess.StandardInput.Write(hsSql)
            loProcess.StandardInput.Close()
            Dim lsOut As String = loProcess.StandardOutput.ReadToEnd()
            loProcess.WaitForExit()
            Return lsOut.Trim()
        End Using
    End Function

    ''' <summary>Starts the main window as the program does; the licence InputBox gets an empty key (trial).</summary>
    Friend Function funcOpen(Optional ByVal hsKey As String = "") As Fensario.FoFmgsys
        subAnswer(DialogResult.OK, hsKey)
        loMain = New Fensario.FoFmgsys
        loMain.Show()
        loMain.Activate()
        subPump(1500)
        Return loMain
    End Function

    Private Sub subRemove()
        File.Delete(Path.Combine(lsFolder, "Data.mdb"))
        File.Delete(Path.Combine(lsFolder, "FMGSYS.INI"))
        If Directory.Exists(Path.Combine(lsFolder, "Data")) Then Directory.Delete(Path.Combine(lsFolder, "Data"), True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If loMain IsNot Nothing AndAlso Not loMain.IsDisposed Then loMain.Close()
        subPump(200)
        subRemove()
        ' FoFmgsys_FormClosed drops the shared state, which a new start of the process would make.
        AppSetup.MoGamen.goFormData = New Collection
        AppSetup.MoGamen.goFormSubData = New Collection
    End Sub

End Class
