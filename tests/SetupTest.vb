Imports System.IO

Public Class SetupTest

    <Fact>
    Public Sub SetupCopiesTheFolderAndWritesTheTitle()
        ' BTN_Setup_Click's steps up to the desktop shortcut, which needs COM (WScript.Shell) that
        ' Mono can't run: the folder copy and the title in FMGSYS.INI.
        Dim lsRoot As String = Path.Combine(Path.GetTempPath(), "SetupTest")
        ' Leftovers from an earlier run are removed so the copy starts from an empty root.
        If Directory.Exists(lsRoot) Then Directory.Delete(lsRoot, True)
        Directory.CreateDirectory(lsRoot & "/Fensario/Data")
        File.WriteAllText(lsRoot & "/Fensario/Fensario.exe", "exe")
        Dim lsDest As String = lsRoot & "\Apps\資産台帳"

        ' True is expected once the file and the empty Data subfolder both exist under the
        ' destination.
        Assert.True(AppSetup.MoFile.funcCopyFolder(lsRoot & "\Fensario", lsDest))
        ' The title is written into the copy's INI and read back further down.
        AppSetup.MoType.funcIniPut("FORM", "TITLE", "資産台帳", lsDest & "\FMGSYS.INI")

        Assert.True(File.Exists(lsRoot & "/Apps/資産台帳/Fensario.exe"))
        Assert.True(Directory.Exists(lsRoot & "/Apps/資産台帳/Data"))
        Assert.Equal("資産台帳", AppSetup.MoType.funcIniGet("FORM", "TITLE", lsDest & "\FMGSYS.INI"))
        ' A missing source folder is a failed copy, with no message of its own.
        Assert.False(AppSetup.MoFile.funcCopyFolder(lsRoot & "\None", lsRoot & "\Other"))
    End Sub

    <Fact>
    Public Sub SetupAsksForATitleAndEndsSilentlyWhenTheFolderDialogIsCancelled()
        ' Clears the shown messages so the counts below start from zero.
        subReset()
        Using loForm As New AppSetup.FoAppSetup
            loForm.Show()
            subPump(300)
            ' Without a title nothing is copied: only the title is asked for.
            subAnswer(DialogResult.OK)
            funcCall(loForm, "BTN_Setup_Click", loForm, EventArgs.Empty)
            Assert.Equal(1, lsShown.Count)
            Assert.Contains("表示画面タイトルを入力して下さい。", lsShown(0))

            loForm.TXT_Title.Text = "資産台帳"
            ' Yes answers the confirmation and Cancel the folder prompt. A total of 3 means two
            ' more prompts appeared, and the form stays open with no further message.
            subAnswer(DialogResult.Yes)
            subAnswer(DialogResult.Cancel)
            funcCall(loForm, "BTN_Setup_Click", loForm, EventArgs.Empty)
            Assert.Equal(3, lsShown.Count)
            Assert.True(loForm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub EndClosesOnlyAfterYes()
        subReset()
        Dim loForm As New AppSetup.FoAppSetup
        loForm.Show()
        subPump(300)
        ' No leaves the form visible; Yes disposes it, which is why no Using block wraps this
        ' form.
        subAnswer(DialogResult.No)
        funcCall(loForm, "BTN_End_Click", loForm, EventArgs.Empty)
        Assert.True(loForm.Visible)
        subAnswer(DialogResult.Yes)
        funcCall(loForm, "BTN_End_Click", loForm, EventArgs.Empty)
        Assert.True(loForm.IsDisposed)
    End Sub

    <Fact>
    Public Sub EnterMovesToTheNextFieldAndFocusIsColoured()
        subReset()
        Using loForm As New AppSetup.FoAppSetup
            loForm.Show()
            ' The form is activated and pumped first so that Focus can land and the yellow colour
            ' can be checked.
            loForm.Activate()
            subPump(500)
            loForm.TXT_Title.Focus()
            subPump(300)
            Assert.Equal(Color.Yellow, loForm.TXT_Title.BackColor)

            Dim loKey As New KeyPressEventArgs(ChrW(13))
            funcCall(loForm, "TXT_Title_KeyPress", loForm.TXT_Title, loKey)
            subPump(300)
            ' Enter is marked handled, focus leaves the title box, and its colour reverts to the
            ' window colour.
            Assert.True(loKey.Handled)
            Assert.NotSame(loForm.TXT_Title, loForm.ActiveControl)
            Assert.Equal(SystemColors.Window, loForm.TXT_Title.BackColor)
        End Using
    End Sub

End Class
