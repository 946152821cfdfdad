Imports System.IO

Public Class IniTest

    <Fact>
    Public Sub IniPutThenGetReadsTheValueBack()
        Dim lsFile As String = Path.Combine(Path.GetTempPath(), "IniTest.INI")
        File.Delete(lsFile)
        AppSetup.MoType.funcIniPut("FORM", "TITLE", "資産管理", lsFile)
        AppSetup.MoType.funcIniPut("LISENCE", "DATE", "2026/12/01", lsFile)
        ' A second write to the same section and key replaces the value, so the read below gives
        ' the newer title.
        AppSetup.MoType.funcIniPut("FORM", "TITLE", "新しい題", lsFile)

        Assert.Equal("新しい題", AppSetup.MoType.funcIniGet("FORM", "TITLE", lsFile))
        ' Section and key are found regardless of case.
        Assert.Equal("2026/12/01", AppSetup.MoType.funcIniGet("lisence", "date", lsFile))
        Assert.Equal("", AppSetup.MoType.funcIniGet("FORM", "NONE", lsFile))
        ' A missing key and a missing file both read as an empty string.
        Assert.Equal("", AppSetup.MoType.funcIniGet("FORM", "TITLE", lsFile & ".missing"))
    End Sub

End Class
