' Collects a display title, then copies the Fensario folder under the startup directory into a
' chosen folder named after that title. It writes the title into that folder's FMGSYS.INI and
' places a desktop shortcut to the copied Fensario.exe. The setup click runs this in a fixed
' order: check the title, confirm, choose the destination, copy, update the ini, then create the
' shortcut. A failed copy or shortcut shows a warning and leaves the form open; the form closes
' only after the shortcut succeeds. The shortcut helpers create a shell COM object from its CLSID
' and drive it entirely through late-bound reflection calls.
Imports System.IO
Public Class FoAppSetup

    '終了ボタン
    Private Sub BTN_End_Click(sender As Object, e As EventArgs) Handles BTN_End.Click

        Dim LC_MSG As String = "アプリケーションセットアップを終了します。よろしいですか？"

        ' Only a vbYes result closes the form; any other answer leaves it open.
        If MoMsgBox.funcMsgBox(LC_MSG, MsgBoxStyle.YesNo + MsgBoxStyle.Question, Nothing) = vbYes Then
            Me.Close()
        End If

    End Sub
    'セットアップボタン
    Private Sub BTN_Setup_Click(sender As Object, e As EventArgs) Handles BTN_Setup.Click

        Dim LC_MSG As String
        Dim LC_Folder As String

        ' The title names the folder and the shortcut, so it is asked for first.
        If Trim(TXT_Title.Text) = "" Then
            ' Because of Trim, a title made only of spaces counts as empty, so setup stops here
            ' before any confirmation or folder choice.
            MoMsgBox.funcMsgBox("表示画面タイトルを入力して下さい。", MoMsgBox.clBox注意, TXT_Title)
            Exit Sub
        End If

        LC_MSG = "アプリケーションセットアップを行います。よろしいですか？"

        If MoMsgBox.funcMsgBox(LC_MSG, MsgBoxStyle.YesNo + MsgBoxStyle.Question, Nothing) = vbYes Then
            'セットアップ先を選択
            LC_MSG = "セットアップ先を選択して下さい。"

            ' The dialog starts at My Computer; a cancelled dialog gives back the blank default, which
            ' ends the setup silently with no message.
            LC_Folder = MoFile.funcFolderGet(LC_MSG, "")
            ' A folder result made only of spaces is treated the same as no selection.
            If Trim(LC_Folder) <> "" Then

                ' With the folder "D:\Apps" and the title "Assets" this gives "D:\Apps\Assets":
                ' the files are copied there, FMGSYS.INI in that folder gets the title, and the
                ' shortcut points at D:\Apps\Assets\Fensario.exe.
                Dim WRK_Folder As String = Trim(LC_Folder) + "\" + Trim(TXT_Title.Text)

                'フォルダー内のファイルを任意のフォルダーにコピー
                If MoFile.funcCopyFolder(Application.StartupPath + "\Fensario", Trim(WRK_Folder)) = True Then

                    'iniファイル更新
                    MoType.funcIniPut("FORM", "TITLE", Trim(TXT_Title.Text), WRK_Folder + "\FMGSYS.INI")

                    'デスクトップにショートカットを作成
                    If funcLinkDiskTop(Trim(WRK_Folder), Trim(TXT_Title.Text), "\Fensario.exe") = True Then
                        '終了メッセージ
                        LC_MSG = "アプリケーションセットアップが完了しました。"

                        ' This point is reached only after the copy succeeded and funcLinkDiskTop
                        ' returned True.
                        MoMsgBox.funcMsgBox(LC_MSG, MoMsgBox.clBox情報, Nothing)

                        Me.Close()
                    Else
                        '失敗メッセージ
                        LC_MSG = "アプリケーションセットアップに失敗しました。"

                        ' The copied files and the ini entry written above stay in place; only the
                        ' shortcut step is reported as failed, and the form stays open.
                        MoMsgBox.funcMsgBox(LC_MSG, MoMsgBox.clBox警告, Nothing)
                    End If
                Else
                    '失敗メッセージ
                    LC_MSG = "アプリケーションセットアップに失敗しました。"

                    ' When the copy fails, neither the ini update nor the shortcut is attempted.
                    MoMsgBox.funcMsgBox(LC_MSG, MoMsgBox.clBox警告, Nothing)

                End If

            End If
        End If
    End Sub

    Private Sub TXT_Title_GotFocus(sender As Object, e As EventArgs) Handles TXT_Title.GotFocus
        '入力ボックス反転

        MoGamen.subGotFocus(False, False, "")

    End Sub

    Private Sub TXT_Title_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_Title.KeyPress

        ' subNextFldA runs only for keystrokes where funcStrFldA returns True.
        If MoGamen.funcStrFldA(TXT_Title, e) = True Then
            MoGamen.subNextFldA(Nothing)
        End If

    End Sub

    Private Sub TXT_Title_LostFocus(sender As Object, e As EventArgs) Handles TXT_Title.LostFocus
        MoGamen.funcLostFocus(TXT_Title, "")
    End Sub


    ''' <summary>
    ''' Builds Desktop\&lt;title&gt;.lnk whose target is hsFolder and hsExe joined with no
    ''' separator, so hsExe must begin with a backslash: "D:\Apps\Assets" and "\Fensario.exe" give
    ''' "D:\Apps\Assets\Fensario.exe". The working directory is the install folder, and the icon is
    ''' index 0 of that exe.
    ''' </summary>
    Private Function funcLinkDiskTop(ByVal hsFolder As String, ByVal hsTitle As String, ByVal hsExe As String) As Boolean
        '関数名：アプリ呼出IF
        '機能　：デスクトップからの呼出IF
        '返り値：True  - 終了
        '　　　　False - アプリ呼出失敗

        Dim lc_Link As String
        Dim lc_ExePath As String
        Dim lc_Folder As String

        '戻り値の初期化
        funcLinkDiskTop = False


        'デスクトップ上へのショートカット
        lc_Link = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), Trim(hsTitle) + ".lnk")

        '実行パス
        lc_ExePath = Trim(hsFolder) + Trim(hsExe)

        'パス
        lc_Folder = Trim(hsFolder)

        'ショートカットを作成する
        'VBで記述するので、COMオブジェクトから生成する

        'WScript.Shell オブジェクトをCOMオブジェクトから生成する
        Dim t As Type = Type.GetTypeFromCLSID(New Guid("72C24DD5-D70A-438B-8A42-98424B88AFB8"))
        Dim shell As Object = Activator.CreateInstance(t)
        ' Every shortcut member below is reached by name through InvokeMember, so a misspelled
        ' member name fails only at run time, not at compile time.
        Dim lnk As Object = t.InvokeMember("CreateShortcut", System.Reflection.BindingFlags.InvokeMethod, Nothing, shell, New Object() {lc_Link})

        'ショートカットのリンク先
        t.InvokeMember("TargetPath", System.Reflection.BindingFlags.SetProperty, Nothing, lnk, New Object() {lc_ExePath})

        '作業フォルダ
        t.InvokeMember("WorkingDirectory", System.Reflection.BindingFlags.SetProperty, Nothing, lnk, New Object() {lc_Folder})

        'アイコンのパス,何番目のアイコン
        t.InvokeMember("IconLocation", System.Reflection.BindingFlags.SetProperty, Nothing, lnk, New Object() {lc_ExePath & ",0"})

        '保存
        t.InvokeMember("Save", System.Reflection.BindingFlags.InvokeMethod, Nothing, lnk, Nothing)

        'COMオブジェクトの解放
        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(lnk)
        ' Both releases come after Save, because the shortcut settings are written only by that
        ' call.
        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(shell)

        ' The result was set to False at the start and becomes True only after Save and both
        ' releases have run.
        funcLinkDiskTop = True

    End Function

    ''' <summary>
    ''' Builds the same kind of shortcut as funcLinkDiskTop, but in the user's Personal (Documents)
    ''' folder and with a blank working directory rather than the install folder.
    ''' </summary>
    Private Function funcLinkDocument(ByVal hsFolder As String, ByVal hsTitle As String, ByVal hsExe As String) As Boolean
        '関数名：アプリ呼出IF
        '機能　：ドキュメントからの呼出IF
        '返り値：True  - 終了
        '　　　　False - アプリ呼出失敗

        Dim lc_Link As String
        Dim lc_ExePath As String
        Dim lc_Folder As String


        '戻り値の初期化
        funcLinkDocument = False


        'ドキュメントフォルダへのショートカット
        lc_Link = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), Trim(hsTitle) + ".lnk")

        '実行パス
        lc_ExePath = Trim(hsFolder) + Trim(hsExe)

        'パス
        lc_Folder = ""

        'ショートカットを作成する
        'VBで記述するので、COMオブジェクトから生成する

        'WScript.Shell オブジェクトをCOMオブジェクトから生成する
        Dim t As Type = Type.GetTypeFromCLSID(New Guid("72C24DD5-D70A-438B-8A42-98424B88AFB8"))
        Dim shell As Object = Activator.CreateInstance(t)
        ' CreateShortcut receives the full .lnk path, here inside the Personal folder rather than
        ' on the desktop.
        Dim lnk As Object = t.InvokeMember("CreateShortcut", System.Reflection.BindingFlags.InvokeMethod, Nothing, shell, New Object() {lc_Link})

        'ショートカットのリンク先
        t.InvokeMember("TargetPath", System.Reflection.BindingFlags.SetProperty, Nothing, lnk, New Object() {lc_ExePath})

        '作業フォルダ
        t.InvokeMember("WorkingDirectory", System.Reflection.BindingFlags.SetProperty, Nothing, lnk, New Object() {lc_Folder})

        'アイコンのパス,何番目のアイコン
        t.InvokeMember("IconLocation", System.Reflection.BindingFlags.SetProperty, Nothing, lnk, New Object() {lc_ExePath & ",0"})

        '保存
        t.InvokeMember("Save", System.Reflection.BindingFlags.InvokeMethod, Nothing, lnk, Nothing)

        'COMオブジェクトの解放
        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(lnk)
        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(shell)

        ' As in funcLinkDiskTop, True is set only after Save and both releases have completed.
        funcLinkDocument = True

    End Function

End Class
