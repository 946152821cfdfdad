''' <summary>The three search keys, 再表示 and the no-data message.</summary>
Public Class SearchTest

    ''' <summary>
    ''' Copies the list items into an array so Assert.Equal can compare whole lists.
    ''' </summary>
    Private Function funcList(ByVal hoMain As Fensario.FoFmgsys) As Object()
        Return hoMain.LST_List.Items.Cast(Of Object).ToArray
    End Function

    <Fact>
    Public Sub EachKeyNarrowsTheList()
        ' Row 1's notice date is replaced with today in the stored yyyyMMdd form, so the date
        ' check matches row 1 only.
        Dim lsToday As String = Format(Now, "yyyyMMdd")
        Using loApp As New FensarioApp(RecordTest.csRows.Replace("20261215", lsToday))
            Dim loMain = loApp.funcOpen()

            ' Name: case, width and kana are ignored.
            loMain.TXT_SKey1.Text = "ｽｽﾞｷ"
            ' Half-width katakana must match the hiragana name, and lower-case Latin must match
            ' the mixed-case lower name.
            funcCall(loMain, "TXT_SKey1_LostFocus", loMain.TXT_SKey1, EventArgs.Empty)
            Assert.Equal(New Object() {"すずき Hanako"}, funcList(loMain))
            loMain.TXT_SKey1.Text = "hanako"
            funcCall(loMain, "TXT_SKey1_LostFocus", loMain.TXT_SKey1, EventArgs.Empty)
            Assert.Equal(New Object() {"すずき Hanako"}, funcList(loMain))
            ' After a narrowing search, the first hit is loaded into the record fields.
            Assert.Equal("すずき", loMain.TXT_KKey2.Text)

            ' Number, phone or mail.
            loMain.TXT_SKey1.Text = ""
            ' "1111" appears only in row 1's phone number. "HANAKO@" matches row 2's mail address
            ' despite the different case.
            loMain.TXT_SKey2.Text = "1111"
            funcCall(loMain, "TXT_SKey2_LostFocus", loMain.TXT_SKey2, EventArgs.Empty)
            Assert.Equal(New Object() {"山田 太郎"}, funcList(loMain))
            loMain.TXT_SKey2.Text = "HANAKO@"
            funcCall(loMain, "TXT_SKey2_LostFocus", loMain.TXT_SKey2, EventArgs.Empty)
            Assert.Equal(New Object() {"すずき Hanako"}, funcList(loMain))

            ' Today's notice date.
            loMain.TXT_SKey2.Text = ""
            ' Row 2's notice date is 0, which never equals today, so only row 1 remains.
            loMain.CHK_SCheck.Checked = True
            funcCall(loMain, "CHK_SCheck_LostFocus", loMain.CHK_SCheck, EventArgs.Empty)
            Assert.Equal(New Object() {"山田 太郎"}, funcList(loMain))
            ' No message beyond the first is allowed, so successful searches stay silent.
            Assert.Empty(lsShown.Skip(1))
        End Using
    End Sub

    <Fact>
    Public Sub NoMatchSaysSoAndReSearchReloads()
        Using loApp As New FensarioApp(RecordTest.csRows)
            Dim loMain = loApp.funcOpen()
            subAnswer(DialogResult.OK)
            loMain.TXT_SKey2.Text = "zzz"
            ' A key matching nothing empties the list and shows the no-data message.
            funcCall(loMain, "TXT_SKey2_LostFocus", loMain.TXT_SKey2, EventArgs.Empty)
            Assert.Empty(funcList(loMain))
            Assert.Contains("該当するデータがありません。", lsShown.Last)

            loMain.TXT_SKey2.Text = ""
            ' The row is inserted straight into the database with the search keys blank. The
            ' button must reload from the table, which now holds 3 rows.
            loApp.funcSql("INSERT INTO TBL_管理情報 (ＩＤ,名称上段) VALUES (3,'後藤');")
            funcCall(loMain, "BTN_ReSearch_Click", loMain, EventArgs.Empty)
            Assert.Equal(3, funcList(loMain).Length)
        End Using
    End Sub

End Class
