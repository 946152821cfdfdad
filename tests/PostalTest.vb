Imports System.IO

''' <summary>The ken_all.csv import and the postal-code lookup with FoYubin.</summary>
Public Class PostalTest

    ''' <summary>
    ''' Four rows in the ken_all layout, three of them sharing code 1690075, with the text fields
    ''' quoted.
    ''' </summary>
    Private Const csKenAll As String =
        "13101,""100  "",""1000001"",""ﾄｳｷｮｳﾄ"",""ﾁﾖﾀﾞｸ"",""ﾁﾖﾀﾞ"",""東京都"",""千代田区"",""千代田"",0,0,0,0,0,0" & vbCrLf &
        "13104,""169  "",""1690075"",""ﾄｳｷｮｳﾄ"",""ｼﾝｼﾞｭｸｸ"",""ﾀｶﾀﾞﾉﾊﾞﾊﾞ"",""東京都"",""新宿区"",""高田馬場"",0,0,1,0,0,0" & vbCrLf &
        "13104,""169  "",""1690075"",""ﾄｳｷｮｳﾄ"",""ｼﾝｼﾞｭｸｸ"",""ｵｵｸﾎﾞ"",""東京都"",""新宿区"",""大久保"",0,0,1,0,0,0" & vbCrLf &
        "13104,""169  "",""1690075"",""ﾄｳｷｮｳﾄ"",""ｼﾝｼﾞｭｸｸ"",""ﾄﾔﾏ"",""東京都"",""新宿区"",""戸山"",0,0,1,0,0,0" & vbCrLf

    <Fact>
    Public Sub ImportFillsThePostalTableOrSaysItFailed()
        Dim lsDir As String = Path.Combine(Path.GetTempPath(), "PostalTest")
        Directory.CreateDirectory(lsDir)
        File.WriteAllText(lsDir & "/ken_all.csv", csKenAll, Text.Encoding.Default)
        File.WriteAllText(lsDir & "/bad.csv", "13101,100,1000001" & vbCrLf, Text.Encoding.Default)
        ' A row from before is seeded, so a count of 4 after the import shows the table was
        ' replaced, not added to.
        Using loApp As New FensarioApp(RecordTest.csRows & "INSERT INTO TBL_郵便番号 (郵便番号) VALUES ('9999999');")
            Dim loMain = loApp.funcOpen()
            subAnswer(DialogResult.OK)
            funcCall(loMain, "subYubinInport", lsDir & "\ken_all.csv")

            Assert.Contains("郵便番号データを取込しました。", lsShown.Last)
            ' Expected: 4 rows, the smallest town text 千代田, and a largest フラグ3 of 1, plus 8.
            Assert.Equal("4|千代田|9", loApp.funcSql("SELECT COUNT(*),MIN(地区),MAX(フラグ3)+8 FROM TBL_郵便番号;"))
            ' The import writes Yubin.csv beside the source in Shift_JIS, with F1, F2 and so on as
            ' its header line.
            Assert.StartsWith("F1,F2,", File.ReadAllLines(lsDir & "/Yubin.csv", Text.Encoding.GetEncoding("Shift_JIS"))(0))
            Assert.Contains("東京都", File.ReadAllText(lsDir & "/Yubin.csv", Text.Encoding.GetEncoding("Shift_JIS")))

            subAnswer(DialogResult.OK)
            subAnswer(DialogResult.OK)
            funcCall(loMain, "subYubinInport", lsDir & "\bad.csv")
            ' With two OK answers queued, the failure message is the second-to-last dialog shown,
            ' as another dialog follows it.
            Assert.Contains("取込に失敗しました。", lsShown(lsShown.Count - 2))
        End Using
    End Sub

    <Fact>
    Public Sub LookupFillsTheAddressOrLetsTheUserChoose()
        Using loApp As New FensarioApp(RecordTest.csRows &
            "INSERT INTO TBL_郵便番号 (郵便番号,都道府県,市町村区,地区) VALUES ('1000001','東京都','千代田区','千代田')," &
            "('1690075','東京都','新宿区','高田馬場'),('1690075','東京都','新宿区','大久保'),('1690075','東京都','新宿区','戸山');")
            Dim loMain = loApp.funcOpen()

            loMain.TXT_EData1.Text = "100"
            loMain.TXT_EData2.Text = "0001"
            ' The handler is called directly, as a focus change would call it; a single match
            ' fills the address and saves it to record 2.
            funcCall(loMain, "TXT_EData2_LostFocus", loMain.TXT_EData2, EventArgs.Empty)
            Assert.Equal("東京都千代田区千代田", loMain.TXT_EData3.Text)
            Assert.Equal("東京都千代田区千代田", loApp.funcSql("SELECT 住所 FROM TBL_管理情報 WHERE ＩＤ=2;"))
            ' A code with no match leaves the address as it is.
            loMain.TXT_EData2.Text = "0009"
            funcCall(loMain, "TXT_EData2_LostFocus", loMain.TXT_EData2, EventArgs.Empty)
            Assert.Equal("東京都千代田区千代田", loMain.TXT_EData3.Text)
            ' The unmatched code 0009 is still saved, while the address stays the one found
            ' before.
            Assert.Equal("0009|東京都千代田区千代田", loApp.funcSql("SELECT 郵便番号子,住所 FROM TBL_管理情報 WHERE ＩＤ=2;"))

            ' Three towns: 選択, a double-click and キャンセル in FoYubin.
            Dim lasList() As Object = Nothing
            ' The answer runs inside FoYubin: it keeps the list shown, picks index 2 and presses
            ' 選択.
            subAnswer(Sub(f)
                          Dim loYubin = DirectCast(f, Fensario.FoYubin)
                          lasList = loYubin.LST_List.Items.Cast(Of Object).ToArray
                          loYubin.LST_List.SelectedIndex = 2
                          loYubin.BTN_Ok.PerformClick()
                      End Sub)
            loMain.TXT_EData1.Text = "169"
            loMain.TXT_EData2.Text = "0075"
            funcCall(loMain, "TXT_EData2_LostFocus", loMain.TXT_EData2, EventArgs.Empty)
            ' 高田馬場 was inserted first but is listed last, so the list is not in insertion order
            ' and index 2 is 高田馬場.
            Assert.Equal(New Object() {"東京都新宿区大久保", "東京都新宿区戸山", "東京都新宿区高田馬場"}, lasList)
            Assert.Equal("東京都新宿区高田馬場", loMain.TXT_EData3.Text)

            subAnswer(Sub(f)
                          Dim loYubin = DirectCast(f, Fensario.FoYubin)
                          loYubin.LST_List.SelectedIndex = 1
                          funcCall(loYubin, "LST_List_DoubleClick", loYubin.LST_List, EventArgs.Empty)
                      End Sub)
            ' A double-click on the second code box opens the same chooser; double-clicking index
            ' 1 takes 戸山.
            funcCall(loMain, "TXT_EData2_DoubleClick", loMain.TXT_EData2, EventArgs.Empty)
            Assert.Equal("東京都新宿区戸山", loMain.TXT_EData3.Text)

            subAnswer(Sub(f) DirectCast(f, Fensario.FoYubin).BTN_Cancel.PerformClick())
            funcCall(loMain, "TXT_EData1_DoubleClick", loMain.TXT_EData1, EventArgs.Empty)
            ' キャンセル leaves both the shown address and the saved one unchanged.
            Assert.Equal("東京都新宿区戸山", loMain.TXT_EData3.Text)
            Assert.Equal("東京都新宿区戸山", loApp.funcSql("SELECT 住所 FROM TBL_管理情報 WHERE ＩＤ=2;"))
            ' The main window is usable again once the chooser closes.
            Assert.True(loMain.Enabled)
        End Using
    End Sub

End Class
