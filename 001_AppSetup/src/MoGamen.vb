' Manages modal form navigation, hands data between forms, and controls how input fields behave on
' WinForms screens. subNextForm shows a form modally. That form ends itself through subUnLoadForm,
' subEndForm or subQuitForm, which only hide it and set module flags; subNextForm reads those
' flags after ShowDialog returns to decide whether the calling forms close too. subFormLet and
' funcFormGet share goFormSubData and goFormData to pass values keyed by form name and data name.
' The key-press, GotFocus and LostFocus helpers colour the focused control, store a baseline of
' its value in Tag and later compare against it to report edits, while subNextFldA moves focus
' along the tab order.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Module MoGamen
    '========================================================================================================
    '　機能：フォームの閉じる順序を制御する
    '　引数：ARG1 - I - フォームオブジェクト
    '　　　：ARG2 - I - フォームクローズフラグ
    '　戻値：ARG1 - I - フォームオブジェクト
    '　備考：
    '========================================================================================================
    Public Sub subNextForm(ByRef hoForm As System.Windows.Forms.Form, Optional ByVal hbUnload As Boolean = False)

        ' The caller is taken to be whichever form is active at call time, so this must be called
        ' from the form that is opening hoForm.
        Dim loOldForm As System.Windows.Forms.Form = Nothing
        Dim lsOldFormName As String = ""

        If System.Windows.Forms.Form.ActiveForm IsNot Nothing Then
            '------------------------------------------------
            '   呼び出し元フォームオブジェクト、名称の取得
            '------------------------------------------------
            loOldForm = System.Windows.Forms.Form.ActiveForm
            lsOldFormName = loOldForm.Name
        End If
        '------------------------
        '   呼び出し元フォーム閉じる
        '------------------------
        If hbUnload = True And loOldForm IsNot Nothing Then
            ' hbUnload True closes the caller before the new form is shown, so the caller does not
            ' come back after hoForm ends.
            loOldForm.Close()
        End If
        '------------------------
        '   呼び出しフォーム表示
        '------------------------
        If hoForm.Visible = False Then
            ' ShowDialog blocks until hoForm hides or closes itself, normally through
            ' subUnLoadForm, subEndForm or subQuitForm, which set the flags read below. If hoForm
            ' is already visible it is not shown again, but it is still closed on the next step.
            hoForm.ShowDialog()
            ' Mono leaves the caller disabled when a modal form ends by Hide, as the helpers below do.
            If loOldForm IsNot Nothing Then loOldForm.Enabled = True
        End If
        '------------------------
        '   呼び出しフォーム閉じる
        '------------------------
        hoForm.Close()
        '------------------------
        '   呼び出し元フォーム閉じる
        '------------------------
        If lbQuit = True Then   '-- 終了
            ' lbQuit is not reset anywhere in this module, so each enclosing subNextForm call, as
            ' its own ShowDialog returns, also closes its caller, and the whole chain of modal
            ' forms unwinds.
            If loOldForm IsNot Nothing Then
                '------------------------
                '   呼び出し元フォーム閉じる
                '------------------------
                loOldForm.Close()
            End If
        ElseIf lbUnload = True Then
            ' subUnLoadForm ends only the shown form. The flag is cleared here so that the
            ' enclosing levels keep their forms open.
            lbUnload = False
        ElseIf (funcStr(lsFormName) <> "") Then                     '-- 終了フラグ確認
            If (funcUCase(lsFormName) <> funcUCase(lsOldFormName)) Then
                If loOldForm IsNot Nothing Then
                    '------------------------
                    '   呼び出し元フォーム閉じる
                    '------------------------
                    loOldForm.Close()
                End If
            Else
                lsFormName = ""
            End If
        End If
        '------------------------
        '   後処理
        '------------------------
        If loOldForm IsNot Nothing Then
            ' Only the local reference is cleared; the caller form itself is closed only by the
            ' branches above.
            loOldForm = Nothing
        End If

    End Sub

    '========================================================================================================
    '　機能：フォームを閉じる
    '　引数：ARG1 - I - フォームオブジェクト
    '　戻値：
    '　備考：
    '========================================================================================================
    Public Sub subUnLoadForm(ByVal hoForm As System.Windows.Forms.Form)
        '------------------------
        '   Form非表示処理
        '------------------------
        hoForm.Hide()
        ' This only hides the form, which makes the pending ShowDialog return; subNextForm then
        ' sees lbUnload, closes this form, and keeps its caller open.
        lbUnload = True
    End Sub

    '========================================================================================================
    '　機能：フォーム終了ボタン処理
    '　引数：ARG1 - I - フォームクローズ対象フォームオブジェクト
    '      ：ARG2 - I - 起動フォーム名
    '　戻値：
    '　備考：
    '========================================================================================================
    Public Sub subEndForm(ByVal hoForm As System.Windows.Forms.Form, ByRef hsFormName As String)
        '------------------------
        '   Form非表示処理
        '------------------------
        hoForm.Hide()
        ' The target name is compared after both names pass through funcUCase in subNextForm, and
        ' it stays set until a level whose caller has that name is reached.
        lsFormName = hsFormName
    End Sub

    Public Sub subQuitForm(ByVal hoForm As System.Windows.Forms.Form)           '-- フォーム終了処理

        hoForm.Hide()
        ' Setting lbQuit makes every enclosing subNextForm close its caller in turn, so the forms
        ' unwind until no caller is left.
        lbQuit = True
    End Sub

    ''' <summary>
    ''' These flags link the hide helpers above to subNextForm and hold only from a hide until the
    ''' ShowDialog call that is waiting returns and reads them.
    ''' </summary>
    Private lbUnload As Boolean
    Private lbQuit As Boolean
    Private lsFormName As String

    ''' <summary>
    ''' Binds the ANSI lstrlenA export of kernel32, which takes its string marshalled as ANSI.
    ''' </summary>
    Private Declare Function lstrlen Lib "kernel32" Alias "lstrlenA" (ByVal lpString As String) As Integer

    '========================================================================================================
    '　機能：フォーム間で受け渡すデータを登録する
    '　引数：ARG1 - I - データ
    '　　　：ARG2 - I - データ名
    '　　　：ARG3 - I - フォーム名 (省略可)
    '　戻値：
    '　備考：
    '========================================================================================================
    Public Sub subFormLet(ByRef hvData As Object, ByRef hsDataName As String, Optional ByVal hsFormName As String = "")

        ' If Contains or Remove raises, control jumps straight to the Add, so the new value is
        ' still stored under hsDataName.
        On Error GoTo catch_ステートメント

        If goFormSubData.Contains(hsDataName) = True Then
            ' Removing any earlier entry first makes a repeated data name replace its value;
            ' Collection.Add would otherwise raise on a duplicate key.
            goFormSubData.Remove(hsDataName)
        End If
catch_ステートメント:
        goFormSubData.Add(hvData, hsDataName)

        ' Values build up in goFormSubData until a call passes a form name. That call files the
        ' whole batch under the form. For example, subFormLet(x, "A") followed by subFormLet(y,
        ' "B", "frmX") stores both A and B under the key funcUCase("frmX").
        If hsFormName <> "" Then
            Dim lsUFormName As String
            lsUFormName = funcUCase(hsFormName)
            subFormLetSet(lsUFormName)
        End If

    End Sub

    ''' <summary>
    ''' Moves the pending goFormSubData collection into goFormData under hsFormName, replacing any
    ''' earlier batch for that form. It then always starts a new empty pending collection.
    ''' </summary>
    Private Sub subFormLetSet(ByRef hsFormName As String)

        On Error GoTo catch_ステートメント

        '-- 既に同じフォーム名のデータが登録されているか
        If goFormData.Contains(hsFormName) = True Then
            goFormData.Remove(hsFormName)
        End If
        goFormData.Add(goFormSubData, hsFormName)
' The label sits after the Add, so an error while filing skips straight to the reset. The pending
' data is then dropped rather than kept for the next call.
catch_ステートメント:

        If goFormSubData IsNot Nothing Then
            goFormSubData = Nothing
        End If
        goFormSubData = New Microsoft.VisualBasic.Collection

    End Sub

    ''' <summary>
    ''' Holds data registered by subFormLet that has not yet been filed under a form name. It is
    ''' shared by every caller until the next call that names a form.
    ''' </summary>
    Public goFormSubData As New Microsoft.VisualBasic.Collection

    ''' <summary>
    ''' Maps each form name, as converted by funcUCase, to the Collection of values registered for
    ''' it. funcFormGet reads this map with the same conversion.
    ''' </summary>
    Public goFormData As New Microsoft.VisualBasic.Collection

    '========================================================================================================
    '　機能：フォーム間で受け渡すデータを取得する
    '　引数：ARG1 - I - フォーム名
    '　　　：ARG2 - I - データ名
    '　戻値：登録されているデータ（取得できない場合は空文字）
    '　備考：
    '========================================================================================================
    Public Function funcFormGet(ByRef hsFormName As String, ByRef hsDataName As String)

        ' A missing form entry or data name raises when the Collection is indexed, and that error
        ' is turned into an empty string return. A caller therefore cannot tell a missing value
        ' from a stored "".
        On Error GoTo catch_ステートメント
        Dim lsUFormName As String
        ' The same funcUCase conversion as subFormLet is applied, so the lookup matches however
        ' the caller cased the form name.
        lsUFormName = funcUCase(hsFormName)
        If goFormData(lsUFormName)(hsDataName) IsNot Nothing Then '既に同じデータ名のデータが登録されているか
            Return goFormData(lsUFormName)(hsDataName)
        Else
            Return goFormData(lsUFormName)(hsDataName)
        End If

catch_ステートメント:
        Return ""
    End Function

    ''' <summary>
    ''' Returns True when the key exists and its value can be assigned to a String. A missing key,
    ''' or a value that cannot convert to String, raises and gives False.
    ''' </summary>
    Private Function funcColForm(ByRef hoCollection As Microsoft.VisualBasic.Collection, ByVal hvKey1 As Object) As Boolean

        On Error GoTo catch_ステートメント
        Dim lsTest As String
        lsTest = hoCollection.Item(CStr(hvKey1))
        Return True
catch_ステートメント:
        Return False
    End Function

    ' 数値フィールドの利用者データキー入力可マスク
    Public Function funcNumFldA(ByRef hoCtrl As System.Windows.Forms.Control _
                              , ByRef hoKeyAscii As System.Windows.Forms.KeyPressEventArgs) As Boolean

        ' With Resume Next, a failure while setting the colour or the Handled flag does not stop
        ' the key filtering.
        On Error Resume Next
        Err.Clear()

        '------------------------
        '   Return値初期化
        '------------------------
        funcNumFldA = False

        '------------------------
        '   文字色チェンジ
        '------------------------
        hoCtrl.ForeColor = clInpFColor

        ' The digits 0 to 9 and backspace have empty branches, so those keys pass through to the
        ' control unchanged. Setting Handled to True suppresses a key.
        Select Case AscW(hoKeyAscii.KeyChar)
            '------------------------
            '   数字
            '------------------------
            Case 48 To 57
            '------------------------
            '   BackSpace
            '------------------------
            Case 8
            '------------------------
            '   Enter
            '------------------------
            Case 13
                ' Enter is consumed rather than typed, and the True result tells the caller to
                ' move focus, for example by calling subNextFldA.
                funcNumFldA = True
                hoKeyAscii.Handled = True
            ' Minus, Ctrl+C and the double quote also pass through untouched. Every other key is
            ' suppressed and beeps, so letters never reach the numeric field.
            Case 45     '--マイナス
            Case 3      '--ctrl-c
            Case 34     '--引用符
            Case Else
                hoKeyAscii.Handled = True
                Beep()
        End Select

    End Function

    '------------------------
    '   カラー設定
    '------------------------
    Private clInpBColor As Color = Color.Yellow                 '-- 入力背景色
    Private clInpFColor As Color = Color.Black                  '-- 入力フォアカラー
    Private clLogiFColor As Color = Color.Red                   '-- 論理エラーフォアカラー
    Private clWarnFColor As Color = Color.Blue                  '-- 警告メッセージ表示色
    Private clNoBColor As Color = SystemColors.Window           '-- 背景色
    Private clTxtNFColor As Color = SystemColors.WindowText     '-- テキストフォアカラー
    Private clLabNFColor As Color = SystemColors.ControlText    '-- ラベルフォアカラー
    ''' <summary>
    ''' These are public so forms can use the same focused and unfocused check and radio colours
    ''' that subGotFocus and funcLostFocus apply.
    ''' </summary>
    Public clBtnGFColor As Color = Color.Magenta               '-- チェックボックス/オプションボタン(選択中)フォアカラー
    Public clBtnLFColor As Color = SystemColors.ControlText    '-- チェックボックス/オプションボタン(非選択中)フォアカラー
    '========================================================================================================
    '　機能：フィールドチェック（文字型）
    '　引数：ARG1 - I - 操作しているフォームオブジェクト
    '      ：ARG2 - I - KeyPressイベント引数
    '　戻値：ARG1 - O - フォーカス移動フラグ
    '　備考：
    '========================================================================================================
    Public Function funcStrFldA(ByRef hoCtrl As Control, ByRef hoKeyAscii As KeyPressEventArgs) As Boolean

        ' This works like funcNumFldA without key filtering: only Enter is handled, and every
        ' other character reaches the control.
        On Error Resume Next

        Err.Clear()

        '------------------------
        '   Return値初期化
        '------------------------
        funcStrFldA = False

        '-- ボタン以外の場合
        If (TypeOf (hoCtrl) Is Button) = False Then
            '------------------------
            '   文字色チェンジ
            '------------------------
            hoCtrl.ForeColor = clInpFColor
        End If

        Select Case AscW(hoKeyAscii.KeyChar)
            ' Enter is swallowed and reported as True so the caller can advance focus, and no
            ' newline reaches the control.
            Case 13
                funcStrFldA = True
                hoKeyAscii.Handled = True
        End Select

    End Function

    '========================================================================================================
    '　機能：フィールドチェック（文字型）
    '　引数：ARG1 - I - 操作しているフォームオブジェクト
    '      ：ARG2 - I - KeyPressイベント引数
    '　戻値：ARG1 - O - フォーカス移動フラグ
    '　備考：
    '========================================================================================================
    Public Function funcStrFldB(ByRef hoCtrl As Control, ByRef hoKeyAscii As KeyPressEventArgs) As Boolean

        On Error Resume Next

        Err.Clear()

        '------------------------
        '   Return値初期化
        '------------------------
        funcStrFldB = False

        '-- ボタン以外の場合
        If (TypeOf (hoCtrl) Is Button) = False Then
            '------------------------
            '   文字色チェンジ
            '------------------------
            hoCtrl.ForeColor = clInpFColor
        End If

        ' This differs from funcStrFldA only in reacting to Tab (character 9) instead of Enter.
        Select Case AscW(hoKeyAscii.KeyChar)
            Case 9
                funcStrFldB = True
                hoKeyAscii.Handled = True
        End Select

    End Function

    '========================================================================================================
    '　機能：フォーム内パネル,ソースデータに関する全データ情報を初期化する関数
    '　引数：ARG1 - I - フォームオブジェクト（省略可）
    '　戻値：
    '　備考：入力項目するソースデータ領域を初期化して、画面情報も同時に初期化する
    '========================================================================================================
    Public Sub subDispClear(Optional ByVal hoForm As Form = Nothing)
        ' When no form is passed, the active form at call time is cleared. If no form is active,
        ' nothing happens.
        Dim loForm As Form
        Dim loControl As Control

        '------------------------
        '   Form初期化
        '------------------------
        If IsNothing(hoForm) = True Then
            loForm = Form.ActiveForm
        Else
            loForm = hoForm
        End If

        If loForm IsNot Nothing Then

            ' The walk starts at the form itself. GetNextControl with forward True then visits
            ' child controls in tab order, including those inside containers, until it returns
            ' Nothing.
            loControl = loForm

            Do
                '------------------------
                '   画面情報クリア
                '------------------------
                If TypeOf loControl Is TextBox Then
                    loControl.Text = ""
                    ' Tag is cleared along with Text so that the baseline funcLostFocus compares
                    ' against matches the emptied field.
                    loControl.Tag = ""
                ElseIf TypeOf loControl Is Label Then
                    ' Only labels whose name, after funcUCase and funcLeftB with length 4, equals
                    ' "LAB_" are treated as data labels and cleared. Caption labels keep their
                    ' text.
                    If funcLeftB(funcUCase(loControl.Name), 4) = "LAB_" Then
                        loControl.Text = ""
                        loControl.Tag = ""
                    End If
                ElseIf TypeOf loControl Is ListBox Then
                    ' List and combo boxes lose all their items, not only the selection, so
                    ' callers must reload them after a clear.
                    subListBoxClear(CType(loControl, ListBox))
                    loControl.Text = ""
                    loControl.Tag = ""
                ElseIf TypeOf loControl Is ComboBox Then
                    subComboBoxClear(CType(loControl, ComboBox))
                    loControl.Text = ""
                    loControl.Tag = ""
                End If
                loControl = loForm.GetNextControl(loControl, True)
            Loop Until IsNothing(loControl)

        End If
    End Sub

    '========================================================================================================
    '　機能：ListBoxの初期化
    '　引数：ARG1 - I - ListBoxオブジェクト
    '　戻値：
    '　備考：
    '========================================================================================================
    Private Sub subListBoxClear(ByVal hoControl As ListBox)
        hoControl.Items.Clear()
    End Sub

    '========================================================================================================
    '　機能：ComboBoxの初期化
    '　引数：ARG1 - I - ComboBoxオブジェクト
    '　戻値：
    '　備考：
    '========================================================================================================
    Private Sub subComboBoxClear(ByVal hoControl As ComboBox)
        hoControl.Items.Clear()
    End Sub

    '========================================================================================================
    '　機能：フォーカス移動関数   フォーカス移動可能なオブジェクトに自動的に移動する
    '　引数：ARG1 - I - 操作しているコントロールオブジェクト（省略可）
    '　戻値：ARG1 - I - 操作しているコントロールオブジェクト（省略可）
    '　備考：ラベル,データグリッドも順下,トップレベルにトップ移動
    '========================================================================================================
    Public Sub subNextFldA(Optional ByRef hvFld As Control = Nothing)

        '------------------------
        '   Form内Control取得
        '------------------------
        Dim loForm As Form = Form.ActiveForm
        Dim loCtrl As Control
        Dim loNext As Control
        Dim loParent As Control
        Dim lbFlg As Boolean = False
        '-- Formが設定されてない場合
        If loForm Is Nothing Then
            Exit Sub
        End If

        '------------------------
        '   現在のCtrl
        '------------------------
        If IsNothing(hvFld) = True Then
            ' With no control passed, the search starts from the form's ActiveControl. The
            ' recursive calls below pass the control they skipped, so the search continues from
            ' there.
            loCtrl = loForm.ActiveControl
        Else
            loCtrl = hvFld
        End If

        '------------------------
        '   移動先Ctrl取得
        '------------------------
        loNext = loForm.GetNextControl(loCtrl, True)

        '-- Visible, Enabled,TabStopがTrueなコントロール取り出し
        If IsNothing(loNext) Then
            ' Nothing after the current control means the end of the tab order was reached. The
            ' form becomes the candidate, and the recursion at the bottom then restarts from the
            ' first control.
            loNext = loForm
        Else
            Do
                lbFlg = False
                ' A candidate must be enabled, visible and a tab stop. Each parent up to the form
                ' must also be enabled and visible, and any parent that is a tab page must be its
                ' TabControl's selected tab, so controls on hidden tab pages are skipped.
                If loNext.Enabled = True And loNext.Visible = True And loNext.TabStop = True Then
                    loParent = loNext.Parent
                    '-- Tabコントロール上はTrue
                    Do While loForm.Name <> loParent.Name
                        If loParent.Enabled = True And loParent.Visible = True Then
                            '-- 選択中のTABオブジェクト以外はスキップ
                            If TypeOf loParent.Parent Is TabControl Then
                                If loParent.Name <> funcTabName(CType(loParent.Parent, TabControl)) Then
                                    lbFlg = True
                                    Exit Do
                                End If
                            End If
                            loParent = loParent.Parent
                        Else
                            lbFlg = True
                            Exit Do
                        End If
                    Loop
                Else
                    lbFlg = True
                End If

                If lbFlg = True Then
                    ' A rejected candidate moves the search to the next control in tab order.
                    ' Running off the end wraps to the form, as above.
                    loNext = loForm.GetNextControl(loNext, True)
                    If IsNothing(loNext) Then
                        loNext = loForm
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop
        End If
        '-- TextBox
        If TypeOf loNext Is TextBox Then
            loNext.Focus()
            Return
            '-- ListBox, ComboBox, CheckBox, RadioButton
        ElseIf TypeOf loNext Is ListBox Or TypeOf loNext Is ComboBox Or _
               TypeOf loNext Is CheckBox Or TypeOf loNext Is RadioButton Then
            loNext.Focus()
            Return
            '-- Button
        ElseIf TypeOf loNext Is Button Then
            ' Among buttons, only those named CBTN_OK, CBTN_UPDATE or CBTN_PRINT, after funcUCase,
            ' receive focus. Any other button is stepped over by searching again from it.
            If funcUCase(loNext.Name) = "CBTN_OK" Or _
                funcUCase(loNext.Name) = "CBTN_UPDATE" Or _
                funcUCase(loNext.Name) = "CBTN_PRINT" Then
                loNext.Focus()
                Return
            Else
                subNextFldA(loNext)
                Return
            End If
        Else
            ' Labels, the form itself and other control types cannot take focus here, so the
            ' search recurses onward from them. When the form was chosen this restarts at the
            ' first control.
            subNextFldA(loNext)
        End If

    End Sub

    '========================================================================================================
    '　機能：現在アクティブなタブの名称取得関数
    '　引数：ARG1 - I - 操作しているコントロールオブジェクト
    '　戻値：ARG1 - I - アクティブなタブの名称返す
    '========================================================================================================
    Private Function funcTabName(ByVal hoControl As TabControl) As String
        ' Gives the name of the selected page, which subNextFldA compares with a tab page's Name
        ' to skip pages that are not showing.
        Return hoControl.SelectedTab.Name
    End Function

    '========================================================================================================
    '　機能：フォーカスGotFocus時の色、状態を制御する
    '　引数：ARG1 - I - 対象 0:入力日付 1 文字 (省略可)
    '      ：ARG2 - I - 全て選択フラグ (省略可)
    '      ：ARG3 - I - 書式 (省略可)
    '　戻値：
    '　備考：
    '========================================================================================================
    Public Sub subGotFocus(Optional ByVal hbDate As Boolean = False, Optional ByVal hbSelectAll As Boolean = False, Optional ByVal hsFormat As String = "")

        Dim loForm As Form                          '-- フォームオブジェクト
        Dim loCtrl As Control                       '-- コントロールオブジェクト
        ' A new Collection is used only when the form's Tag is empty; otherwise the form's
        ' existing Collection replaces it below.
        Dim loColl As New Collection                '-- コレクション

        '------------------------
        '   初期処理
        '------------------------
        loForm = Form.ActiveForm                    '-- アクティブフォーム取得

        On Error GoTo catch_ステートメント
        '-- Formが設定されてない場合
        If loForm Is Nothing Then
            Exit Sub
        End If
        ' Form.ActiveControl is read as the control that just received focus, so this is meant to
        ' be called from that control's Enter or GotFocus handler.
        loCtrl = loForm.ActiveControl               '-- フォーカスのあるコントロールを取得

        If TypeOf loCtrl Is TextBox Then            '-- テキスト設定
            '------------------------
            '   テキストボックス設定
            '------------------------
            '-- 日付
            If hbDate = True Then
                ' A date field is converted with func西暦編集 and then funcZ2S when it gains focus.
                loCtrl.Text = funcZ2S(func西暦編集(funcStr(loCtrl.Text)))
            ElseIf funcTextAlign(loCtrl) = HorizontalAlignment.Right _
                    And loCtrl.ImeMode <> ImeMode.Hiragana _
                    And loCtrl.ImeMode <> ImeMode.Katakana _
                    And loCtrl.ImeMode <> ImeMode.NoControl Then
                If hsFormat = "" Then
                    loCtrl.Text = funcZ2S(loCtrl.Text)
                Else
                    ' With a format given, the numeric text is redisplayed through Format with
                    ' hsFormat. With no format it goes through funcZ2S instead.
                    loCtrl.Text = Format(funcStr(loCtrl.Text), hsFormat)
                End If
            Else    '-- 文字
                loCtrl.Text = funcStr(loCtrl.Text)
            End If
            ' Tag records the value as it stood on entry. funcLostFocus compares against this to
            ' decide whether the user edited the field.
            loCtrl.Tag = funcStr(loCtrl.Text)
        End If

        ' The form's Tag holds a Collection of focus history. The control that had been "NOW"
        ' moves to "NEXT", and the current control becomes "NOW".
        If loForm.Tag IsNot Nothing Then
            loColl = CType(loForm.Tag, Collection)
            If loColl.Contains("NOW") = True Then
                If loColl.Contains("NEXT") = True Then
                    ' The old "NEXT" is removed first because Collection.Add raises on a duplicate
                    ' key.
                    loColl.Remove("NEXT")
                End If
                loColl.Add(loColl("NOW"), "NEXT")
                loColl.Remove("NOW")
            End If
        End If
        ' If the form's Tag holds something other than a Collection, the CType above raises.
        ' Control then jumps to the handler, and neither the history nor the colours are updated.
        loColl.Add(loCtrl, "NOW")
        loForm.Tag = loColl

        '-- CheckBox/RadioButton
        If TypeOf loCtrl Is CheckBox Then
            loCtrl.ForeColor = clBtnGFColor
            '-- RadioButton
        ElseIf TypeOf loCtrl Is RadioButton Then
            loCtrl.ForeColor = clBtnGFColor
            '-- TextBox
        ElseIf TypeOf loCtrl Is TextBox Then
            ' hbSelectAll False puts the caret at the end of the text. True leaves the selection
            ' as the control set it.
            If hbSelectAll = False Then
                subSelectionStart(loCtrl)
            End If
            ' The yellow input background marks the focused text or list field; funcLostFocus
            ' changes it back.
            loCtrl.BackColor = clInpBColor
            '-- ListBox
        ElseIf TypeOf loCtrl Is ListBox Then
            loCtrl.BackColor = clInpBColor
        End If

        '------------------------
        '   後処理
        '------------------------
        If loColl IsNot Nothing Then
            loColl = Nothing
        End If
        Exit Sub

' Any error, such as a null ActiveControl reaching a member access, ends the sub without
' recolouring.
catch_ステートメント:
        If loColl IsNot Nothing Then
            loColl = Nothing
        End If

    End Sub

    '========================================================================================================
    '　機能：テキストボックスの文字配置取得関数
    '　引数：ARG1 - I - 操作しているコントロールオブジェクト
    '　戻値：ARG1 - I - テキストの配置を返す
    '========================================================================================================
    Private Function funcTextAlign(ByVal hoControl As TextBox) As HorizontalAlignment
        Return hoControl.TextAlign
    End Function

    '========================================================================================================
    '　機能：テキストボックスの挿入ポイントを末尾へ移す
    '　引数：ARG1 - I - テキストボックスオブジェクト
    '　戻値：
    '　備考：
    '========================================================================================================
    Private Sub subSelectionStart(ByVal hoControl As TextBox)
        '------------------------
        '   テキストボックスの挿入ポイントを末行へ移す
        '------------------------
        hoControl.SelectionStart = hoControl.Text.Length
    End Sub

    '========================================================================================================
    '　機能：現在選ばれているItemのインデックス
    '　引数：ARG1 - I - ListBoxオブジェクト
    '　戻値：
    '　備考：
    '========================================================================================================
    Private Function funcListIndex(ByVal hoControl As ListBox) As Int32
        Return hoControl.SelectedIndex
    End Function

    '========================================================================================================
    '　機能：現在選ばれているItemのインデックス
    '　引数：ARG1 - I - ComboBoxオブジェクト
    '　戻値：
    '　備考：
    '========================================================================================================
    Private Function funcComboIndex(ByVal hoControl As ComboBox) As Int32
        Return hoControl.SelectedIndex
    End Function

    '========================================================================================================
    '　機能：現在選ばれているCheckBoxのChecked値
    '　引数：ARG1 - I - CheckBoxオブジェクト
    '　戻値：
    '　備考：
    '========================================================================================================
    Private Function funcCheckChecked(ByVal hoControl As CheckBox) As Boolean
        Return hoControl.Checked
    End Function

    '========================================================================================================
    '　機能：現在選ばれているRadioButtonのChecked値
    '　引数：ARG1 - I - RadioButtonオブジェクト
    '　戻値：
    '　備考：
    '========================================================================================================
    Private Function funcRadioChecked(ByVal hoControl As RadioButton) As Boolean
        Return hoControl.Checked
    End Function

    '========================================================================================================
    '　機能：現在ctrlのテキストを今の文字列で選択する
    '　引数：ARG1 - I - 操作しているコントロールオブジェクト
    '　戻値：
    '　備考：
    '========================================================================================================
    Private Sub subSelectAll(ByVal hoControl As TextBox)
        hoControl.SelectAll()

    End Sub

    '========================================================================================================
    '　機能：フォーカスLostFocus時の色、状態を制御する
    '　引数：ARG1 - I - 操作しているコントロールオブジェクト
    '      ：ARG2 - I - 書式 (省略可)
    '　戻値：ARG1 - O - 変更フラグ TRUE:変更された
    '　備考：
    '========================================================================================================
    Public Function funcLostFocus(ByVal hoControl As Control, Optional ByVal hsFormat As String = "") As Boolean

        ' Any error ends the function silently, and the result is whatever had been set by then;
        ' False if nothing had been set.
        On Error GoTo catch_ステートメント

        '------------------------
        '   テキストボックス
        '------------------------
        If TypeOf hoControl Is TextBox Then
            hoControl.BackColor = clNoBColor
            ' Text and Tag are both converted with funcStrConv using VbStrConv.Wide before
            ' comparing, so a difference only in character width does not count as an edit.
            If funcStrConv(funcStr(hoControl.Text), VbStrConv.Wide) <> funcStrConv(funcStr(hoControl.Tag), VbStrConv.Wide) Then
                '-- 変更があった
                hoControl.Tag = funcStr(hoControl.Text)
                funcLostFocus = True
            End If
            ' The same numeric-field test as in subGotFocus decides whether the text is formatted
            ' again on leaving.
            If funcTextAlign(hoControl) = HorizontalAlignment.Right _
                    And hoControl.ImeMode <> ImeMode.Hiragana _
                    And hoControl.ImeMode <> ImeMode.Katakana _
                    And hoControl.ImeMode <> ImeMode.NoControl Then
                '-- ターゲットで'.'を含んでいる場合
                If funcInStrB(hoControl.Text, ".", Nothing) <> 0 And hsFormat = "#" Then
                    hoControl.Text = funcStr(hoControl.Text)
                Else
                    hoControl.Text = Format(funcStr(hoControl.Text), hsFormat)
                End If
            End If
        End If

        '------------------------
        '   リストボックス
        '------------------------
        If TypeOf hoControl Is ListBox Then
            hoControl.BackColor = clNoBColor
            ' For lists and combos, Tag holds the last known SelectedIndex. A change in selection
            ' counts as an edit, and the new index becomes the baseline.
            If funcListIndex(hoControl) <> funcInt(hoControl.Tag) Then
                hoControl.Tag = funcListIndex(hoControl)
                funcLostFocus = True
            End If
        End If
        '------------------------
        '   コンボボックス
        '------------------------
        If TypeOf hoControl Is ComboBox Then
            hoControl.BackColor = clNoBColor
            If funcComboIndex(hoControl) <> funcInt(hoControl.Tag) Then
                hoControl.Tag = funcComboIndex(hoControl)
                funcLostFocus = True
            End If
        End If
        '------------------------
        '   チェックボックス
        '------------------------
        If TypeOf hoControl Is CheckBox Then
            hoControl.ForeColor = clBtnLFColor
            ' Check and radio buttons store their Checked state in Tag and report True when it has
            ' flipped since the last LostFocus.
            If funcCheckChecked(hoControl) <> funcBool(hoControl.Tag) Then
                hoControl.Tag = funcCheckChecked(hoControl)
                funcLostFocus = True
            End If
        End If
        '------------------------
        '   ラジオボタン
        '------------------------
        If TypeOf hoControl Is RadioButton Then
            hoControl.ForeColor = clBtnLFColor
            If funcRadioChecked(hoControl) <> funcBool(hoControl.Tag) Then
                hoControl.Tag = funcRadioChecked(hoControl)
                funcLostFocus = True
            End If
        End If
        Exit Function
catch_ステートメント:


    End Function

    '========================================================================================================
    '　機能：テキスト設定
    '　引数：ARG1 - I - ) コントロールオブジェクト
    '      ：ARG2 - I - ) 入力データ･オブジェクト
    '      ：ARG3 - I - ) 日付フラグ
    '　戻値：
    '　備考：
    '========================================================================================================
    Public Sub subSetText(ByRef hoControl As Control, ByRef hvData As Object, Optional ByRef hbDate As Boolean = False)

        ' Sets a control's value from code and also sets its Tag baseline, so the value loaded
        ' here is not reported as a user edit by funcLostFocus.
        If TypeOf hoControl Is TextBox Then
            hoControl.Text = funcStr(hvData.ToString)
            If hbDate = True Then
                ' For date fields, the baseline is the funcZ2S and func西暦編集 result, while Text
                ' keeps the value as passed in. subGotFocus later converts Text with the same
                ' chain.
                hoControl.Tag = funcZ2S(func西暦編集(funcStr(hoControl.Text)))
            ElseIf funcTextAlign(hoControl) = HorizontalAlignment.Right _
                    And hoControl.ImeMode <> ImeMode.Hiragana _
                    And hoControl.ImeMode <> ImeMode.Katakana _
                    And hoControl.ImeMode <> ImeMode.NoControl Then
                ' For numeric fields, the baseline goes through funcZ2S. For plain text, the
                ' baseline is the text unchanged.
                hoControl.Tag = funcZ2S(funcStr(hoControl.Text))
            Else
                hoControl.Tag = funcStr(hoControl.Text)
            End If
        ElseIf TypeOf hoControl Is Label Then
            ' Labels get only Text; their Tag is not touched.
            hoControl.Text = funcStr(hvData.ToString)
        End If

    End Sub

End Module
