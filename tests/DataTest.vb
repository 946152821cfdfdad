Imports System.IO

''' <summary>FoData saves Data.mdb and the Data folder, and restores them.</summary>
Public Class DataTest

    <Fact>
    Public Sub SaveThenRestoreBringsTheRecordsBack()
        ' The save folder is emptied first so that files left by an earlier run cannot satisfy the
        ' existence checks below.
        Dim lsSave As String = Path.Combine(Path.GetTempPath(), "DataTest")
        If Directory.Exists(lsSave) Then Directory.Delete(lsSave, True)
        Directory.CreateDirectory(lsSave)
        Using loApp As New FensarioApp(RecordTest.csRows)
            loApp.funcOpen()
            Dim loData As New Fensario.FoData
            ' Answers are used in the order the dialogs open: Yes for the save question, then OK
            ' for the result message.
            subAnswer(DialogResult.Yes)
            subAnswer(DialogResult.OK)
            funcCall(loData, "subSave", lsSave)
            Assert.Contains("保存しました。", lsShown.Last)
            Assert.True(File.Exists(lsSave & "/Data.mdb"))
            ' The Data folder is copied with its subfolders, not only its top level.
            Assert.True(Directory.Exists(lsSave & "/Data/すずき　ＨＡＮＡＫＯ_2"))

            ' A third row is added after saving, so a count of 2 after restoring shows the saved
            ' file replaced the live one.
            loApp.funcSql("INSERT INTO TBL_管理情報 (ＩＤ,名称上段) VALUES (3,'後藤');")
            subAnswer(DialogResult.Yes)
            subAnswer(DialogResult.OK)
            funcCall(loData, "subRestore", lsSave)
            Assert.Contains("復元しました。", lsShown.Last)
            ' subRestore records 復元 under 処理 for FoData only after the database reopens.
            Assert.Equal("復元", AppSetup.MoGamen.funcFormGet("FoData", "処理"))
            Dim loAdo As New Fensario.ClAdoNet With {.propSQL = "SELECT COUNT(*) AS 件数 FROM TBL_管理情報"}
            Assert.True(loAdo.funcQuery())
            ' SQLite returns COUNT(*) as a 64-bit integer, hence 2L rather than 2.
            Assert.Equal(2L, loAdo("件数"))
        End Using
    End Sub

    <Fact>
    Public Sub RestoreNeedsASavedDatabaseAndACancelSaysNothing()
        Using loApp As New FensarioApp(RecordTest.csRows)
            loApp.funcOpen()
            Dim loData As New Fensario.FoData
            subAnswer(DialogResult.OK)
            ' The temp folder holds no Data.mdb, so the warning comes before any confirmation and
            ' one OK answer is enough.
            funcCall(loData, "subRestore", Path.GetTempPath())
            Assert.Contains("Data.mdb が存在しません。", lsShown.Last)
            funcCall(loData, "subSave", "")
            funcCall(loData, "subRestore", "")
            ' Blank folders end before any dialog, so the count stays at 2: the dialog answered in
            ' funcOpen and the missing-file warning.
            Assert.Equal(2, lsShown.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ATransactionIsCommittedOrRolledBack()
        Using loApp As New FensarioApp(RecordTest.csRows)
            loApp.funcOpen()
            Assert.True(Fensario.MoAdoNet.funcAdoBeginTrans())
            Assert.True(Fensario.MoAdoNet.funcAdoExecSQL("INSERT INTO TBL_管理情報 (ＩＤ,名称上段) VALUES (3,'後藤')"))
            Assert.True(Fensario.MoAdoNet.funcAdoRollbackTrans())
            Assert.True(Fensario.MoAdoNet.funcAdoBeginTrans())
            Assert.True(Fensario.MoAdoNet.funcAdoExecSQL("INSERT INTO TBL_管理情報 (ＩＤ,名称上段) VALUES (4,'加藤')"))
            Assert.True(Fensario.MoAdoNet.funcAdoCommitTrans())
            ' Only ID 4 remains above 2: the rolled-back insert of ID 3 is gone.
            Assert.Equal("4", loApp.funcSql("SELECT GROUP_CONCAT(ＩＤ) FROM TBL_管理情報 WHERE ＩＤ>2;"))
        End Using
    End Sub

End Class
