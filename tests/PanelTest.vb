Imports System.IO

''' <summary>The picture, the address button and the folder panel.</summary>
Public Class PanelTest

    <Fact>
    Public Sub ADroppedPictureIsCopiedShownAndSaved()
        Dim lsPicture As String = Path.Combine(Path.GetTempPath(), "写真.png")
        ' A 12 by 8 image, so the size check below shows the displayed picture is this very file.
        Using loBitmap As New Bitmap(12, 8)
            loBitmap.Save(lsPicture, Imaging.ImageFormat.Png)
        End Using
        Using loApp As New FensarioApp(RecordTest.csRows)
            Dim loMain = loApp.funcOpen()
            Dim loDrop As New DataObject(DataFormats.FileDrop, New String() {lsPicture})
            ' The drop carries the path as a FileDrop list, the format a file dragged from a file
            ' manager brings.
            funcCall(loMain, "PIC_Picture_DragDrop", loMain.PIC_Picture, New DragEventArgs(loDrop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))

            ' The picture is copied into the shown record's folder under Data, and the record
            ' keeps only the file name.
            Assert.True(File.Exists(loApp.lsFolder & "/Data/すずき　ＨＡＮＡＫＯ_2/写真.png"))
            Assert.Equal(New Size(12, 8), loMain.PIC_Picture.Image.Size)
            Assert.Equal("写真.png", loApp.funcSql("SELECT 画像 FROM TBL_管理情報 WHERE ＩＤ=2;"))
        End Using
    End Sub

    <Fact>
    Public Sub TheAddressGoesToShellExecuteUnlessItIsEmpty()
        Using loApp As New FensarioApp(RecordTest.csRows)
            Dim loMain = loApp.funcOpen()
            loMain.TXT_KData4.Text = "https://example.org/資料"
            ' funcOpened puts a recording xdg-open first on PATH, so its result is the text the
            ' button handed over; a blank address hands over nothing and gives an empty string.
            Assert.Equal("https://example.org/資料", funcOpened(Sub() funcCall(loMain, "BTN_Url_Click", loMain, EventArgs.Empty)))
            loMain.TXT_KData4.Text = " "
            Assert.Equal("", funcOpened(Sub() funcCall(loMain, "BTN_Url_Click", loMain, EventArgs.Empty)))
        End Using
    End Sub

    <Fact>
    Public Sub TheFolderPanelOpensFoldersMakesOneAndCyclesTheView()
        Using loApp As New FensarioApp(RecordTest.csRows)
            Dim loMain = loApp.funcOpen()
            Assert.Equal(loApp.lsFolder & "/Data", funcOpened(Sub() funcCall(loMain, "BTN_MyData_Click", loMain, EventArgs.Empty)))
            Assert.Equal("::{20D04FE0-3AEA-1069-A2D8-08002B30309D}", funcOpened(Sub() funcCall(loMain, "BTN_MyComputer_Click", loMain, EventArgs.Empty)))

            ' Each click moves llDispBrowser on to its next value; the two checks pin that order.
            funcCall(loMain, "BTN_Chenge_Click", loMain, EventArgs.Empty)
            Assert.Equal(&H702B, funcField(loMain, "llDispBrowser"))
            funcCall(loMain, "BTN_Chenge_Click", loMain, EventArgs.Empty)
            Assert.Equal(&H702C, funcField(loMain, "llDispBrowser"))

            ' LAB_Dir holds the folder the browser shows.
            loMain.LAB_Dir.Text = loApp.lsFolder & "\Data\すずき　ＨＡＮＡＫＯ_2"
            ' The typed name 見積/2026 becomes the folder 見積_2026: the slash is replaced, so no
            ' nested folder results.
            subAnswer(DialogResult.OK, "見積/2026")
            funcCall(loMain, "BTN_NewFolder_Click", loMain, EventArgs.Empty)
            Assert.True(Directory.Exists(loApp.lsFolder & "/Data/すずき　ＨＡＮＡＫＯ_2/見積_2026"))
        End Using
    End Sub

End Class
