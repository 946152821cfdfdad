' Gathers helpers shared across the program: Japanese message texts with a message-box wrapper,
' shell calls that open a folder or URL, and converters that turn loosely typed values such as
' Object or DBNull into typed results. Most converters clear Err and route any failure to a label
' that returns a neutral value (0, an empty string, Nothing or the OLE Automation base date)
' instead of raising. Many helpers call funcStr, funcDbl, funcInt and funcLenB, so a change to
' those spreads to the rest. The byte-width string helpers slice Shift_JIS byte arrays, and the
' INI helpers wrap the kernel32 private-profile calls.
Imports System.Runtime.InteropServices

Module MoMsgBox

#Region "エラーメッセージ"
    ''' <summary>
    ''' The first three messages start with a particle, so they read as a suffix and need a subject,
    ''' such as a file or table name, placed before them.
    ''' </summary>
    Public Const csErrOpen As String = "のオープンに失敗しました。"
    Public Const csErrRead As String = "に該当するデータがありません。"
    Public Const csErr重複 As String = "に重複するデータがあります。"
    ''' <summary>
    ''' vbCrLf splits this message over two lines in the box.
    ''' </summary>
    Public Const csErrRec変更 As String = "のデータが変更されています。" & vbCrLf & "再度、処理を実行してください。"
    Public Const csErr該当 As String = "該当するデータがありません。"
    Public Const csErr選択 As String = "選択してください。"
    Public Const csErr入力 As String = "入力データがありません。"
    Public Const csErr未入力 As String = "必ず入力してください。"
    Public Const csErr誤入力 As String = "入力に誤りがあります。"
    Public Const csErr範囲 As String = "範囲指定に誤りがあります。"
    Public Const csErr日付入力 As String = "日付の入力に誤りがあります。"
    Public Const csErr日付範囲 As String = "日付の範囲指定に誤りがあります。"
    ''' <summary>
    ''' Like the suffix messages above, these two start without a subject and need a date or field
    ''' name placed before them.
    ''' </summary>
    Public Const csErr日付以前 As String = "以前にはできません。"
    Public Const csErr日付以降 As String = "以降にはできません。"
    Public Const csErr検索条件 As String = "検索条件を入力してください。"
    Public Const csErr登録 As String = "登録に失敗しました。"
    Public Const csErr変更 As String = "変更に失敗しました。"
    Public Const csErr削除 As String = "削除に失敗しました。"
    Public Const csErr作成 As String = "作成に失敗しました。"
    Public Const csErr更新 As String = "更新に失敗しました。"
    Public Const csErr転送 As String = "転送に失敗しました。"
    Public Const csErr保存 As String = "保存に失敗しました。"
    Public Const csErr復元 As String = "復元に失敗しました。"
    Public Const csErr取込 As String = "取込に失敗しました。"
    Public Const csErrRedy As String = "ドライブの準備ができていません。"
    Public Const csErrFDWrite As String = "ＦＤ作成中にエラーが発生しました。"
    Public Const csErrFDRead As String = "ＦＤ読込中にエラーが発生しました。"
    Public Const csErr営業日 As String = "営業日を指定して下さい。"
    Public Const csErr出力中 As String = "この帳票は出力中です。しばらくしてから再実行して下さい。"
    Public Const csErrアクセス As String = "アクセスを起動できませんでした。"
    Public Const csErrエクセル As String = "エクセルを起動できませんでした。"
    Public Const csErr重複キー As String = "同一キーの選択はできません。"
    Public Const csErr誤選択 As String = "この帳票で、このキーの選択はできません。"
    Public Const csErr半角 As String = "全角文字を含めることはできません。"
    Public Const csErrHandle As String = "レジストリキーのハンドルを指定してください。"
    Public Const csErr桁 As String = "桁数がオーバーしています。"
    Public Const csErr明細 As String = "明細を入力してください。"
    Public Const csErr検索条件作成 As String = "検索条件の作成に失敗しました。"
    Public Const csErr環境設定不備 As String = "環境設定が正しく設定されていません。"
    Public Const csErrUSB接続 As String = "USB接続の確認をお願いします。"
    Public Const csErr車転送 As String = "車から転送されていません。"
    Public Const csErr伝票 As String = "売上伝票が存在しません。"
    Public Const csErr存在 As String = "存在しません。"

#End Region

#Region "インフォメーションメッセージ"
    ''' <summary>
    ''' Question-style prompts ending in a question mark, suited to a Yes/No box such as clBox質問 or
    ''' clBox削除.
    ''' </summary>
    Public Const csInf登録 As String = "登録しますか？"
    Public Const csInf変更 As String = "変更しますか？"
    Public Const csInf削除 As String = "削除しますか？"
    Public Const csInf続行 As String = "処理を続けますか？"
    Public Const csInf印刷 As String = "この条件で印刷しますか？"
    Public Const csInf一覧 As String = "一覧表を印刷しますか？"
    Public Const csInf領収書 As String = "領収書を印刷しますか？"
    Public Const csInfマスタ削除 As String = "このコードを使用しているデータは読めなくなります。"
    Public Const csInf確認 As String = "確認してください。"
    Public Const csInfFD準備 As String = "ＦＤを挿入して下さい。"
    Public Const csInf作成 As String = "作成しますか？"
    Public Const csInf再作成 As String = "再作成しますか？"
    Public Const csInf更新 As String = "更新しますか？"
    Public Const csInf転送 As String = "転送しますか？"
    Public Const csInf終了確認 As String = "更新せずに､終了しますか？"
    Public Const csInf更新確認 As String = "更新せずに､変更しますか？"
    Public Const csInf作成します As String = "作成します。" & vbCrLf & "よろしいですか？"
    Public Const csInf追加します As String = "追加します。" & vbCrLf & "よろしいですか？"
    Public Const csInf削除します As String = "削除します。" & vbCrLf & "よろしいですか？"
    Public Const csInf保存します As String = "保存します。" & vbCrLf & "よろしいですか？"
    Public Const csInf復元します As String = "復元します。" & vbCrLf & "よろしいですか？"

#End Region

#Region "メッセージ"
    ''' <summary>
    ''' Completion notices, shown after an operation succeeds.
    ''' </summary>
    Public Const csMsg登録 As String = "登録しました。"
    Public Const csMsg変更 As String = "変更しました。"
    Public Const csMsg削除 As String = "削除しました。"
    Public Const csMsg読込 As String = "読み込みしました。"
    Public Const csMsg作成 As String = "作成しました。"
    Public Const csMsg更新 As String = "更新しました。"
    Public Const csMsg転送 As String = "転送しました。"
    Public Const csMsg保存 As String = "保存しました。"
    Public Const csMsg復元 As String = "復元しました。"
    Public Const csMsg取込 As String = "取込しました。"
    Public Const csMsg完了 As String = "完了しました。"

#End Region

#Region "定数定義"
    ' MsgBox 表示定数
    Public Const clBox質問 = 36
    ''' <summary>
    ''' Both values are sums of MsgBoxStyle flags: 36 is YesNo (4) plus Question (32); 308 is YesNo
    ''' (4) plus Exclamation (48) plus DefaultButton2 (256), so for deletion the No button is
    ''' preselected.
    ''' </summary>
    Public Const clBox削除 = 308
    ''' <summary>
    ''' Unlike the two constants above, these three are public variables holding MsgBoxStyle values
    ''' as Integer, so any code in the program can reassign them.
    ''' </summary>
    Public clBox警告 As Integer = MsgBoxStyle.Critical
    Public clBox注意 As Integer = MsgBoxStyle.Exclamation
    Public clBox情報 As Integer = MsgBoxStyle.Information
#End Region

    '/// <summary>
    '/// メッセージボックス表示
    '/// </summary>
    Public Function funcMsgBox(ByRef hsMsg As String, ByRef hiBoxStyle As MsgBoxStyle, Optional ByRef hoControl As System.Windows.Forms.Control = Nothing) As MsgBoxResult

        ' The title is always "メッセージ", and the returned MsgBoxResult lets a caller test for Yes or
        ' No. Both ByRef parameters are only read here. MsgBox is modal, so the Focus call runs
        ' only after the user closes the box, moving the cursor to the given control, for example
        ' the field holding a bad value.
        funcMsgBox = MsgBox(hsMsg, hiBoxStyle, "メッセージ")
        If Not IsNothing(hoControl) Then
            hoControl.Focus()
        End If

    End Function

End Module

Module MoShell

    ''' <summary>
    ''' Show-window values for the nShowCmd argument; both wrappers below pass SW_SHOWDEFAULT.
    ''' SW_MAXIMIZE and SW_SHOWMAXIMIZED share the value 3.
    ''' </summary>
    Const SW_HIDE As Short = 0
    Const SW_MAXIMIZE As Short = 3
    Const SW_MINIMIZE As Short = 6
    Const SW_RESTORE As Short = 9
    Const SW_SHOW As Short = 5
    Const SW_SHOWDEFAULT As Short = 10
    Const SW_SHOWMAXIMIZED As Short = 3
    Const SW_SHOWMINIMIZED As Short = 2
    Const SW_SHOWMINNOACTIVE As Short = 7
    Const SW_SHOWNA As Short = 8
    Const SW_SHOWNOACTIVATE As Short = 4
    Const SW_SHOWNORMAL As Short = 1

    ' The strings go as plain ANSI strings (LPStr): Mono's default for a Declare copies them back
    ' by their length in characters, which fails on multi-byte text and on Nothing.
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpOperation As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFile As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpParameters As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' The "explore" verb opens the folder in an Explorer window; hwnd 0 gives the window no owner,
    ''' and parameters and working directory are passed as null.
    ''' </summary>
    Public Function funcExplore(Optional ByRef hsDir As String = "") As Boolean
        ' An empty path is passed to ShellExecute unchanged. Above 32 means success.
        Return ShellExecute(0, "explore", hsDir, vbNullString, vbNullString, SW_SHOWDEFAULT) > 32
    End Function

    Public Function funcUrl(Optional ByRef hsUrl As String = "") As Boolean
        ' The "open" verb lets the shell pick the handler registered for the target, so a URL goes
        ' to the default browser and a document path to its associated program. The same above-32
        ' test decides success.
        Return ShellExecute(0, "open", hsUrl, vbNullString, vbNullString, SW_SHOWDEFAULT) > 32
    End Function

End Module

Module MoType

    ' （通常のエントリ）
    Private Declare Function lstrlen Lib "kernel32" Alias _
      "lstrlenA" (ByVal lpString As String) As Integer
    ' LPStr as for ShellExecute: an INI value or path in Japanese must pass under Mono too.
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias _
      "GetPrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpAppName As String, _
      <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, _
      ByVal lpReturnedString As System.Text.StringBuilder, _
      ByVal nSize As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Returns nonzero on success and 0 on failure; funcIniPut hands this value straight back to
    ''' its caller.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias _
      "WritePrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpAppName As String, _
      <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, _
      <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    '/// <summary>
    '/// Format
    '/// </summary>
    Public Function funcFormat(ByVal hv文字 As Object, ByVal hs編集 As String) As String

        ' Err.Clear followed by On Error GoTo L0 is the pattern most helpers here share: any
        ' run-time error in the body jumps to L0, which sets the neutral result.
        Err.Clear()
        On Error GoTo L0

        ' Uses VB format codes, for example funcFormat(1234, "#,##0") gives "1,234"; a value or
        ' pattern that Format rejects yields "".
        funcFormat = Format(hv文字, hs編集)
        Exit Function

L0:
        funcFormat = ""

    End Function

    '/// <summary>
    '/// ゼロならスペース
    '/// </summary>
    Public Function funcZ2S(ByVal hoVal As Object, Optional ByVal hoFormat As Object = Nothing) As String

        Err.Clear()
        On Error GoTo L0

        ' The zero test goes through funcDbl, so text that is not numeric, DBNull and Nothing all
        ' count as zero and give "". Example: funcZ2S(0) gives "", funcZ2S(1500, "#,##0") gives
        ' "1,500".
        If funcDbl(hoVal) = 0 Then

            funcZ2S = ""

        ElseIf IsNothing(hoFormat) Then

            ' Without a format the value passes through Double before becoming text, so "007"
            ' comes back as "7".
            funcZ2S = funcStr(funcDbl(hoVal))

        Else

            funcZ2S = Format(funcDbl(hoVal), funcStr(hoFormat))

        End If
        Exit Function

L0:
        funcZ2S = ""

    End Function

    '/// <summary>
    '/// Integer Change
    '/// </summary>
    Public Function funcInt(ByVal hv数字 As Object) As Integer

        Err.Clear()
        On Error GoTo L0

        ' CInt rounds halves to the even neighbour: "2.5" gives 2 and "3.5" gives 4. A numeric
        ' value outside Integer range, such as 3000000000, fails in CInt and falls to L0,
        ' returning 0.
        If IsNumeric(hv数字) Then
            funcInt = CInt(hv数字)
        Else
            funcInt = 0
        End If

        Exit Function

L0:
        funcInt = 0

    End Function

    '/// <summary>Single Change</summary>
    Public Function funcSng(ByVal hvSng As Object) As Single

        Err.Clear()
        On Error GoTo L0

        ' Same shape as funcInt but keeps fractions at Single precision; values that are not
        ' numeric give 0.
        If IsNumeric(hvSng) Then
            funcSng = CSng(hvSng)
        Else
            funcSng = 0
        End If

        Exit Function

L0:
        funcSng = 0

    End Function

    '/// <summary>
    '/// Long Change
    '/// </summary>
    Public Function funcLng(ByVal hv数字 As Object) As Integer

        Err.Clear()
        On Error GoTo L0

        ' Same steps as funcInt and also returns a 32-bit Integer, so a value outside Integer
        ' range, such as 3000000000, fails in CInt and returns 0.
        If IsNumeric(hv数字) Then
            funcLng = CInt(hv数字)
        Else
            funcLng = 0
        End If

        Exit Function

L0:
        funcLng = 0

    End Function

    '/// <summary>
    '/// Double Change
    '// </summary>
    Public Function funcDbl(ByVal hvDbl As Object) As Double

        Err.Clear()
        On Error GoTo L0

        ' funcZ2S relies on this mapping of every value that is not numeric, DBNull included, to
        ' 0.
        If IsNumeric(hvDbl) Then
            funcDbl = CDbl(hvDbl)
        Else
            funcDbl = 0
        End If

        Exit Function

L0:
        funcDbl = 0

    End Function

    '/// <summary>
    '/// Currency Change
    '/// </summary>
    Public Function funcCur(ByVal hv通貨 As Object) As Decimal

        Err.Clear()
        On Error GoTo L0

        ' CDec keeps decimal fractions exact, so amounts such as 0.1 do not pick up binary
        ' rounding; text that is not numeric gives 0.
        If IsNumeric(hv通貨) Then
            funcCur = CDec(hv通貨)
            Exit Function
        End If

        funcCur = 0
        Exit Function

L0:
        funcCur = 0

    End Function

    '/// <summary>
    '/// Date Change
    '/// </summary>
    Public Function funcDate(ByVal hvDate As Object) As DateTime

        Err.Clear()
        On Error GoTo L0

        ' DBNull and any value CDate cannot parse both give DateTime.FromOADate(0), the OLE
        ' Automation base date, so a caller can compare against that value to detect a missing
        ' date.
        If IsDBNull(hvDate) Then
            funcDate = DateTime.FromOADate(0)
        Else
            funcDate = CDate(hvDate)
        End If

        Exit Function

L0:
        funcDate = DateTime.FromOADate(0)

    End Function

    '/// <summary>
    '/// Byte Change
    '/// </summary>
    Public Function funcByte(ByVal hvByte As Object) As Byte

        Err.Clear()
        On Error GoTo L0

        ' The assignment converts implicitly to Byte, so a numeric value outside 0 to 255, such as
        ' 300 or -1, raises an error and L0 returns 0.
        If IsNumeric(hvByte) Then
            funcByte = hvByte
            Exit Function
        End If

        funcByte = CByte(0)
        Exit Function

L0:
        funcByte = CByte(0)

    End Function

    '/// <summary>
    '/// Variate Change
    '/// </summary>
    Public Function funcVar(ByVal hvVar As Object) As Object

        Err.Clear()
        On Error GoTo L0

        ' A numeric value is passed through unchanged, keeping its type, so the string "12" comes
        ' back as the string "12"; anything else gives Nothing.
        If IsNumeric(hvVar) Then
            funcVar = hvVar
            Exit Function
        End If

        funcVar = Nothing
        Exit Function

L0:
        funcVar = Nothing

    End Function

    '/// <summary>
    '/// Boolean Change
    '/// </summary>
    Public Function funcBool(ByVal hvBool As Object) As Boolean

        Dim hsBool As String
        Dim hbBoolean As Boolean

        hbBoolean = False
        ' Resume Next lets execution continue past a failed conversion; the Err.Number checks
        ' below then force the result to False.
        On Error Resume Next

        ' Numeric text goes through CInt then CBool: "0" gives False, "5" gives True, and "0.4"
        ' rounds to 0 and gives False.
        If VarType(hvBool) = VariantType.String Then

            ' RTrim removes only trailing spaces, so " True" with a leading space fails the exact
            ' match below and gives False.
            hsBool = RTrim(CStr(hvBool))
            If IsNumeric(hsBool) Then
                hbBoolean = CBool(CInt(hsBool))

                If Err.Number Then
                    hbBoolean = False
                End If
            Else

                ' Only the exact spellings "True" and "False" are converted; "true" or "yes" leave
                ' the result False.
                If hsBool = "True" _
                    Or hsBool = "False" Then
                    hbBoolean = CBool(hsBool)
                End If
            End If
        Else
            ' Non-string values convert directly: any nonzero number gives True, and a value CBool
            ' rejects, such as DBNull, sets Err and ends as False.
            hbBoolean = CBool(hvBool)
        End If

        If Err.Number Then
            hbBoolean = False
        End If

        funcBool = hbBoolean

        Exit Function

    End Function

    '/// <summary>
    '/// String Change
    '/// </summary>
    Public Function funcStr(ByVal hv文字 As Object) As String

        Err.Clear()
        On Error GoTo L0

        ' DBNull gives "", which lets database fields be used directly as text by the other
        ' helpers.
        If IsDBNull(hv文字) Then
            funcStr = ""
        Else
            funcStr = CStr(hv文字)
        End If

        Exit Function

L0:
        funcStr = ""

    End Function

    ''' <summary>
    ''' Builds a SQL WHERE clause step by step through the ByRef string: the first call sets " Where
    ''' ", each later call appends " And ", and the caller appends its condition after each call.
    ''' Example: "" becomes " Where ", the caller adds "a=1", and the next call gives " Where a=1
    ''' And ".
    ''' </summary>
    Public Sub subWhere(ByRef hsWhere As String)

        If hsWhere = "" Then
            hsWhere = " Where "
        Else
            hsWhere = hsWhere & " And "
        End If

    End Sub

    ''/// <summary>
    ''/// Length
    ''/// </summary>
    Public Function funcLen(ByVal StrArg As String) As Integer

        Err.Clear()
        On Error GoTo L0

        ' Counts characters, so a double-byte character counts 1; funcLenB counts its bytes
        ' instead.
        funcLen = Len(funcStr(StrArg))

        Exit Function

L0:
        funcLen = 0

    End Function

    ''/// <summary>
    ''/// Length Byte
    ''/// </summary>
    Public Function funcLenB(ByVal StrArg As String) As Integer

        Err.Clear()
        On Error GoTo L0

        ' Bytes are counted with Encoding.Default, while funcMidB, funcLeftB and funcRightB slice
        ' Shift_JIS byte arrays using this count, so the two agree when the system default code
        ' page is Shift_JIS. Nothing makes GetByteCount throw, giving 0.
        funcLenB = System.Text.Encoding.Default.GetByteCount(StrArg)

        Exit Function

L0:
        funcLenB = 0

    End Function

    ''/// <summary>
    ''/// Trim Space Character
    ''/// </summary>
    ''/// <remarks>Trim() -> 右と左の空白消し</remarks>
    Public Function funcTrim(ByVal hoVal As Object) As String

        Err.Clear()
        On Error GoTo L0

        ' Trims both ends after funcStr, so DBNull gives "".
        funcTrim = Trim(funcStr(hoVal))

        Exit Function

L0:
        funcTrim = ""

    End Function

    ''/// <summary>
    ''/// Mid
    ''/// </summary>
    Public Function funcMid(ByVal StrArg As String, ByVal arg1 As Integer, Optional ByVal arg2 As Object = Nothing, Optional ByVal hbTrim As Boolean = False) As String

        Err.Clear()
        On Error GoTo L0

        ' Positions are 1-based characters: funcMid("ABCDE", 2, 3) gives "BCD", and without arg2
        ' the rest from arg1 is returned. A start below 1 makes Mid throw and gives "".
        If IsNothing(arg2) Then
            funcMid = funcStr(Mid(StrArg, arg1))
        Else
            funcMid = funcStr(Mid(StrArg, arg1, arg2))
        End If

        If hbTrim = True Then
            funcMid = funcTrim(funcMid)
            Exit Function
        End If

        Exit Function

L0:
        funcMid = ""

    End Function


    ''/// <summary>
    ''/// Mid Byte
    ''/// </summary>
    Public Function funcMidB(ByVal StrArg As Object, ByVal arg1 As Integer, Optional ByVal arg2 As Object = Nothing) As String

        Err.Clear()
        On Error GoTo L0

        ' Without a length this branch counts arg1 in characters, not bytes, and trims the result.
        If IsNothing(arg2) Then

            funcMidB = funcTrim(Mid(funcStr(StrArg), arg1))

        ElseIf funcInt(arg2) > 0 Then

            Dim hbData() As Byte
            hbData = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(funcStr(StrArg))

            Dim hsWork As String
            ' The byte count is clamped to what remains after arg1. Example: a 10-byte string,
            ' arg1 = 8, arg2 = 5: 10 - 7 = 3 is below 5, so only 3 bytes are taken. The result is
            ' not padded when it runs short.
            If funcLenB(funcStr(StrArg)) - (arg1 - 1) < funcInt(arg2) Then
                hsWork = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(hbData, arg1 - 1, funcLenB(funcStr(StrArg)) - (arg1 - 1))
            Else
                hsWork = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(hbData, arg1 - 1, funcInt(arg2))
            End If

            ' A cut that splits a double-byte character decodes its lone first byte to more bytes
            ' than were taken, so the cut is not kept as is.
            ' One byte fewer is taken and a space is appended, so the result is still arg2 bytes
            ' wide. Example: arg2 = 3 gives 2 bytes plus a space.
            If System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(hsWork).Length > funcInt(arg2) Then
                funcMidB = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(hbData, arg1 - 1, funcInt(arg2) - 1) & " "
            Else
                funcMidB = funcStr(hsWork)
            End If

        Else

            ' A length of zero or less, or one that is not numeric, gives "".
            funcMidB = ""

        End If

        Exit Function

L0:
        funcMidB = ""

    End Function

    ''/// <summary>
    ''/// LeftB
    ''/// </summary>
    Public Function funcLeftB(ByVal StrArg As Object, ByVal arg1 As Integer) As String

        Err.Clear()
        On Error GoTo L0

        ' A width of zero or less gives "".
        If arg1 > 0 Then

            Dim hbData() As Byte
            hbData = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(funcStr(StrArg))

            Dim hsWork As String

            ' A string shorter than arg1 bytes is returned whole, without padding.
            If funcLenB(funcStr(StrArg)) < arg1 Then
                hsWork = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(hbData, 0, funcLenB(funcStr(StrArg)))
            Else
                hsWork = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(hbData, 0, arg1)
            End If

            ' Same rule as funcMidB. When the cut splits a character, arg1 - 1 bytes are taken and
            ' a space is appended, keeping the width at arg1 bytes. Example: arg1 = 5 gives 4 bytes
            ' plus a space.
            If System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(hsWork).Length > arg1 Then
                ' Example: "あい" is 4 bytes; with arg1 = 3 the cut splits "い", so 2 bytes are taken
                ' and the result is "あ ".
                funcLeftB = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(hbData, 0, arg1 - 1) & " "
            Else
                funcLeftB = funcStr(hsWork)
            End If

        Else

            funcLeftB = ""

        End If

        Exit Function

L0:
        funcLeftB = ""

    End Function

    ''/// <summary>
    ''/// RightB
    ''/// </summary>
    Public Function funcRightB(ByVal StrArg As Object, ByVal arg1 As Integer) As String

        Err.Clear()
        On Error GoTo L0

        If arg1 > 0 Then

            Dim hbData() As Byte
            hbData = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(funcStr(StrArg))

            Dim hsWork As String

            ' A string shorter than arg1 bytes is returned whole, taken from the start of the
            ' array.
            If funcLenB(funcStr(StrArg)) < arg1 Then
                hsWork = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(hbData, 0, funcLenB(funcStr(StrArg)))
            Else
                ' Takes the last arg1 bytes of the Shift_JIS array.
                hsWork = System.Text.Encoding.GetEncoding("Shift_JIS").GetString(hbData, hbData.Length - arg1, arg1)
            End If

            ' A cut that starts inside a double-byte character does not decode to the string's end.
            If Not funcStr(StrArg).EndsWith(hsWork, StringComparison.Ordinal) Then
                ' One byte fewer is taken from the end and a space is prefixed, keeping the width
                ' at arg1 bytes. Example: "あい" with arg1 = 3 gives " い".
                funcRightB = " " & System.Text.Encoding.GetEncoding("Shift_JIS").GetString(hbData, hbData.Length - (arg1 - 1), arg1 - 1)
            Else
                funcRightB = funcStr(hsWork)
            End If

        Else

            funcRightB = ""

        End If

        Exit Function

L0:
        funcRightB = ""

    End Function

    ''/// <summary>
    ''/// StrConv
    ''/// </summary>
    Public Function funcStrConv(ByVal StrArg As Object, ByVal flag As Object)

        Err.Clear()
        On Error GoTo L0

        ' The flag goes through funcInt, so a flag that is not numeric becomes 0. With no As
        ' clause the function returns Object.
        funcStrConv = StrConv(funcStr(StrArg), funcInt(flag))

        Exit Function

L0:
        funcStrConv = ""

    End Function

    ''/// <summary>
    ''/// UCase
    ''/// </summary>
    Public Function funcUCase(ByVal hv文字 As Object) As String

        ' Trims both ends before upper-casing, so "  abc " gives "ABC"; there is no error handler
        ' here.
        funcUCase = UCase(Trim(funcStr(hv文字)))

    End Function

    ''/// <summary>
    ''/// LCase
    ''/// </summary>
    Public Function funcLCase(ByVal hv文字 As Object) As String

        funcLCase = LCase(Trim(funcStr(hv文字)))

    End Function


    ''/// <summary>
    ''/// InStrB Byte
    ''/// </summary>
    Public Function funcInStrB(ByRef arg1 As Object, ByRef arg2 As Object, Optional ByRef arg3 As Object = Nothing) As Short

        ' With arg3 given, arg1 is a byte width: funcLeftB(arg2, arg1) is measured in characters
        ' and used as the start position for finding arg3 in arg2. Example: arg2 = "あいう", arg1 = 4
        ' gives "あい", so the search starts at character 2. Without arg3, arg1 is searched for
        ' arg2. UCase on both sides makes the search case-insensitive, and 0 means not found.
        If IsNothing(arg3) = False Then

            Dim StrLeft As Integer = Len(funcLeftB(arg2, arg1))
            funcInStrB = InStr(StrLeft, UCase(arg2), UCase(arg3))

        Else

            funcInStrB = InStr(UCase(arg1), UCase(arg2))

        End If

    End Function

    ''/// <summary>
    ''/// IniGet
    ''/// </summary>
    Public Function funcIniGet(ByVal hsSection As String, ByVal hsTag As String, ByVal hsFileName As String) As String

        ' The buffer holds 255 characters, and GetPrivateProfileString truncates longer values to
        ' fit.
        Dim hsString As New System.Text.StringBuilder(255)
        funcIniGet = ""

        ' An empty section, key or file name returns "" without calling the API.
        If hsSection = "" Or hsTag = "" Or hsFileName = "" Then
            Exit Function
        End If

        Dim Length As Integer
        Dim hsDef As String = ""
        ' The empty default means a missing key copies nothing and returns 0, so the result stays
        ' "".
        Length = GetPrivateProfileString(hsSection, hsTag, hsDef, hsString, hsString.Capacity, hsFileName)
        If Length > 0 Then
            funcIniGet = Trim(hsString.ToString)
        End If

    End Function


    ''/// <summary>
    ''/// IniPut Save
    ''/// </summary>
    Public Function funcIniPut(ByVal hsSection As String, ByVal hsTag As String, ByVal hsIni As String, ByVal hsFileName As String) As Integer

        ' With an empty section, key or file name the function exits returning Integer's default
        ' 0, the same value the API returns on failure.
        If hsSection = "" Or hsTag = "" Or hsFileName = "" Then
            Exit Function
        End If

        Return WritePrivateProfileString(hsSection, hsTag, hsIni, hsFileName)

    End Function

End Module
