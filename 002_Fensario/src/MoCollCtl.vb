''' <summary>
''' Stores, reads, locates and deletes Collection items by string key or 1-based index, and nests
''' child collections inside a parent under a name. Lookup failures are trapped inside each routine,
''' so reads fall back to an empty string or a fresh child collection. subColSet and funcColGet can
''' convert values through helpers chosen by a VariantType code. subObjSort combines subObjGet,
''' funcColGet and subColDel to reorder a parent's child collections by one named field.
''' </summary>
Module MoCollCtl


    Sub subColSet(ByRef hoCol As Collection, hvData As Object, hvName As Object, Optional hvType As Object = Nothing)
        On Error GoTo Error_Handle
        ' Removing an existing key first turns Add into a replace, and the replaced item moves to
        ' the end because Add appends.
        If hoCol.Contains(funcStr(hvName)) Then
            hoCol.Remove(funcStr(hvName))
        End If

        ' Codes not listed, such as Boolean, store hvData unchanged.
        If IsNothing(hvType) = False Then
            Select Case hvType
                Case VariantType.Short
                    hoCol.Add(funcInt(hvData), funcStr(hvName))
                Case VariantType.Integer
                    hoCol.Add(funcLng(hvData), funcStr(hvName))
                Case vbSingle
                    hoCol.Add(funcSng(hvData), funcStr(hvName))
                Case vbDouble
                    hoCol.Add(funcDbl(hvData), funcStr(hvName))
                Case VariantType.Decimal
                    hoCol.Add(funcCur(hvData), funcStr(hvName))
                Case vbDate
                    hoCol.Add(funcDate(hvData), funcStr(hvName))
                Case vbString
                    hoCol.Add(funcStr(hvData), funcStr(hvName))
                Case vbObject
                    hoCol.Add(funcVar(hvData), funcStr(hvName))
                Case vbByte
                    hoCol.Add(funcByte(hvData), funcStr(hvName))
                Case Else
                    hoCol.Add(hvData, funcStr(hvName))
            End Select
        Else
            hoCol.Add(hvData, funcStr(hvName))
        End If


Error_Handle:
    End Sub

    ''' <summary>汎用コレクション要素取得</summary>
    ''' <param name="hoCol">汎用コレクション</param>
    ''' <param name="hvName">名前（省略可）</param>
    ''' <param name="hvIndex">インデックス（省略可）</param>
    ''' <param name="hvType">戻り値の型（省略可）</param>
    ''' <returns>hvName に対応する hoCol 中の要素</returns>
    Function funcColGet(hoCol As Collection, _
        Optional hvName As Object = Nothing, _
        Optional hvIndex As Object = Nothing, _
        Optional hvType As Object = Nothing) As Object

        On Error GoTo ErrorHandle
        ' The result stays "" when neither argument is given or a lookup fails, because a failed
        ' lookup jumps straight to ErrorHandle. When both arguments are given, the index lookup
        ' runs second and wins.
        funcColGet = ""

        If IsNothing(hvName) = False Then
            funcColGet = hoCol(funcStr(hvName))
        End If

        If IsNothing(hvIndex) = False Then
            funcColGet = hoCol(funcLng(hvIndex))
        End If

ErrorHandle:
        If IsDBNull(funcColGet) Or IsNothing(funcColGet) Then
            funcColGet = ""
        End If

        If IsNothing(hvType) = False Then
            Select Case hvType
                Case VariantType.Short
                    Return funcInt(funcColGet)
                Case VariantType.Integer
                    Return funcLng(funcColGet)
                Case vbSingle
                    Return funcSng(funcColGet)
                Case vbDouble
                    Return funcDbl(funcColGet)
                Case VariantType.Decimal
                    Return funcCur(funcColGet)
                Case vbDate
                    Return funcDate(funcColGet)
                Case vbString
                    Return funcStr(funcColGet)
                Case vbObject
                    Return funcVar(funcColGet)
                Case vbByte
                    Return funcByte(funcColGet)
                Case Else
                    Return funcColGet
            End Select
        Else
            Return funcColGet
        End If

    End Function

    ''' <summary>汎用コレクション内の名前から要素番号の取得</summary>
    ''' <param name="hoCol">汎用コレクション</param>
    ''' <param name="hvData">名前</param>
    ''' <returns>hvData に対応する hoCol 中の要素の位置</returns>
    Function funcColIndex(hoCol As Collection, _
        Optional hvData As Object = Nothing) As Integer
        On Error GoTo ErrorHandle
        ' Compares values, not keys, and returns the position of the first match or -1; for items
        ' "a","b","b" and hvData "b" the result is 2.
        funcColIndex = -1

        For liLp As Integer = 1 To hoCol.Count
            If funcStr(hoCol(liLp)) = funcStr(hvData) Then
                Return liLp
            End If
        Next liLp

ErrorHandle:
    End Function

    ''' <summary>汎用コレクション内の１要素を削除</summary>
    ''' <param name="hoCol">汎用コレクション</param>
    ''' <param name="hvName">要素の名前（省略可）</param>
    ''' <param name="hvIndex">要素の位置（省略可）</param>
    Sub subColDel(ByRef hoCol As Collection, _
                     Optional hvName As Object = Nothing, _
                     Optional hvIndex As Object = Nothing)
        On Error GoTo ErrorHandle

        ' When both arguments are passed, both removals run with the name first, so the index then
        ' counts positions after that removal.
        If IsNothing(hvName) = False Then
            hoCol.Remove(funcStr(hvName))
        End If

        If IsNothing(hvIndex) = False Then
            hoCol.Remove(funcLng(hvIndex))
        End If
ErrorHandle:
    End Sub

    ''' <summary>
    ''' Puts hoCol_S under hvName, replacing any item with that key: an existing key is removed and
    ''' execution falls through to the Add, while a missing key fails the lookup and jumps to the
    ''' Add.
    ''' </summary>
    Sub subObjSet(ByRef hoCol_M As Collection, ByRef hoCol_S As Collection, hvName As Object)
        On Error GoTo ErrorHandle

        Dim loItem As Object = hoCol_M(funcStr(hvName))
        hoCol_M.Remove(funcStr(hvName))

ErrorHandle:
        hoCol_M.Add(hoCol_S, funcStr(hvName))
    End Sub

    ''' <summary>汎用コレクション内から汎用コレクションの取得</summary>
    ''' <param name="hoCol_M">汎用コレクション（レベルＭ）</param>
    ''' <param name="hoCol_S">汎用コレクション（レベルＳ）</param>
    ''' <param name="hvName">レベルＳの汎用コレクション名（省略可）</param>
    ''' <param name="hvIndex">レベルＳの汎用コレクションのインデックス（省略可）</param>
    Sub subObjGet(ByRef hoCol_M As Collection, ByRef hoCol_S As Collection, _
                    Optional hvName As Object = Nothing, _
                    Optional hvIndex As Object = Nothing)

        On Error GoTo ErrorHandle
        hoCol_S = Nothing
        If IsNothing(hvName) = False Then
            hoCol_S = hoCol_M(funcStr(hvName))
        End If

        If IsNothing(hvIndex) = False Then
            hoCol_S = hoCol_M(funcLng(hvIndex))
        End If

        GoTo ExitProc
' A named miss stores the new empty child in hoCol_M, so later changes to hoCol_S show in the
' parent; an index miss returns an unattached one.
ErrorHandle:
        hoCol_S = Nothing
        hoCol_S = New Collection
        If IsNothing(hvName) = False Then
            Call subObjSet(hoCol_M, hoCol_S, hvName)
        End If
ExitProc:
    End Sub

    Sub subObjSort(ByRef hoCol_M As Collection, hsName As String)
        '指定コレクションをソート

        Dim loRtnCol As New Collection
        Dim loColS As New Collection
        Dim loColSS As New Collection
        Dim loColSW As New Collection
        Dim liLp As Integer
        Dim liLpW As Integer

        On Error GoTo ErrorHandle
        ' Selection sort: each pass moves the smallest hsName value to loRtnCol, and strict >
        ' keeps the earliest of equal values; values 3,1,2 give 1 first (position 2), then 2, then
        ' 3.
        If hoCol_M.Count > 1 Then
            While hoCol_M.Count > 0
                Call subObjGet(hoCol_M, loColS, , 1)
                loColSW = Nothing
                loColSW = New Collection
                loColSW = loColS
                liLpW = 1

                For liLp = 2 To hoCol_M.Count
                    Call subObjGet(hoCol_M, loColSS, , liLp)
                    If funcColGet(loColSW, hsName) > funcColGet(loColSS, hsName) Then
                        loColSW = Nothing
                        loColSW = New Collection
                        loColSW = loColSS
                        liLpW = liLp
                    End If
                Next liLp

                ' Added without a key, so items sharing a value all stay, in input order.
                Call loRtnCol.Add(loColSW)
                Call subColDel(hoCol_M, , liLpW)
            End While

            ' hoCol_M is ByRef, so the caller's variable now points at the sorted collection.
            hoCol_M = Nothing
            hoCol_M = New Collection
            hoCol_M = loRtnCol
        End If

ErrorHandle:
        ' After an error mid-sort the items not yet taken follow those already sorted, so none is
        ' lost.
        If loRtnCol.Count > 0 And Not hoCol_M Is loRtnCol Then
            For Each loColS In hoCol_M
                Call loRtnCol.Add(loColS)
            Next
            hoCol_M = loRtnCol
        End If
        ' Clearing the locals drops only these references, and hoCol_M keeps the sorted
        ' collection.
        loRtnCol = Nothing
        loColS = Nothing
        loColSS = Nothing
        loColSW = Nothing

    End Sub
End Module
