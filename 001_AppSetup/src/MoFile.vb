' Wraps the WinForms open, save and folder dialogs so that a caller gets a path or a cancel value
' in one call, and adds folder and file copy and delete helpers built on System.IO and
' My.Computer.FileSystem. Each dialog helper creates, configures, shows, reads and disposes its
' own dialog, so no state is shared between calls. The copy and delete helpers catch exceptions
' and report through a Boolean. funcCopyDirectory returns True on failure, while every other
' helper here returns True on success, so each caller must check which convention applies.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO

Module MoFile
    '========================================================================================================
    '　機能：ファイルのオープンダイアログを表示する関数
    '　引数：ARG1 - I - ダイアログのタイトル
    '      ：ARG2 - I - ファイル種類フィルター
    '      ：ARG3 - I - デフォルトのファイル種類フィルター
    '      ：ARG4 - I - ダイアログの初期表示ディレクトリ
    '　戻値：入力ファイルのファイル名(フルパス)
    '　備考：
    '========================================================================================================
    Public Function funcFileGet(ByRef hsTitle As String, ByRef hsFilter As String, ByVal hiFilterSu As Int32, ByRef hsDir As String) As String

        ' The dialog is created fresh on every call and disposed before returning, so settings
        ' from one call never carry over to the next.
        Dim loFileDil As New OpenFileDialog()
        Dim lsResult As String
        '------------------------
        '   ファイルダイアログ設定
        '------------------------
        loFileDil.Title = hsTitle                   '-- タイトル設定
        ' hsDir is passed ByRef but only read, so the caller's variable is never changed by this
        ' function.
        loFileDil.InitialDirectory = hsDir          '-- 初期表示ディレクトリ設定
        ' Clearing FileName makes the dialog open with an empty name box instead of one left over
        ' from earlier use.
        loFileDil.FileName = ""                     '-- 初期設定ファイル表示
        loFileDil.Filter = hsFilter                 '-- ファイルフィルター（表示ファイル種類）設定
        ' FilterIndex is 1-based in WinForms, so hiFilterSu = 2 preselects the second
        ' description|pattern pair in hsFilter.
        loFileDil.FilterIndex = hiFilterSu          '-- デフォルト表示ファイル種類番号設定
        ' With RestoreDirectory False, the process current directory may be left at the folder the
        ' user browsed to after the dialog closes.
        loFileDil.RestoreDirectory = False          '-- ダイアログボックスを閉じる前に現在のディレクトリを復元するかどうかを指定
        loFileDil.Multiselect = False               '-- ファイルを複数を同時に選択出来るようにするかどうかを指定
        loFileDil.ShowHelp = False                  '-- ヘルプボタンを表示するかどうかを指定
        loFileDil.ShowReadOnly = False              '-- 読み取り専用チェックボックスを表示するかどうかを指定
        loFileDil.ReadOnlyChecked = False           '-- 読み取り専用チェックボックスをチェック状態にするかどうかを指定
        '------------------------
        '   ファイルダイアログ取得
        '------------------------
        If (loFileDil.ShowDialog() = DialogResult.OK) Then
            lsResult = loFileDil.FileName           '-- 選択ファイル名（フルパス）取得
        Else
            ' Cancel or close returns Nothing rather than an empty string, so callers must test
            ' with IsNothing or Is Nothing before using the path.
            lsResult = Nothing                      '-- Nothing設定
        End If
        '------------------------
        '   後処理
        '------------------------
        loFileDil.Dispose()                         '-- OpenFileDialog ファイル選択ダイアログ のリソースを解放
        ' Dispose has already released the dialog's resources; clearing the local reference has no
        ' further effect on the returned value.
        loFileDil = Nothing                         '-- オブジェクト解放

        Return lsResult                             '-- 戻り値設定

    End Function

    '========================================================================================================
    '　機能：ファイルの保存ダイアログを表示する関数
    '　引数：ARG1 - I - ダイアログのタイトル
    '      ：ARG2 - I - ファイル種類フィルター
    '      ：ARG3 - I - デフォルトのファイル種類フィルター
    '      ：ARG4 - I - ダイアログの初期表示ディレクトリ
    '      ：ARG5 - I - デフォルトのファイル名
    '　戻値：入力ファイルのファイル名(フルパス)
    '　備考：
    '========================================================================================================
    Public Function funcFilePut(ByRef hsTitle As String, ByRef hsFilter As String, ByVal hiFilterSu As Int32, ByRef hsDir As String, Optional ByRef hsFileName As String = "") As String

        ' Has the same lifecycle as funcFileGet; the differences are the optional default file
        ' name and the SaveFileDialog-specific options.
        Dim loFileDil As New Windows.Forms.SaveFileDialog()
        Dim lsResult As String
        '------------------------
        '   ファイルダイアログ設定
        '------------------------
        loFileDil.Title = hsTitle                   '-- タイトル設定
        loFileDil.InitialDirectory = hsDir          '-- 初期表示ディレクトリ設定
        ' hsFileName defaults to an empty string, so when it is omitted the name box opens blank.
        loFileDil.FileName = hsFileName             '-- 初期設定ファイル表示
        loFileDil.Filter = hsFilter                 '-- ファイルフィルター（表示ファイル種類）設定
        loFileDil.FilterIndex = hiFilterSu          '-- デフォルト表示ファイル種類番号設定
        loFileDil.RestoreDirectory = False          '-- ダイアログボックスを閉じる前に現在のディレクトリを復元するかどうかを指定
        loFileDil.ShowHelp = False                  '-- ヘルプボタンを表示するかどうかを指定
        ' CreatePrompt False means a file name that does not yet exist is accepted without a
        ' confirmation prompt.
        loFileDil.CreatePrompt = False              '-- 指定されたファイルが存在しない場合に、ファイルを作成するかどうかを確認するかを指定する
        '------------------------
        '   ファイルダイアログ取得
        '------------------------
        If (loFileDil.ShowDialog() = DialogResult.OK) Then
            lsResult = loFileDil.FileName           '-- 選択ファイル名（フルパス）取得
        Else
            ' As in funcFileGet, a cancelled save dialog yields Nothing, not an empty string.
            lsResult = Nothing                      '-- Nothing設定
        End If
        '------------------------
        '   後処理
        '------------------------
        loFileDil.Dispose()                         '-- SaveFileDialog ファイル選択ダイアログ のリソースを解放
        loFileDil = Nothing                         '-- オブジェクト解放

        Return lsResult                             '-- 戻り値設定

    End Function

    '========================================================================================================
    '　機能：フォルダー選択ダイアログを表示する関数
    '　引数：ARG1 - I - ダイアログのタイトル
    '      ：ARG2 - I - デフォルトフォルダー
    '　戻値：選択フォルダー（キャンセル時はデフォルトフォルダー）
    '　備考：
    '========================================================================================================
    Public Function funcFolderGet(ByRef hsTitle As String, ByRef hsFolder As String) As String

        ' Unlike the file dialogs, this helper never returns Nothing on cancel; it falls back to
        ' the folder the caller passed in.
        Dim loFDil As New FolderBrowserDialog()
        Dim lsResult As String

        loFDil.Description = hsTitle                                '-- ダイアログのタイトル設定
        ' RootFolder limits how far up the tree the user can browse; SelectedPath below then
        ' chooses the folder highlighted when the dialog opens.
        loFDil.RootFolder = System.Environment.SpecialFolder.MyComputer     '-- デフォルトのフォルダー 
        loFDil.SelectedPath = hsFolder                              '-- フォルダーダイアログボックスの最初に表示されるフォルダを設定

        If (loFDil.ShowDialog() = DialogResult.OK) Then
            lsResult = loFDil.SelectedPath                          '-- 選択パスを取得
        Else
            ' On cancel the caller's default comes back unchanged, so for example a caller passing
            ' "C:\Data" gets "C:\Data" again and cannot tell cancel apart from choosing that same
            ' folder.
            lsResult = hsFolder
        End If
        '------------------------
        '   後処理
        '------------------------
        loFDil.Dispose()                                            '-- リソースを解放
        loFDil = Nothing                                            '-- オブジェクト解放

        Return lsResult                                             '-- 戻り値設定

    End Function

    '========================================================================================================
    '　機能：フォルダーのコピーを行う
    '　引数：ARG1 - I - コピー元フォルダー名
    '      ：ARG2 - I - コピー先フォルダー名
    '      ：ARG3 - I - 上書きフラグ（True:フォルダー内のファイルすべてコピー）
    '　戻値：True  : 失敗
    '      ：False : 成功
    '　備考：サブフォルダーは全対象
    '========================================================================================================
    Public Function funcCopyDirectory(ByVal hsSourceFolder As String, ByVal hsDestFolder As String, ByVal hbOverWrite As Boolean) As Boolean

        ' Inverted convention: False means success and True means failure. The value starts False
        ' and is set True only by an exception or a failed subfolder copy.
        Dim lbCopyDirectory As Boolean = False                      '-- 戻り値

        Try
            ' The destination folder is created only when it is missing, and only then does it
            ' take the source folder's attributes. An existing destination keeps its own
            ' attributes.
            If (Directory.Exists(hsDestFolder) = False) Then
                Directory.CreateDirectory(hsDestFolder)             '-- コピー先フォルダーが存在しない場合、フォルダーを作成
                File.SetAttributes(hsDestFolder, File.GetAttributes(hsSourceFolder))
            End If

            ' hbOverWrite True copies every file in this level and replaces any same-named file.
            ' False copies only files that the destination does not already have.
            If (hbOverWrite = True) Then                            '-- フォルダー内のファイルすべてコピー

                For Each szFileName As String In Directory.GetFiles(hsSourceFolder)
                    Dim szDestFileName As String = Path.Combine(hsDestFolder, Path.GetFileName(szFileName))
                    File.Copy(szFileName, szDestFileName, True)
                Next

            Else                                                    '-- コピー先に存在しないファイルのみコピー

                For Each szFileName As String In Directory.GetFiles(hsSourceFolder)
                    Dim szDestFileName As String = Path.Combine(hsDestFolder, Path.GetFileName(szFileName))
                    ' An existing destination file is skipped silently rather than raising, so a
                    ' rerun with hbOverWrite False only fills in the files that are missing.
                    If File.Exists(szDestFileName) Then             '-- コピー先に同名のファイルが存在する時、コピーしない
                    Else
                        File.Copy(szFileName, szDestFileName, False)
                    End If
                Next

            End If

            ' Recursion goes one call per subfolder, and each call applies the same overwrite rule
            ' and creates its own destination folder, so the whole tree below hsSourceFolder is
            ' mirrored.
            For Each szDirName As String In Directory.GetDirectories(hsSourceFolder)            '-- サブフォルダーコピー 
                Dim szDestDirName As String = Path.Combine(hsDestFolder, Path.GetFileName(szDirName))
                ' The first failing subfolder stops the loop. Later sibling folders are not
                ' copied, and the True result propagates up through each enclosing level.
                If (funcCopyDirectory(szDirName, szDestDirName, hbOverWrite) = True) Then       '-- サブフォルダーのコピーに失敗した場合、処理を中断
                    lbCopyDirectory = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' Any IO error, such as a missing source or a locked file, ends this level's copy and
            ' is reported only as True, with no message.
            lbCopyDirectory = True
        End Try

        ' DoEvents runs once per folder visited, on both success and failure, so the UI keeps
        ' repainting during a deep recursive copy.
        System.Windows.Forms.Application.DoEvents()             '-- メッセージキューにある送信待ちのWindowsメッセージを処理

        Return lbCopyDirectory                                  '-- 戻り値

    End Function

    '========================================================================================================
    '　機能：フォルダーのコピーを行う
    '　引数：ARG1 - I - コピー元フォルダー名
    '      ：ARG2 - I - コピー先フォルダー名
    '　戻値：True  : 成功
    '      ：False : 失敗
    '　備考：サブフォルダーは全対象
    '========================================================================================================
    Public Function funcCopyFolder(ByVal hsSourceFolder As String, ByVal hsDestFolder As String) As Boolean

        ' Success convention: True means copied. A missing source folder leaves it False without
        ' raising.
        Dim lbCopyDirectory As Boolean = False                          '-- 戻り値

        Try
            ' Exit Try jumps past the copy and the success flag, so a missing source returns False
            ' with no message box.
            If (Directory.Exists(hsSourceFolder) = False) Then          '-- コピー元フォルダが存在しない場合、処理を終了
                Exit Try
            End If
            If (Directory.Exists(hsDestFolder) = False) Then            '-- コピー先フォルダーが存在しない場合、フォルダーを作成
                Directory.CreateDirectory(hsDestFolder)
            End If
            '-- フォルダーのコピーを行う
            My.Computer.FileSystem.CopyDirectory(hsSourceFolder, hsDestFolder, Microsoft.VisualBasic.FileIO.UIOption.AllDialogs)

            ' Reached only when CopyDirectory returns normally. With AllDialogs the user sees
            ' progress and any conflict prompts, and a cancel or error raises into the Catch
            ' below.
            lbCopyDirectory = True

        Catch ex As Exception
            ' Errors are shown to the user in a message box, and the function then returns False.
            MsgBox(ex.Message)
        End Try

        Return lbCopyDirectory
    End Function

    '========================================================================================================
    '　機能：ファイルのコピーを行う
    '　引数：ARG1 - I - コピー元フォルダー名
    '      ：ARG2 - I - コピー先フォルダー名
    '      ：ARG3 - I - ファイル名
    '　戻値：True  : 成功
    '      ：False : 失敗
    '　備考：ワイルドカード
    '========================================================================================================
    Public Function funcCopyFile(ByVal hsSourceFolder As String, ByVal hsDestFolder As String, ByVal hsFile As String) As Boolean

        ' Unlike funcCopyFolder, both folders must already exist; neither one is created here.
        Dim lbCopyDirectory As Boolean = False                                                              '-- 戻り値

        Try
            If (Directory.Exists(hsSourceFolder) = False) Then                                              '-- コピー元フォルダが存在しない場合、処理を終了
                Exit Try
            End If

            ' A missing destination folder returns False silently.
            If (Directory.Exists(hsDestFolder) = False) Then                                                '-- コピー先フォルダーが存在しない場合、処理を終了
                Exit Try
            End If
            '-- ファイルのコピーを行う
            For Each szFileName As String In Directory.GetFiles(hsSourceFolder, hsFile)
                ' Files are matched by the hsFile wildcard pattern through Directory.GetFiles, for
                ' example "*.txt", and each match overwrites any same-named file in hsDestFolder.
                ' The target path is built by joining with a backslash rather than Path.Combine.
                My.Computer.FileSystem.CopyFile(szFileName, _
                               hsDestFolder & "\" & Path.GetFileName(szFileName), True)
            Next
            ' True is also returned when the pattern matches no files, because an empty loop still
            ' reaches this line.
            lbCopyDirectory = True

        Catch ex As Exception
        End Try

        ' Any copy exception is swallowed, so a partial copy that fails midway returns False with
        ' earlier files already copied.
        Return lbCopyDirectory

    End Function

    '========================================================================================================
    '　機能：フォルダー内のファイル、サブフォルダーを削除する
    '　引数：ARG1 - I - フォルダー名
    '　戻値：True  : 成功
    '      ：False : 失敗
    '　備考：サブフォルダーは全対象
    '========================================================================================================
    Public Function funcDeleteFolder(ByVal hsDestFolder As String) As Boolean

        ' True means success; exceptions are swallowed and leave it False unless it was already
        ' set.
        Dim lbDelDirectory As Boolean = False                                                           '-- 戻り値

        Try
            ' When the folder is missing the flag is set True first. GetFiles on the next line
            ' then raises, and the empty Catch keeps that True, so a nonexistent folder counts as
            ' success.
            If (Directory.Exists(hsDestFolder) = False) Then                                            '-- フォルダーが存在しない場合、戻り値にTrueを設定
                lbDelDirectory = True
            End If
            ' Only the folder's contents are removed, not the folder itself. Files go first and
            ' are deleted permanently, bypassing the Recycle Bin, with a dialog shown only on
            ' error.
            For Each szFileName As String In Directory.GetFiles(hsDestFolder, "*.*")
                My.Computer.FileSystem.DeleteFile(szFileName, _
                                                  Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                                  Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently
                                                  )
            Next

            ' Each subfolder is removed with its whole subtree by DeleteDirectory, which uses the
            ' same permanent, error-dialog-only options.
            For Each szFolderName As String In Directory.GetDirectories(hsDestFolder)
                My.Computer.FileSystem.DeleteDirectory(szFolderName, _
                                                       Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                                       Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently
                                                       )
            Next
            ' Reached only if every file and subfolder deletion returned normally. An exception
            ' partway through returns False with some items already gone, unless the folder was
            ' missing from the start.
            lbDelDirectory = True
        Catch ex As Exception
        End Try
        Return lbDelDirectory

    End Function

    '========================================================================================================
    '　機能：ファイルを削除する
    '　引数：ARG1 - I - フォルダー名
    '      ：ARG2 - I - ファイル名
    '　戻値：True  : 成功
    '      ：False : 失敗
    '　備考：ワイルドカード
    '========================================================================================================
    Public Function funcDeleteFile(ByVal hsDestFolder As String, ByVal hsFile As String) As Boolean

        ' This follows the same rules as funcDeleteFolder but is limited to files that match a
        ' wildcard in one folder, with no subfolders.
        Dim lbDelDirectory As Boolean = False                                                           '-- 戻り値

        Try
            ' As in funcDeleteFolder, a missing folder yields True: GetFiles raises and the empty
            ' Catch keeps the flag.
            If (Directory.Exists(hsDestFolder) = False) Then                                            '-- フォルダーが存在しない場合、戻り値にTrueを設定
                lbDelDirectory = True
            End If
            ' The hsFile pattern selects the files, for example "*.tmp". Each match is deleted
            ' permanently, not sent to the Recycle Bin.
            For Each szFileName As String In Directory.GetFiles(hsDestFolder, hsFile)
                My.Computer.FileSystem.DeleteFile(szFileName, _
                                                  Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                                  Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently
                                                  )
            Next
            ' True is also returned when nothing matches the pattern.
            lbDelDirectory = True
        Catch ex As Exception
        End Try
        Return lbDelDirectory

    End Function

End Module
