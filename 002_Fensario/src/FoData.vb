Imports System.IO
Public Class FoData

    Private Sub FoData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The caller hands its own title over as 画面名.
        Me.Text = funcStr(funcFormGet(Me.Name, "画面名")) & "　データ保存／復元"
    End Sub

    '保存ボタン
    Private Sub BTN_Save_Click(sender As Object, e As EventArgs) Handles BTN_Save.Click
        subSave(funcFolderGet("保存先を選択して下さい。", ""))
    End Sub

    '復元ボタン
    Private Sub BTN_Restore_Click(sender As Object, e As EventArgs) Handles BTN_Restore.Click
        subRestore(funcFolderGet("復元元を選択して下さい。", ""))
    End Sub

    '終了ボタン
    Private Sub BTN_End_Click(sender As Object, e As EventArgs) Handles BTN_End.Click
        subUnLoadForm(Me)
    End Sub

    ''' <summary>
    ''' Copies Data.mdb and the Data folder beside the program into hsFolder. A blank folder, such as
    ''' a cancelled dialog, ends with no message.
    ''' </summary>
    Private Sub subSave(ByVal hsFolder As String)
        Dim lsAppFolder As String = Application.StartupPath

        If Trim(hsFolder) = "" Then
            Exit Sub
        End If
        If funcMsgBox(csInf保存します, MsgBoxStyle.YesNo + MsgBoxStyle.Question, Nothing) = vbYes Then
            ' funcCopyDirectory returns True on failure.
            If funcCopyFile(lsAppFolder, hsFolder, "Data.mdb") And Not funcCopyDirectory(lsAppFolder & "\Data", hsFolder & "\Data", True) Then
                funcMsgBox(csMsg保存, clBox情報, Nothing)
            Else
                funcMsgBox(csErr保存, clBox警告, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies Data.mdb and the Data folder saved in hsFolder back beside the program and reopens the
    ''' database. When it can't be reopened, goConnect is left Nothing and the main window closes.
    ''' </summary>
    Private Sub subRestore(ByVal hsFolder As String)
        Dim lsAppFolder As String = Application.StartupPath
        Dim lbCopy As Boolean

        If Trim(hsFolder) = "" Then
            Exit Sub
        End If
        If File.Exists(hsFolder & "\Data.mdb") = False Then
            funcMsgBox(hsFolder & "\Data.mdb が" & csErr存在, clBox警告, Nothing)
            Exit Sub
        End If
        If funcMsgBox(csInf復元します, MsgBoxStyle.YesNo + MsgBoxStyle.Question, Nothing) = vbYes Then
            goConnect.Close()
            lbCopy = funcCopyFile(hsFolder, lsAppFolder, "Data.mdb") And Not funcCopyDirectory(hsFolder & "\Data", lsAppFolder & "\Data", True)

            If funcAdoConnect() = False Then
                goConnect = Nothing
                funcMsgBox(csErr復元, clBox警告, Nothing)
                subUnLoadForm(Me)
                Exit Sub
            End If
            subFormLet("復元", "処理", Me.Name)

            If lbCopy Then
                funcMsgBox(csMsg復元, clBox情報, Nothing)
            Else
                funcMsgBox(csErr復元, clBox警告, Nothing)
            End If
        End If
    End Sub

End Class
