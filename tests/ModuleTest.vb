''' <summary>The shared helpers that the jobs rest on: era dates, byte cuts and the record sort.</summary>
Public Class ModuleTest

    <Fact>
    Public Sub EraDatesAreReadAsDates()
        Assert.Equal(19890107, AppSetup.MoDate.func西暦("3640107"))
        Assert.False(AppSetup.MoDate.ckf和暦日付("H01.01.08"))
    End Sub

    <Fact>
    Public Sub ByteCutsKeepWholeCharacters()
        Assert.Equal("あ ", AppSetup.MoType.funcLeftB("あい", 3))
        Assert.Equal("い ", AppSetup.MoType.funcMidB("あいう", 3, 3))
        Assert.Equal(" い", AppSetup.MoType.funcRightB("あい", 3))
    End Sub

    <Fact>
    Public Sub SortKeepsRecordsWithEqualValues()
        Dim loRecords As Collection = funcRecords()
        AppSetup.MoCollCtl.subObjSort(loRecords, "値")
        Assert.Equal(New Object() {"B1", "A2", "C2"}, loRecords.Cast(Of Collection).Select(Function(r) r("名")).ToArray)
        loRecords = funcRecords()
        Fensario.MoCollCtl.subObjSort(loRecords, "値")
        Assert.Equal(New Object() {"B1", "A2", "C2"}, loRecords.Cast(Of Collection).Select(Function(r) r("名")).ToArray)
    End Sub

    ''' <summary>Records A2, B1, C2: the name, and the value after its letter.</summary>
    Private Function funcRecords() As Collection
        funcRecords = New Collection
        For Each lsRecord As String In {"A2", "B1", "C2"}
            funcRecords.Add(New Collection From {{lsRecord.Substring(1), "値"}, {lsRecord, "名"}})
        Next
    End Function

End Class
