''' <summary>
''' Checks how the main form starts up. The title must come from the FORM section of FMGSYS.INI, and
''' a first run must show one licence-key message and record today's date under LISENCE. A wrong
''' key, a trial date 31 days old, or a missing database must each show a message and leave the form
''' disposed. After a good start the form is visible and each list entry joins the two name parts
''' with a space.
''' </summary>
Public Class StartTest

    <Fact>
    Public Sub StartTakesTheTitleStartsTheTrialAndFillsTheList()
        Using loApp As New FensarioApp("INSERT INTO TBL_管理情報 (ＩＤ,名称上段,名称下段) VALUES (1,'山田','太郎');", "[FORM]" & vbCrLf & "TITLE=資産台帳" & vbCrLf)
            Dim loMain = loApp.funcOpen()
            Assert.Equal("資産台帳", loMain.Text)
            Assert.Contains("ライセンスキー", lsShown.Single)
            Assert.Equal(Format(Now, "yyyy/MM/dd"), AppSetup.MoType.funcIniGet("LISENCE", "DATE", loApp.lsFolder & "\FMGSYS.INI"))
            Assert.True(loMain.Visible)
            Assert.Equal(New Object() {"山田 太郎"}, loMain.LST_List.Items.Cast(Of Object).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub AWrongKeyOrAnExpiredTrialCloses()
        Using loApp As New FensarioApp("")
            Dim loMain = loApp.funcOpen("WRONG-KEY")
            Assert.Contains("ライセンスキーが間違っています。", lsShown(1))
            Assert.True(loMain.IsDisposed)
        End Using
        Using loApp As New FensarioApp("", "[LISENCE]" & vbCrLf & "DATE=" & Format(Now.AddDays(-31), "yyyy/MM/dd") & vbCrLf)
            Dim loMain = loApp.funcOpen()
            Assert.Contains("試用期間（３０日）を過ぎています。", lsShown(1))
            Assert.True(loMain.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub AMissingDatabaseIsSaidAndCloses()
        Using loApp As New FensarioApp(Nothing)
            Dim loMain = loApp.funcOpen()
            Assert.Contains(lsShown, Function(s) s.Contains("データベースが存在しません。"))
            Assert.True(loMain.IsDisposed)
        End Using
    End Sub

End Class
