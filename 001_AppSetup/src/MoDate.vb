' Converts dates between Gregorian and Japanese era notations and does calendar arithmetic on
' dates held as yyyymmdd integers or formatted strings. The central routine func日付変換 parses one of
' twelve input layouts into year, month and day. It can then shift the date and move it into a
' fiscal year before working out the era and writing one of twelve output layouts. Most of the
' public wrappers below are fixed-parameter calls into it. The remaining helpers turn the integer
' into a Date through funcFormat and funcDate, then use DateAdd, DateDiff, Weekday or Format.
' Wrappers using On Error also reach their err label by falling through, so the value after the
' label is both the failure result and the result for zero or blank input.
Option Explicit On

Imports AppSetup.MoType

Module MoDate

    ''' <summary>
    ''' hiDateType picks the input layout (0 to 11) and hiChengType the output layout (0 to 11). An
    ''' input type outside that range leaves year, month and day at 0, and an output type outside it
    ''' returns an empty string. hsAddType Y, M or D (any case) adds hiAdd years, months or days.
    ''' hbZero True pads numbers with spaces and False with zeros. hbNenDo moves months before
    ''' hiNenDoM into the previous year.
    ''' </summary>
    Public Function func日付変換(hvDate As String,
                           ByVal hiDateType As Integer,
                           ByVal hiChengType As Integer,
                           Optional ByVal hsAddType As String = "",
                           Optional ByVal hiAdd As Integer = 0,
                           Optional ByVal hbZero As Boolean = True,
                           Optional ByVal hbNenDo As Boolean = False,
                           Optional ByVal hiNenDoM As Integer = 4) As String

        '            日付変換Date        :       日付型データ
        '                                        文    字 型
        '                                        整    数 型
        '         ++++++++++++++++++戻りデータ+++++++++++++++++++
        '         文    字 型         :           変換日付

        Dim viY, viM, viD As Integer
        Dim vsRet As String
        Dim vsGG As String = ""
        Dim vDateX As Date
        Dim viDate As Integer
        Dim vsMYMD As String = ""
        Dim vsMYMD1 As String = ""
        Dim vsMYMD2 As String = ""
        Dim vsMYMD3 As String = ""
        Dim vsEMPTY As String

        ' vsEMPTY is the pad prepended before every funcRightB cut, so hbZero True yields
        ' space-padded fields and False yields zero-padded ones.
        vsRet = "" : vsEMPTY = "0000"
        If hbZero = True Then vsEMPTY = "    "

        Select Case hiDateType
            Case 0                                      '0:Date型
                ' The Date input is parsed by CDate three times, and only its year, month and day
                ' are kept.
                viY = Year(CDate(hvDate))
                viM = Month(CDate(hvDate))
                viD = DateAndTime.Day(CDate(hvDate))
            Case 1                                      '1:西暦文字型[yyyymmdd]
                Dim vsWork3 As String
                ' Prefixing the zero template right-aligns a short string, so missing leading
                ' digits read as zero; the fixed positions below then pick out year, month and
                ' day.
                vsWork3 = funcRightB("00000000" & hvDate, 8)
                viY = funcLng(funcMidB(vsWork3, 1, 4))
                viM = funcLng(funcMidB(vsWork3, 5, 2))
                viD = funcLng(funcMidB(vsWork3, 7, 2))
            Case 2                                      '2:西暦文字型[yyyy/mm/dd]
                Dim vsWork3 As String
                vsWork3 = funcRightB("0000/00/00" & hvDate, 10)
                viY = funcLng(funcMidB(vsWork3, 1, 4))
                viM = funcLng(funcMidB(vsWork3, 6, 2))
                viD = funcLng(funcMidB(vsWork3, 9, 2))
            Case 3                                      '3:西暦文字型[yyyy.mm.dd]
                Dim vsWork3 As String
                vsWork3 = funcRightB("0000.00.00" & hvDate, 10)
                viY = funcLng(funcMidB(vsWork3, 1, 4))
                viM = funcLng(funcMidB(vsWork3, 6, 2))
                viD = funcLng(funcMidB(vsWork3, 9, 2))
            Case 4                                      '4:西暦文字型[yyyy年mm月dd日]
                Dim vsWork3 As String
                vsWork3 = funcRightB("0000年00月00日" & hvDate, 14)
                viY = funcLng(funcMidB(vsWork3, 1, 4))
                viM = funcLng(funcMidB(vsWork3, 6, 2))
                viD = funcLng(funcMidB(vsWork3, 9, 2))
            Case 5                                      '5:和暦文字型[gyymmdd]
                Dim vsWork3 As String
                vsWork3 = funcRightB("0000000" & hvDate, 7)
                vsGG = funcStr(funcMidB(vsWork3, 1, 1))
                viY = funcLng(funcMidB(vsWork3, 2, 2))
                viM = funcLng(funcMidB(vsWork3, 4, 2))
                viD = funcLng(funcMidB(vsWork3, 6, 2))
            Case 6                                      '6:和暦文字型[g yymmdd]
                Dim vsWork3 As String
                ' Layouts 6 to 8 pad the era slot with a space, so input without an era character
                ' leaves vsGG without a recognised era code and no era is applied below.
                vsWork3 = funcRightB(" 000000" & hvDate, 7)
                vsGG = funcStr(funcMidB(vsWork3, 1, 1))
                viY = funcLng(funcMidB(vsWork3, 2, 2))
                viM = funcLng(funcMidB(vsWork3, 4, 2))
                viD = funcLng(funcMidB(vsWork3, 6, 2))
            Case 7                                      '7:和暦文字型[g yy/mm/dd]
                Dim vsWork3 As String
                vsWork3 = funcRightB(" 00/00/00" & hvDate, 9)
                vsGG = funcStr(funcMidB(vsWork3, 1, 1))
                viY = funcLng(funcMidB(vsWork3, 2, 2))
                viM = funcLng(funcMidB(vsWork3, 5, 2))
                viD = funcLng(funcMidB(vsWork3, 8, 2))
            Case 8                                      '8:和暦文字型[g yy.mm.dd]
                Dim vsWork3 As String
                vsWork3 = funcRightB(" 00.00.00" & hvDate, 9)
                vsGG = funcStr(funcMidB(vsWork3, 1, 1))
                viY = funcLng(funcMidB(vsWork3, 2, 2))
                viM = funcLng(funcMidB(vsWork3, 5, 2))
                viD = funcLng(funcMidB(vsWork3, 8, 2))
            Case 9                                      '9:和暦文字型[gg yy年mm月dd日]
                ' The input length decides between a two-digit and a one-digit era year; the else
                ' template shifts month and day one position left to match.
                If funcLenB(hvDate) = 11 Then
                    Dim vsWork3 As String
                    vsWork3 = funcRightB("　　00年00月00日" & hvDate, 16)
                    vsGG = funcStr(funcMidB(vsWork3, 1, 2))
                    viY = funcLng(funcMidB(vsWork3, 3, 2))
                    viM = funcLng(funcMidB(vsWork3, 6, 2))
                    viD = funcLng(funcMidB(vsWork3, 9, 2))
                Else
                    Dim vsWork3 As String
                    vsWork3 = funcRightB("　　　年00月00日" & hvDate, 16)
                    vsGG = funcStr(funcMidB(vsWork3, 1, 2))
                    viY = funcLng(funcMidB(vsWork3, 3, 1))
                    viM = funcLng(funcMidB(vsWork3, 5, 2))
                    viD = funcLng(funcMidB(vsWork3, 8, 2))
                End If
            Case 10                                     '10:和暦文字型[g 0 yy年mm月dd日]
                ' Same two-digit versus one-digit year split as layout 9, keyed here on a length
                ' of 10.
                If funcLenB(hvDate) = 10 Then
                    Dim vsWork3 As String
                    vsWork3 = funcRightB("　00年00月00日" & hvDate, 14)
                    vsGG = funcStr(funcMidB(vsWork3, 1, 1))
                    viY = funcLng(funcMidB(vsWork3, 2, 2))
                    viM = funcLng(funcMidB(vsWork3, 5, 2))
                    viD = funcLng(funcMidB(vsWork3, 8, 2))
                Else
                    Dim vsWork3 As String
                    vsWork3 = funcRightB("　　年00月00日" & hvDate, 14)
                    vsGG = funcStr(funcMidB(vsWork3, 1, 1))
                    viY = funcLng(funcMidB(vsWork3, 2, 1))
                    viM = funcLng(funcMidB(vsWork3, 4, 2))
                    viD = funcLng(funcMidB(vsWork3, 7, 2))
                End If
            Case 11                                     '11:和暦文字型[g 0 yy.mm.dd]
                ' Same split again, keyed on a length of 9.
                If funcLenB(hvDate) = 9 Then
                    Dim vsWork3 As String
                    vsWork3 = funcRightB("　00.00.00" & hvDate, 10)
                    vsGG = funcStr(funcMidB(vsWork3, 1, 1))
                    viY = funcLng(funcMidB(vsWork3, 2, 2))
                    viM = funcLng(funcMidB(vsWork3, 5, 2))
                    viD = funcLng(funcMidB(vsWork3, 8, 2))
                Else
                    Dim vsWork3 As String
                    vsWork3 = funcRightB("　　.00.00" & hvDate, 10)
                    vsGG = funcStr(funcMidB(vsWork3, 1, 1))
                    viY = funcLng(funcMidB(vsWork3, 2, 1))
                    viM = funcLng(funcMidB(vsWork3, 4, 2))
                    viD = funcLng(funcMidB(vsWork3, 7, 2))
                End If
        End Select

        ' Era codes are decoded only for the Japanese input layouts; an unrecognised code leaves
        ' viY as the raw era year.
        If hiDateType >= 5 Then
            Select Case funcUCase(vsGG)
                Case "1", "M", "明治", "明"                 '明治
                    ' Era year 0 maps to the era's first year; otherwise the result is base plus
                    ' era year. H with year 5 gives 1988 + 5 = 1993, and S with 0 gives 1926.
                    If viY = 0 Then viY = 1868 Else viY = 1867 + viY
                Case "2", "T", "大正", "大"                 '大正
                    If viY = 0 Then viY = 1912 Else viY = 1911 + viY
                Case "3", "S", "昭和", "昭"                 '昭和
                    If viY = 0 Then viY = 1926 Else viY = 1925 + viY
                Case "4", "H", "平成", "平"                 '平成
                    If viY = 0 Then viY = 1989 Else viY = 1988 + viY
            End Select
        End If

        ' The shift runs on the Gregorian year after era decoding, so it crosses era boundaries
        ' freely. DateAdd keeps the day valid, so one month added to 2024/01/31 gives 2024/02/29.
        Select Case funcUCase(hsAddType)
            Case "Y"
                vDateX = funcDate(viY & "/" & viM & "/" & viD)
                vDateX = DateAdd(DateInterval.Year, funcDbl(hiAdd), vDateX)
                viY = Year(vDateX) : viM = Month(vDateX) : viD = DateAndTime.Day(vDateX)
            Case "M"
                vDateX = funcDate(viY & "/" & viM & "/" & viD)
                vDateX = DateAdd(DateInterval.Month, funcDbl(hiAdd), vDateX)
                viY = Year(vDateX) : viM = Month(vDateX) : viD = DateAndTime.Day(vDateX)
            Case "D"
                vDateX = funcDate(viY & "/" & viM & "/" & viD)
                vDateX = DateAdd(DateInterval.Day, funcDbl(hiAdd), vDateX)
                viY = Year(vDateX) : viM = Month(vDateX) : viD = DateAndTime.Day(vDateX)
        End Select

        ' The fiscal shift happens before viDate is built, so the era chosen below and every
        ' output layout use the shifted year. With hiNenDoM 4, 2024/03/15 becomes 2023/03/15.
        If hbNenDo = True Then
            If viM < hiNenDoM Then viY = viY - 1
        End If

        ' Packing the date into yyyymmdd lets the era start dates be compared as plain integers.
        viDate = viY * 10000 + viM * 100 + viD

        ' The branches run newest era first, so each date lands in the first era whose start it
        ' reaches. A date before 18680908 leaves all four era strings empty, and the Japanese
        ' outputs then begin directly with month and day.
        If viDate >= 19890108 Then
            vsMYMD1 = "平"
            vsMYMD2 = "平成"
            vsMYMD3 = "H"
            vsMYMD = "4"
            ' Only the kanji forms get 元 in the era's first year; the digit and letter forms still
            ' carry the year number 1, padded per hbZero. For 2024 the year number is 2024 - 1988
            ' = 36.
            If viY = 1989 Then
                vsMYMD1 = vsMYMD1 & "元"
                vsMYMD2 = vsMYMD2 & "元"
                vsMYMD3 = vsMYMD3 & funcRightB(vsEMPTY & funcStr(viY - 1988), 2)
                vsMYMD = vsMYMD & funcRightB(vsEMPTY & funcStr(viY - 1988), 2)
            Else
                vsMYMD1 = vsMYMD1 & funcRightB(vsEMPTY & funcStr(viY - 1988), 2)
                vsMYMD2 = vsMYMD2 & funcRightB(vsEMPTY & funcStr(viY - 1988), 2)
                vsMYMD3 = vsMYMD3 & funcRightB(vsEMPTY & funcStr(viY - 1988), 2)
                vsMYMD = vsMYMD & funcRightB(vsEMPTY & funcStr(viY - 1988), 2)
            End If
        ElseIf viDate >= 19261225 Then
            ' Same four strings as the branch above, offset by 1925, so 1950 gives 25.
            vsMYMD1 = "昭"
            vsMYMD2 = "昭和"
            vsMYMD3 = "S"
            vsMYMD = "3"
            If viY = 1926 Then
                vsMYMD1 = vsMYMD1 & "元"
                vsMYMD2 = vsMYMD2 & "元"
                vsMYMD3 = vsMYMD3 & funcRightB(vsEMPTY & funcStr(viY - 1925), 2)
                vsMYMD = vsMYMD & funcRightB(vsEMPTY & funcStr(viY - 1925), 2)
            Else
                vsMYMD1 = vsMYMD1 & funcRightB(vsEMPTY & funcStr(viY - 1925), 2)
                vsMYMD2 = vsMYMD2 & funcRightB(vsEMPTY & funcStr(viY - 1925), 2)
                vsMYMD3 = vsMYMD3 & funcRightB(vsEMPTY & funcStr(viY - 1925), 2)
                vsMYMD = vsMYMD & funcRightB(vsEMPTY & funcStr(viY - 1925), 2)
            End If
        ElseIf viDate >= 19120730 Then
            ' Same pattern, offset by 1911.
            vsMYMD1 = "大"
            vsMYMD2 = "大正"
            vsMYMD3 = "T"
            vsMYMD = "2"
            If viY = 1912 Then
                vsMYMD1 = vsMYMD1 & "元"
                vsMYMD2 = vsMYMD2 & "元"
                vsMYMD3 = vsMYMD3 & funcRightB(vsEMPTY & funcStr(viY - 1911), 2)
                vsMYMD = vsMYMD & funcRightB(vsEMPTY & funcStr(viY - 1911), 2)
            Else
                vsMYMD1 = vsMYMD1 & funcRightB(vsEMPTY & funcStr(viY - 1911), 2)
                vsMYMD2 = vsMYMD2 & funcRightB(vsEMPTY & funcStr(viY - 1911), 2)
                vsMYMD3 = vsMYMD3 & funcRightB(vsEMPTY & funcStr(viY - 1911), 2)
                vsMYMD = vsMYMD & funcRightB(vsEMPTY & funcStr(viY - 1911), 2)
            End If
        ElseIf viDate >= 18680908 Then
            ' Same pattern, offset by 1867.
            vsMYMD1 = "明"
            vsMYMD2 = "明治"
            vsMYMD3 = "M"
            vsMYMD = "1"
            If viY = 1868 Then
                vsMYMD1 = vsMYMD1 & "元"
                vsMYMD2 = vsMYMD2 & "元"
                vsMYMD3 = vsMYMD3 & funcRightB(vsEMPTY & funcStr(viY - 1867), 2)
                vsMYMD = vsMYMD & funcRightB(vsEMPTY & funcStr(viY - 1867), 2)
            Else
                vsMYMD1 = vsMYMD1 & funcRightB(vsEMPTY & funcStr(viY - 1867), 2)
                vsMYMD2 = vsMYMD2 & funcRightB(vsEMPTY & funcStr(viY - 1867), 2)
                vsMYMD3 = vsMYMD3 & funcRightB(vsEMPTY & funcStr(viY - 1867), 2)
                vsMYMD = vsMYMD & funcRightB(vsEMPTY & funcStr(viY - 1867), 2)
            End If
        End If

        vsRet = ""

        ' vsMYMD feeds output 5, vsMYMD3 feeds outputs 6 to 8, vsMYMD2 feeds 9, and vsMYMD1 feeds
        ' 10 and 11.
        Select Case hiChengType
            Case 0                                  '変換西暦
                ' The Date that funcDate builds is converted implicitly to the String return
                ' value.
                vsRet = funcDate(viY & "/" & viM & "/" & viD)
            Case 1
                '西暦選択型[yyyymmdd]
                vsRet = funcRightB(vsEMPTY & funcStr(viY), 4) & funcRightB(vsEMPTY & funcStr(viM), 2) & funcRightB(vsEMPTY & funcStr(viD), 2)
            Case 2
                '西暦選択型[yyyy/mm/dd]
                vsRet = funcRightB(vsEMPTY & funcStr(viY), 4) & "/" & funcRightB(vsEMPTY & funcStr(viM), 2) & "/" & funcRightB(vsEMPTY & funcStr(viD), 2)
            Case 3
                '西暦選択型[yyyy.mm.dd]
                vsRet = funcRightB(vsEMPTY & funcStr(viY), 4) & "." & funcRightB(vsEMPTY & funcStr(viM), 2) & "." & funcRightB(vsEMPTY & funcStr(viD), 2)
            Case 4
                '西暦選択型[yyyy年mm月dd日]
                vsRet = funcRightB(vsEMPTY & funcStr(viY), 4) & "年" & funcRightB(vsEMPTY & funcStr(viM), 2) & "月" & funcRightB(vsEMPTY & funcStr(viD), 2) & "日"
            ' The leading digit is the era code, from the same 1 to 4 table that the input side
            ' decodes.
            Case 5
                '和暦選択型[gymmdd]
                vsRet = vsMYMD & funcRightB(vsEMPTY & funcStr(viM), 2) & funcRightB(vsEMPTY & funcStr(viD), 2)
            Case 6
                '和暦選択型[g0yymmdd]
                vsRet = vsMYMD3 & funcRightB(vsEMPTY & funcStr(viM), 2) & funcRightB(vsEMPTY & funcStr(viD), 2)
            Case 7
                '和暦選択型[g0yy/mm/dd]
                vsRet = vsMYMD3 & "/" & funcRightB(vsEMPTY & funcStr(viM), 2) & "/" & funcRightB(vsEMPTY & funcStr(viD), 2)
            Case 8
                '和暦選択型[g0yy.mm.dd]
                vsRet = vsMYMD3 & "." & funcRightB(vsEMPTY & funcStr(viM), 2) & "." & funcRightB(vsEMPTY & funcStr(viD), 2)
            Case 9
                '和暦選択型[ggyy年mm月dd日]
                vsRet = vsMYMD2 & "年" & funcRightB(vsEMPTY & funcStr(viM), 2) & "月" & funcRightB(vsEMPTY & funcStr(viD), 2) & "日"
            Case 10
                '和暦選択型[g0yy年mm月dd日]
                vsRet = vsMYMD1 & "年" & funcRightB(vsEMPTY & funcStr(viM), 2) & "月" & funcRightB(vsEMPTY & funcStr(viD), 2) & "日"
            Case 11
                '和暦選択型[g0yy.mm.dd]
                vsRet = vsMYMD1 & "." & funcRightB(vsEMPTY & funcStr(viM), 2) & "." & funcRightB(vsEMPTY & funcStr(viD), 2)
        End Select

        Return vsRet

    End Function

    ''' <summary>
    ''' Formats a Gregorian year, year-month or full date in dotted form, cut to the precision
    ''' given. A value under 100000 is a year and becomes yyyy0101; a value under 10000000 is a
    ''' yyyymm and becomes yyyymm01. The leading 4 or 7 positions of the dotted, space-padded result
    ''' are kept. Invalid input falls through to the label and returns an empty string.
    ''' </summary>
    Public Function func西暦編集1(hv西暦 As Object) As String
        '変換西暦[yyyy.mm.dd]
        On Error GoTo err
        ' ckf西暦日付 returns False for a valid date, so only valid input is formatted.
        If ckf西暦日付(funcLng(hv西暦)) = False Then
            If funcLng(hv西暦) < 100000 Then
                Return funcLeftB(funcStr(AppSetup.MoDate.func日付変換(funcLng(hv西暦) * 10000 + 101 & "", 1, 3, "", 0, True, False)), 4)
            ElseIf funcLng(hv西暦) < 10000000 Then
                Return funcLeftB(funcStr(AppSetup.MoDate.func日付変換(funcLng(hv西暦) * 100 + 1 & "", 1, 3, "", 0, True, False)), 7)
            Else
                Return funcStr(AppSetup.MoDate.func日付変換(funcLng(hv西暦) & "", 1, 3, "", 0, True, False))
            End If
        End If
err:
        Return ""
    End Function

    ''' <summary>
    ''' Any nonzero numeric value passes the check. The text itself, not its numeric form, is parsed
    ''' as layout 1 and returned with era name, year and kanji separators.
    ''' </summary>
    Public Function func西暦編集3(hv西暦 As Object) As String
        '変換和暦[ggyy年mm月dd日]
        On Error GoTo err
        If funcLng(hv西暦) Then
            Return funcStr(AppSetup.MoDate.func日付変換(CStr(hv西暦), 1, 9, "", 0, True, False))
        End If
err:
        Return ""
    End Function

    ''' <summary>
    ''' Reverses the space-padded dotted output: "2024. 3. 1" loses its dots to become "2024 3 1",
    ''' and its spaces become zeros, giving 20240301.
    ''' </summary>
    Public Function func西暦編集(hv西暦 As String) As Integer
        '変換西暦[yyyymmdd]
        On Error GoTo err
        Return funcLng(Replace(Replace(hv西暦, ".", ""), " ", "0"))
err:
        Return 0
    End Function

    ''' <summary>
    ''' Returns the date shifted into a fiscal year starting in June, as a yyyymmdd integer. January
    ''' to May belong to the previous year, so 20240315 gives 20230315. A bare year becomes yyyy0601
    ''' and keeps its year.
    ''' </summary>
    Public Function func西暦年度1(hv西暦 As Object) As Integer
        On Error GoTo err
        If funcLng(hv西暦) Then
            Dim viWork As Integer
            viWork = funcLng(hv西暦)
            If viWork < 100000 Then
                viWork = viWork * 10000 + 601
            ElseIf viWork < 10000000 Then
                viWork = viWork * 100 + 1
            End If
            ' viWork is an Integer converted implicitly to the String parameter. hbZero False
            ' keeps the output zero-padded so that funcLng can read it.
            Return funcLng(AppSetup.MoDate.func日付変換(viWork, 1, 1, "", 0, False, True, 6))
        End If
err:
        Return 0
    End Function

    ''' <summary>
    ''' Same June fiscal shift as func西暦年度1, but the input is the g yy.mm.dd era layout.
    ''' </summary>
    Public Function func西暦年度2(hv和暦 As Object) As Integer
        On Error GoTo err
        If funcTrim(hv和暦) <> "" Then
            Return funcLng(AppSetup.MoDate.func日付変換(funcTrim(hv和暦), 8, 1, "", 0, False, True, 6))
        End If
err:
        Return 0
    End Function

    ''' <summary>
    ''' Reads the gyymmdd era layout and returns the Gregorian date as a yyyymmdd integer; hiNenDoM
    ''' has no effect because hbNenDo is False.
    ''' </summary>
    Public Function func西暦(hv和暦 As Object) As Integer
        On Error GoTo err
        If funcTrim(hv和暦) <> "" Then
            Return funcLng(AppSetup.MoDate.func日付変換(funcTrim(hv和暦), 5, 1, "", 0, False, False, 4))
        End If
err:
        Return 0
    End Function

    ''' <summary>
    ''' Inverse of func西暦: 20240315 becomes era digit 4, year 36, month 03 and day 15, returned as
    ''' 4360315.
    ''' </summary>
    Public Function func和暦(hv西暦 As Object) As Integer
        On Error GoTo err
        If funcLng(hv西暦) Then
            Return funcLng(AppSetup.MoDate.func日付変換(funcLng(hv西暦), 1, 5, "", 0, False, False, 4))
        End If
err:
        Return 0
    End Function

    ''' <summary>
    ''' Returns True when the value is not a usable date. Zero input and errors reach the label, and
    ''' the comparison is True when funcDate yields Date.FromOADate(0), the value this module treats
    ''' as a failed parse. Year-only and year-month values are completed to the first of January or
    ''' of the month, as in func西暦編集1.
    ''' </summary>
    Public Function ckf西暦日付(hv西暦 As Object) As Boolean
        '西暦日付チェック
        On Error GoTo err
        If funcLng(hv西暦) Then
            If funcLng(hv西暦) < 100000 Then
                Return funcDate(Format(funcLng(hv西暦) * 10000 + 101, "0000/00/00")) = Date.FromOADate(0)
            ElseIf funcLng(hv西暦) < 10000000 Then
                Return funcDate(Format(funcLng(hv西暦) * 100 + 1, "0000/00/00")) = Date.FromOADate(0)
            Else
                Return funcDate(Format(funcLng(hv西暦), "0000/00/00")) = Date.FromOADate(0)
            End If
        End If
err:
        Return True
    End Function

    Public Function ckf和暦日付(hv和暦 As Object) As Boolean
        '和暦日付チェック
        On Error GoTo err
        If funcTrim(hv和暦) <> "" Then
            ' Exit Function returns the Boolean default False, which happens only when the g
            ' yy.mm.dd text converts to a nonzero date; blank input and errors return True.
            If funcLng(AppSetup.MoDate.func日付変換(funcStr(hv和暦), 8, 1, "", 0, False, False, 4)) Then Exit Function
            Return True
        End If
err:
        Return True
    End Function

    ''' <summary>
    ''' Output layout 8: the era letter with a two-digit year, then dotted month and day,
    ''' space-padded.
    ''' </summary>
    Public Function func和暦編集1(hv西暦 As Object) As String
        '変換和暦[g0yy.mm.dd]
        On Error GoTo err
        If funcLng(hv西暦) Then
            Return funcStr(AppSetup.MoDate.func日付変換(funcLng(hv西暦) & "", 1, 8, "", 0, True, False))
        End If
err:
        Return ""
    End Function

    ''' <summary>
    ''' Output layout 11: the single-kanji era, with 元 in the era's first year, then dotted month
    ''' and day.
    ''' </summary>
    Public Function func和暦編集2(hv西暦 As Object) As String
        '変換和暦[g 0 yy.mm.dd]
        On Error GoTo err
        If funcLng(hv西暦) Then
            Return funcStr(AppSetup.MoDate.func日付変換(funcLng(hv西暦) & "", 1, 11, "", 0, True, False))
        End If
err:
        Return ""
    End Function

    ''' <summary>
    ''' Output layout 9: the two-kanji era name and year, then month and day with kanji separators.
    ''' </summary>
    Public Function func和暦編集3(hv西暦 As Object) As String
        '変換和暦[gg yy年mm月dd日]
        On Error GoTo err
        If funcLng(hv西暦) Then
            Return funcStr(AppSetup.MoDate.func日付変換(funcLng(hv西暦) & "", 1, 9, "", 0, True, False))
        End If
err:
        Return ""
    End Function

    ''' <summary>
    ''' Values above 999912 are taken as yyyymmdd and cut to yyyymm, and day 01 is appended, so
    ''' 20240315 and 202403 both give 20240301. The date is not validated.
    ''' </summary>
    Public Function func月初日取得(hv西暦 As Object) As Integer
        Dim viYM As Integer
        If funcLng(hv西暦) > 999912 Then
            viYM = funcLng(hv西暦) \ 100
        Else
            viYM = funcLng(hv西暦)
        End If
        Return viYM * 100 + 1
    End Function

    Public Function func月末日取得(hv西暦 As Object) As Integer
        '月末日付を求める関数(Function)
        Dim vdDATE As Date
        Dim viYM As Integer
        viYM = funcLng(hv西暦)
        If viYM > 999912 Then viYM = viYM \ 100
        ' The backslash makes the slash literal rather than the culture's date separator, so
        ' 202402 becomes "2024/02" and then "2024/02/01".
        vdDATE = funcDate(funcFormat(viYM, "0000\/00") & "/01")
        ' A failed parse shows up as Date.FromOADate(0) and is reported as 0.
        If vdDATE = Date.FromOADate(0) Then Return 0
        ' Adding a month and stepping back one day lands on the last day of the month, so 202402
        ' gives 20240229.
        func月末日取得 = funcLng(funcFormat(DateAdd(DateInterval.Day,
                                     -1, DateAdd(DateInterval.Month,
                                     1, vdDATE)), "yyyyMMdd"))
    End Function


    ''' <summary>
    ''' Returns end minus start in days, which is negative when the end is earlier; either value
    ''' being zero returns 0.
    ''' </summary>
    Public Function func期間日数取得(hv開始西暦 As Object, hv終了西暦 As Object) As Integer
        '期間日数を求める関数(Function)
        Dim vdKaishi As Date
        Dim vdShuryo As Date
        On Error GoTo err
        If funcLng(hv開始西暦) AndAlso funcLng(hv終了西暦) Then
            vdKaishi = funcDate(funcFormat(hv開始西暦, "0000\/00\/00"))
            vdShuryo = funcDate(funcFormat(hv終了西暦, "0000\/00\/00"))
            func期間日数取得 = DateDiff("d", vdKaishi, vdShuryo, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            ' Exit Function stops the fall-through into err from replacing the result with 0.
            Exit Function
        End If
err:
        Return 0
    End Function

    ''' <summary>
    ''' DateDiff with m counts month boundaries crossed, not whole months, so 20240131 to 20240201
    ''' gives 1.
    ''' </summary>
    Public Function func期間月数取得(hv開始西暦 As Object, hv終了西暦 As Object) As Integer
        '期間月数を求める関数(Function)
        Dim vdKaishi As Date
        Dim vdShuryo As Date
        On Error GoTo err
        If funcLng(hv開始西暦) AndAlso funcLng(hv終了西暦) Then
            vdKaishi = funcDate(funcFormat(hv開始西暦, "0000\/00\/00"))
            vdShuryo = funcDate(funcFormat(hv終了西暦, "0000\/00\/00"))
            func期間月数取得 = DateDiff("m", vdKaishi, vdShuryo, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            Exit Function
        End If
err:
        Return 0
    End Function

    ''' <summary>
    ''' Both the date and the offset must be nonzero, so an offset of 0 returns 0 rather than the
    ''' date. The yyyyMMdd string is converted implicitly to Integer.
    ''' </summary>
    Public Function func日付増減(hv西暦 As Object, hv増減数 As Object) As Integer
        Dim vdDate As Date

        On Error GoTo err
        If funcLng(hv西暦) AndAlso funcLng(hv増減数) Then
            vdDate = funcDate(funcFormat(hv西暦, "0000\/00\/00"))
            Return funcFormat(DateAdd("d", funcLng(hv増減数), vdDate), "yyyyMMdd")
        End If
err:
        Return 0
    End Function

    ''' <summary>
    ''' Month version of func日付増減; DateAdd clamps the day, so 20240131 plus 1 gives 20240229.
    ''' </summary>
    Public Function func月増減(hv西暦 As Object, hv増減数 As Object) As Integer
        Dim vdDate As Date

        On Error GoTo err
        If funcLng(hv西暦) AndAlso funcLng(hv増減数) Then
            vdDate = funcDate(funcFormat(hv西暦, "0000\/00\/00"))
            Return funcFormat(DateAdd("m", funcLng(hv増減数), vdDate), "yyyyMMdd")
        End If
err:
        Return 0
    End Function

    Public Function func曜日取得(hv西暦 As Object) As Integer
        Dim vdDate As Date

        On Error GoTo err
        If funcLng(hv西暦) Then
            vdDate = funcDate(funcFormat(hv西暦, "0000\/00\/00"))
            ' With Sunday as the first day, Weekday returns 1 for Sunday through 7 for Saturday.
            Return Weekday(vdDate, FirstDayOfWeek.Sunday)
        End If
err:
        Return 0
    End Function

    Public Function func曜日漢字(hv西暦 As Object) As String
        Dim vdDate As Date

        On Error GoTo err
        If funcLng(hv西暦) Then
            vdDate = funcDate(funcFormat(hv西暦, "0000\/00\/00"))
            ' dddd gives the full weekday name in the current culture's language.
            Return Format(vdDate, "dddd")
        End If
err:
        Return ""
    End Function

    Public Function func年齢取得(hv基準西暦 As Object, hv誕生日西暦 As Object) As Integer
        '年齢を求める関数(Function)
        Dim vd基準西暦 As Date
        Dim vd誕生日 As Date
        On Error GoTo err
        If funcLng(hv基準西暦) AndAlso funcLng(hv誕生日西暦) Then
            vd基準西暦 = funcDate(funcFormat(hv基準西暦, "0000\/00\/00"))
            vd誕生日 = funcDate(funcFormat(hv誕生日西暦, "0000\/00\/00"))
            ' DateDiff by year counts calendar-year boundaries and ignores month and day, so a
            ' birth date of 20001231 and a base date of 20010101 give 1.
            Return DateDiff(DateInterval.Year, vd誕生日, vd基準西暦, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
        End If
err:
        Return 0
    End Function

End Module
