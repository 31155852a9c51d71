Option Strict Off
Option Explicit On

Partial Module COMMONMDL

    '取引区分(FS50060)
    Public Enum ToriKubX
        denData = 99        '伝票の合計行
    End Enum

    '----------------------------------------------------------------------
    '機能：伝票データから商品の期間内データを抽出する
    '引数：IN  syCode         -> 商品コード
    '　　：IN  FS50ArrayList  -> 伝票データ(商品コード順)
    '　　：OUT FS50recArray   -> 抽出した伝票データ
    '　　：IN  FS50IndexArray -> 伝票データの商品コード(FS50ArrayListと同順)
    '　　：IN  payment        -> 期間の終了日
    '　　：IN  EndDate        -> 期間の開始日(Nothingの場合は指定なし)
    '戻値：True  ---> 抽出データあり
    '----------------------------------------------------------------------
    Public Function FS50データ抽出(ByVal syCode As String, ByRef FS50ArrayList As ArrayList, ByRef FS50recArray As ArrayList,
                                ByRef FS50IndexArray As ArrayList, ByVal payment As String, ByVal EndDate As String) As Boolean
        Dim lngStart As Long
        Dim lngEnd As Long
        Dim i As Long
        Try
            ' Clearing first means the output list holds only this call's rows, even when the
            ' caller reuses the same list for each product.
            FS50recArray.Clear()
            '商品の伝票データの範囲
            lngStart = FS50IndexArray.IndexOf(syCode)
            ' The first and last match only bound one product's rows if FS50IndexArray keeps each
            ' code's entries together, in the same order as FS50ArrayList.
            lngEnd = FS50IndexArray.LastIndexOf(syCode)
            If lngStart <> -1 Then
                For i = lngStart To lngEnd
                    ' Keeps rows dated on or before payment. When EndDate is given, rows must also
                    ' be dated on or after it. An empty EndDate also equals Nothing here, so it
                    ' sets no lower bound.
                    If FS50ArrayList(i).FS50040R <= payment And (EndDate = Nothing OrElse FS50ArrayList(i).FS50040R >= EndDate) Then
                        FS50recArray.Add(FS50ArrayList(i))
                    End If
                Next
            End If
            ' An unknown product code and a product with no dated match both give False with an
            ' empty list.
            Return FS50recArray.Count <> 0
        Catch ex As Exception
            Throw
        End Try
    End Function

End Module
