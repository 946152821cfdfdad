''' <summary>
''' Stores, reads, finds and deletes values in VB Collection objects by string key or 1-based
''' position. It also treats a Collection of Collections as a table of records that can be fetched
''' or created by name and sorted by one field. Each routine traps runtime errors with On Error GoTo
''' and jumps to its end label, so a missing key or bad position gives a default result instead of
''' an exception. Named access always passes the key through funcStr, and a VariantType code can
''' pick a func* converter for the value. subObjSort is built on subObjGet, funcColGet and
''' subColDel, extracting records one at a time.
''' </summary>
Module MoCollCtl
    '==========================================================
    '名称　　：subColSet
    '機能　　：コレクションに納められたオブジェクトに値を入れます
    '戻り値　：無し
    '引数　　：hoCol[In]      - 対象となるオブジェクト
    '　　　　：hvData[In]     - 設定する値
    '　　　　：hvName[In/OP]　- 設定する名称
    '　　　　：hvType[In/OP]　- 設定する値の型
    '==========================================================
    Public Sub subColSet(ByRef hoCol As Collection, ByVal hvData As Object, ByVal hvName As Object, Optional ByVal hvType As Object = Nothing)
        '不正アクセス干渉ポイントのチェック
        On Error GoTo subColSetEnd
        '既存設定の削除
        If hoCol.Contains(funcStr(hvName)) = True Then
            ' Removing the existing entry first makes the call a replace: Collection.Add raises on
            ' a duplicate key, which would jump to the end label, skip the Add and keep the old
            ' value.
            hoCol.Remove(funcStr(hvName))
        End If
        '用語宣言前処理
        If Not IsNothing(hvType) Then
            ' hvType selects the converter applied to the value before it is stored; an unlisted
            ' code, or no code, stores hvData unchanged.
            Select Case (hvType)
                Case VariantType.Short
                    hoCol.Add(funcInt(hvData), funcStr(hvName))
                Case VariantType.Integer
                    hoCol.Add(funcLng(hvData), funcStr(hvName))
                Case VariantType.Single
                    hoCol.Add(funcSng(hvData), funcStr(hvName))
                Case VariantType.Double
                    hoCol.Add(funcDbl(hvData), funcStr(hvName))
                Case VariantType.Decimal
                    hoCol.Add(funcCur(hvData), funcStr(hvName))
                Case VariantType.Date
                    hoCol.Add(funcDate(hvData), funcStr(hvName))
                Case VariantType.String
                    hoCol.Add(funcStr(hvData), funcStr(hvName))
                Case VariantType.Object
                    hoCol.Add(funcVar(hvData), funcStr(hvName))
                Case VariantType.Byte
                    hoCol.Add(funcByte(hvData), funcStr(hvName))
                Case Else
                    hoCol.Add(hvData, funcStr(hvName))
            End Select
        Else
            hoCol.Add(hvData, funcStr(hvName))
        End If
subColSetEnd:
    End Sub

    '==========================================================
    '名称　　：funcColGet
    '機能　　：コレクション要素の取得を行います
    '戻り値　：取得した値
    '引数　　：hoCol[In]        - 対象オブジェクト
    '　　　　：hvName[In/OP]　  - 名称
    '　　　　：hvIndex[In/OP]　 - インデックス
    '　　　　：hvType[In/OP]　  - 型指定
    '==========================================================
    Public Function funcColGet(ByVal hoCol As Collection, Optional ByVal hvName As Object = Nothing _
                                 , Optional ByVal hvIndex As Object = Nothing, Optional ByVal hvType As Object = Nothing) As Object
        ' The result starts as an empty string, so a missing key, bad index or failed lookup
        ' returns "" (then converted by hvType) rather than raising.
        funcColGet = ""
        '不正アクセス干渉ポイントのチェック
        On Error GoTo funcColGetEnd
        If Not IsNothing(hvName) Then funcColGet = hoCol.Item(funcStr(hvName))
        ' When both a name and an index are given, the index lookup runs last and its value wins;
        ' if the name lookup fails, the jump skips the index lookup.
        If Not IsNothing(hvIndex) Then funcColGet = hoCol.Item(funcLng(hvIndex))
' Both the normal path and the error path continue here, so null handling and type conversion
' apply to every result.
funcColGetEnd:
        'ヌル値の制御
        If IsDBNull(funcColGet) Or IsNothing(funcColGet) Then funcColGet = ""
        '用語宣言前処理
        If Not IsNothing(hvType) Then
            ' The same VariantType codes as subColSet choose the converter, so a value stored with
            ' a type can be read back with it; for example a missing key read with
            ' VariantType.Short yields funcInt applied to "".
            Select Case (hvType)
                Case VariantType.Short
                    funcColGet = funcInt(funcColGet)
                Case VariantType.Integer
                    funcColGet = funcLng(funcColGet)
                Case VariantType.Single
                    funcColGet = funcSng(funcColGet)
                Case VariantType.Double
                    funcColGet = funcDbl(funcColGet)
                Case VariantType.Decimal
                    funcColGet = funcCur(funcColGet)
                Case VariantType.Date
                    funcColGet = funcDate(funcColGet)
                Case VariantType.String
                    funcColGet = funcStr(funcColGet)
                Case VariantType.Object
                    funcColGet = funcVar(funcColGet)
                Case VariantType.Byte
                    funcColGet = funcByte(funcColGet)
                Case Else
                    funcColGet = funcColGet
            End Select
        Else
            funcColGet = funcColGet
        End If
    End Function

    '==========================================================
    '名称　　：funcColIndex
    '機能　　：比較情報をと一致するコレクションのインデックスを返します
    '戻り値　：検索結果インデックス
    '引数　　：hoCol[In]        - 対象オブジェクト
    '　　　　：hvData[In/OP]　  - 検索データ
    '==========================================================
    Public Function funcColIndex(ByVal hoCol As Collection, Optional ByVal hvData As Object = Nothing) As Integer
        Dim vlLoop As Integer
        ' -1 marks no match; an error during the scan also returns it, since the jump leaves the
        ' value untouched.
        funcColIndex = -1
        '不正アクセス干渉ポイントのチェック
        On Error GoTo funcColIndexEnd
        '検索処理
        For vlLoop = 1 To hoCol.Count
            ' Items and the search value are compared as strings after funcStr, and the first
            ' match wins: for items "a", "b", "b" and search "b" the result is 2, a 1-based
            ' position usable with funcColGet or subColDel.
            If funcStr(hoCol.Item(vlLoop)) = funcStr(hvData) Then Return vlLoop
        Next
funcColIndexEnd:
    End Function

    '==========================================================
    '名称　　：subColDel
    '機能　　：コレクション要素の削除を行います
    '戻り値　：無し
    '引数　　：hoCol[In]        - 対象オブジェクト
    '　　　　：hvName[In/OP]　　- 名称
    '　　　　：hvIndex[In/OP]　 - インデックス
    '==========================================================
    Public Sub subColDel(ByRef hoCol As Collection, Optional ByVal hvName As Object = Nothing _
                                               , Optional ByVal hvIndex As Object = Nothing)
        '不正アクセス干渉ポイントのチェック
        On Error GoTo subColDelEnd
        ' Removal by name happens first, so when both arguments are given the index refers to
        ' positions after that removal; a missing key raises and skips the index removal too.
        If Not IsNothing(hvName) Then hoCol.Remove(funcStr(hvName))
        If Not IsNothing(hvIndex) Then hoCol.Remove(funcLng(hvIndex))
subColDelEnd:
    End Sub

    '==========================================================
    '名称　　：subObjSet
    '機能　　：コレクションにコレクションを入れます
    '戻り値　：無し
    '引数　　：hoCol_M[In]    - マスタオブジェクト
    '　　　　：hoCol_S[In]    - スレーブオブジェクト
    '　　　　：hvName[In/OP]　- 設定名称
    '==========================================================
    Public Sub subObjSet(ByRef hoCol_M As Collection, ByRef hoCol_S As Collection, ByVal hvName As Object)
        '不正アクセス干渉ポイントのチェック
        On Error GoTo subObjSetEnd
        '既存要素の削除
        If Not IsNothing(hoCol_M(funcStr(hvName))) Then
            ' Reading a missing key raises an error that jumps straight to the label, so either
            ' way control reaches the Add below.
            hoCol_M.Remove(funcStr(hvName))
        End If
subObjSetEnd:
        ' Adds the slave collection under the key, making this a replace-or-insert of a
        ' sub-collection by name.
        hoCol_M.Add(hoCol_S, funcStr(hvName))
    End Sub

    '==========================================================
    '名称　　：subObjGet
    '機能　　：コレクションを取得し返します
    '戻り値　：無し
    '引数　　：hoCol_M[In]      - マスタオブジェクト
    '　　　　：hoCol_S[Out]     - スレーブオブジェクト
    '　　　　：hvName[In/OP]    - 設定名称
    '　　　　：hvIndex[In/OP]   - インデックス
    '==========================================================
    Public Sub subObjGet(ByRef hoCol_M As Collection, ByRef hoCol_S As Collection _
                                    , Optional ByVal hvName As Object = Nothing, Optional ByVal hvIndex As Object = Nothing)
        '不正アクセス干渉ポイントのチェック
        On Error GoTo subObjGetEnd
        ' Clearing first means the caller gets Nothing when neither a name nor an index is given.
        hoCol_S = Nothing
        If Not IsNothing(hvName) Then hoCol_S = hoCol_M.Item(funcStr(hvName))
        ' The index lookup, when given, runs after the name lookup and overrides it.
        If Not IsNothing(hvIndex) Then hoCol_S = hoCol_M.Item(funcLng(hvIndex))
        Exit Sub
' Reached when the lookup fails, for example on an unknown key or an out-of-range index; the
' caller then gets a new empty Collection.
subObjGetEnd:
        hoCol_S = Nothing
        hoCol_S = New Collection
        ' With a name, that empty collection is also stored in the master under that name, so this
        ' acts as get-or-create; with only an index it is returned but not stored.
        If Not IsNothing(hvName) Then subObjSet(hoCol_M, hoCol_S, hvName)
    End Sub

    '==========================================================
    '名称　　：subObjSort
    '機能　　：コレクションを並び変えます
    '戻り値　：無し
    '引数　　：hoCol_M(){In} - 並び変え対象オブジェクト
    '　　　　：hsName(P[)[In]- 並び変え指標
    '==========================================================
    Public Sub subObjSort(ByRef hoCol_M As Collection, ByVal hsName As String)
        Dim vlLoop_P As Integer '外側ループ
        Dim vlLoop_Q As Integer '内側ループ
        Dim voColSort As New Collection '一時用
        Dim voColRslt As New Collection '出力用
        Dim voColData As New Collection '検索用
        Dim voColRef As New Collection  '基準用

        '=========================================================
        '並び変え前処理
        '=========================================================
        '不正アクセス干渉ポイントのチェック
        On Error GoTo subObjSortErr

        ' Zero or one record is already in order, so the master is left untouched.
        If hoCol_M.Count > 1 Then
            '=========================================================
            '並べ替え本処理（選択ソート）
            '=========================================================
            Do While hoCol_M.Count > 0
                '基準取得数を更新
                subObjGet(hoCol_M, voColRef, , 1)
                '最小値の抽出(昇順)
                '前の値＞後の値なら入れ替える
                voColSort = Nothing
                voColSort = New Collection
                voColSort = voColRef
                vlLoop_Q = 1
                ' Each pass scans the remaining records for the smallest hsName value and keeps
                ' its position in vlLoop_Q. For values 3, 1, 2 the first pass picks position 2
                ' (value 1), the next picks 2, then 3, giving 1, 2, 3.
                For vlLoop_P = 2 To hoCol_M.Count
                    subObjGet(hoCol_M, voColData, , vlLoop_P)
                    ' The strict > keeps the earliest of equal values; a record lacking hsName
                    ' takes part with the "" that funcColGet returns for it.
                    If funcColGet(voColSort, hsName) > funcColGet(voColData, hsName) Then
                        voColSort = Nothing
                        voColSort = New Collection
                        voColSort = voColData
                        vlLoop_Q = vlLoop_P
                    End If
                Next vlLoop_P
                '抽出一時データの書込
                ' Added without a key: records with equal sort values all stay, in input order.
                voColRslt.Add(voColSort)
                '既抽出データの削除
                subColDel(hoCol_M, , vlLoop_Q)
            Loop
            ' The extraction has emptied the master, so the ByRef argument is pointed at the
            ' result collection; the caller's variable then holds a new Collection object, not the
            ' one passed in.
            hoCol_M = Nothing
            hoCol_M = New Collection
            hoCol_M = voColRslt      '入出出力情報の更新
        End If
' The normal path also falls through here; then hoCol_M is voColRslt and the merge below is
' skipped.
subObjSortErr:
        ' After an error mid-sort the records not yet extracted follow those already sorted, so
        ' none is lost.
        If voColRslt.Count > 0 And Not hoCol_M Is voColRslt Then
            For Each voColData In hoCol_M
                voColRslt.Add(voColData)
            Next
            hoCol_M = voColRslt
        End If
        '情報の解放
        voColRslt = Nothing  '入出力の解放（out[]の基準情報）
        voColSort = Nothing  '並び替えソート情報の解放
        voColData = Nothing  '検索基準情報の解法
        voColRef = Nothing   '抽出基準情報の解放

    End Sub

End Module
