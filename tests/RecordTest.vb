Imports System.IO

''' <summary>Showing, editing, adding and deleting records in FoFmgsys.</summary>
Public Class RecordTest

    ''' <summary>
    ''' Two rows shared with SearchTest: row 1 has every field filled, while row 2 has a blank
    ''' address and a notice date of 0, so the tests see both filled and empty values. The list is
    ''' expected to show row 2 before row 1, which is why index 1 selects row 1 further down.
    ''' </summary>
    Friend Const csRows As String =
        "INSERT INTO TBL_管理情報 (ＩＤ,管理番号,名称上段,名称下段,電話番号,メールアドレス,住所,お知らせ日) VALUES " &
        "(1,'A-100','山田','太郎','03-1111-2222','taro@example.jp','東京都',20261215)," &
        "(2,'B-200','すずき','Hanako','06-3333-4444','hanako@example.jp','',0);"

    <Fact>
    Public Sub ChoosingAnEntryShowsTheRecordAndItsPicture()
        ' The appended UPDATE gives row 1 a picture name. The file is looked for under Data in a
        ' folder named from both name parts joined by a full-width space, then "_" and the ID.
        Using loApp As New FensarioApp(csRows & "UPDATE TBL_管理情報 SET 画像='絵.png' WHERE ＩＤ=1;")
            Directory.CreateDirectory(loApp.lsFolder & "/Data/山田　太郎_1")
            ' A 6x4 bitmap is saved, and the size check at the end proves that this exact file was
            ' loaded.
            Using loBitmap As New Bitmap(6, 4)
                loBitmap.Save(loApp.lsFolder & "/Data/山田　太郎_1/絵.png", Imaging.ImageFormat.Png)
            End Using
            Dim loMain = loApp.funcOpen()
            Assert.Equal(New Object() {"すずき Hanako", "山田 太郎"}, loMain.LST_List.Items.Cast(Of Object).ToArray)
            ' Opening alone shows no picture; a picture appears only once an entry is selected.
            Assert.Null(loMain.PIC_Picture.Image)

            ' The list takes focus, and the message loop runs before and after the index change,
            ' so the selection handlers have finished before the fields are read.
            loMain.LST_List.Focus()
            subPump(200)
            loMain.LST_List.SelectedIndex = 1
            subPump(200)

            Assert.Equal("A-100", loMain.TXT_KKey1.Text)
            Assert.Equal("山田", loMain.TXT_KKey2.Text)
            Assert.Equal("東京都", loMain.TXT_EData3.Text)
            Assert.Equal("taro@example.jp", loMain.TXT_KData3.Text)
            ' The stored eight-digit number comes back with dots between year, month and day.
            Assert.Equal("2026.12.15", loMain.TXT_KData6.Text)
            Assert.Equal(New Size(6, 4), loMain.PIC_Picture.Image.Size)
        End Using
    End Sub

    <Fact>
    Public Sub EditingSavesTheRowRenamesTheFolderAndChecksTheDate()
        Using loApp As New FensarioApp(csRows)
            Dim loMain = loApp.funcOpen()
            ' The Latin part of the folder name is expected in full-width capitals, while the list
            ' entry keeps the text as stored.
            Assert.True(Directory.Exists(loApp.lsFolder & "/Data/すずき　ＨＡＮＡＫＯ_2"))

            loMain.TXT_KKey2.Text = "佐藤"
            ' The handler runs by name. It must save the new upper name, rename the ID 2 folder,
            ' and rewrite list entry 0 with a full-width space between the parts.
            funcCall(loMain, "TXT_KKey2_LostFocus", loMain.TXT_KKey2, EventArgs.Empty)
            Assert.Equal("佐藤", loApp.funcSql("SELECT 名称上段 FROM TBL_管理情報 WHERE ＩＤ=2;"))
            Assert.False(Directory.Exists(loApp.lsFolder & "/Data/すずき　ＨＡＮＡＫＯ_2"))
            Assert.True(Directory.Exists(loApp.lsFolder & "/Data/佐藤　ＨＡＮＡＫＯ_2"))
            Assert.Equal("佐藤　Hanako", loMain.LST_List.Items(0))

            ' OK answers the message box that the bad date is expected to raise.
            subAnswer(DialogResult.OK)
            loMain.TXT_KData6.Text = "20261399"
            funcCall(loMain, "TXT_KData6_LostFocus", loMain.TXT_KData6, EventArgs.Empty)
            Assert.Contains("日付の入力に誤りがあります", lsShown.Last)
            ' Month 13 is rejected, and the stored 0 is left as it was.
            Assert.Equal("0", loApp.funcSql("SELECT お知らせ日 FROM TBL_管理情報 WHERE ＩＤ=2;"))

            loMain.TXT_KData6.Text = "20261215"
            funcCall(loMain, "TXT_KData6_LostFocus", loMain.TXT_KData6, EventArgs.Empty)
            Assert.Equal("2026.12.15", loMain.TXT_KData6.Text)
            Assert.Equal("20261215", loApp.funcSql("SELECT お知らせ日 FROM TBL_管理情報 WHERE ＩＤ=2;"))
        End Using
    End Sub

    <Fact>
    Public Sub AddAppendsTheNextIdAndSelectsIt()
        ' A third row with ID 7 shows that the new ID is the highest ID plus one (7 + 1 = 8), not
        ' the row count plus one (which would give 4).
        Using loApp As New FensarioApp(csRows & "INSERT INTO TBL_管理情報 (ＩＤ,名称上段) VALUES (7,'後藤');")
            Dim loMain = loApp.funcOpen()
            subAnswer(DialogResult.Yes)
            funcCall(loMain, "BTN_Add_Click", loMain, EventArgs.Empty)

            Assert.Equal("新規追加", loApp.funcSql("SELECT 名称上段 FROM TBL_管理情報 WHERE ＩＤ=8;"))
            ' Index 3 is the fourth entry, the new row, and its fields are loaded.
            Assert.Equal(3, loMain.LST_List.SelectedIndex)
            Assert.Equal("新規追加", loMain.TXT_KKey2.Text)
            ' The lower name of the new row is empty, so the folder name has no separating space.
            Assert.True(Directory.Exists(loApp.lsFolder & "/Data/新規追加_8"))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRowAndFoldersOrAsksForASelection()
        Using loApp As New FensarioApp(csRows)
            Dim loMain = loApp.funcOpen()
            ' This folder has a different name but the same "_2" suffix. The check below expects
            ' every folder ending in "_2" to be gone, so deletion follows the ID and not the
            ' current name.
            Directory.CreateDirectory(loApp.lsFolder & "/Data/旧名_2")
            subAnswer(DialogResult.Yes)
            ' With the state left by opening, Delete removes ID 2, the first list entry. The
            ' remaining row is then shown in the fields.
            funcCall(loMain, "BTN_Del_Click", loMain, EventArgs.Empty)

            Assert.Equal("1", loApp.funcSql("SELECT COUNT(*) FROM TBL_管理情報;"))
            Assert.Empty(Directory.GetDirectories(loApp.lsFolder & "/Data", "*_2"))
            Assert.Equal(New Object() {"山田 太郎"}, loMain.LST_List.Items.Cast(Of Object).ToArray)
            Assert.Equal("山田", loMain.TXT_KKey2.Text)

            ' With nothing selected, Delete only asks for a selection and the row count stays at
            ' 1.
            loMain.LST_List.SelectedIndex = -1
            subAnswer(DialogResult.OK)
            funcCall(loMain, "BTN_Del_Click", loMain, EventArgs.Empty)
            Assert.Contains("データを選択してください。", lsShown.Last)
            Assert.Equal("1", loApp.funcSql("SELECT COUNT(*) FROM TBL_管理情報;"))
        End Using
    End Sub

    <Fact>
    Public Sub EnterMovesToTheNextFieldAndFocusIsColoured()
        Using loApp As New FensarioApp(csRows)
            Dim loMain = loApp.funcOpen()
            loMain.TXT_KKey1.Focus()
            subPump(200)
            Assert.Equal(Color.Yellow, loMain.TXT_KKey1.BackColor)

            ' ChrW(13) is Enter. It must move focus to the next key box and hand the yellow colour
            ' over with it.
            Dim loKey As New KeyPressEventArgs(ChrW(13))
            funcCall(loMain, "TXT_KKey1_KeyPress", loMain.TXT_KKey1, loKey)
            subPump(200)
            Assert.Same(loMain.TXT_KKey2, loMain.ActiveControl)
            Assert.Equal(SystemColors.Window, loMain.TXT_KKey1.BackColor)
            Assert.Equal(Color.Yellow, loMain.TXT_KKey2.BackColor)
        End Using
    End Sub

End Class
