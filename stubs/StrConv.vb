'========================================================================================================
'　Stand-in for one member of Mono's Visual Basic runtime, Strings.StrConv, compiled into Fensario off
'　Windows. Given Wide (or Narrow) with Hiragana (or Katakana), Mono's StrConv widens but leaves the
'　kana as they were: "ｽｽﾞｷ" gives "スズキ", where Windows gives "すずき". The name search needs
'　both at once. This widens or narrows first, then hands the rest to the runtime's own StrConv.
'========================================================================================================
Namespace Global.Fensario

    Module MoStrConv

        Public Function StrConv(ByVal str As String, ByVal Conversion As VbStrConv, Optional ByVal LocaleID As Integer = 0) As String
            Dim liWidth As VbStrConv = Conversion And (VbStrConv.Wide Or VbStrConv.Narrow)
            If liWidth <> VbStrConv.None Then str = Strings.StrConv(str, liWidth, LocaleID)
            If (Conversion And Not liWidth) = VbStrConv.None Then Return str
            Return Strings.StrConv(str, Conversion And Not liWidth, LocaleID)
        End Function

    End Module

End Namespace
