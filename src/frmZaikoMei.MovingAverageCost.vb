Option Strict Off
Option Explicit On

Partial Public Class frmZaikoMei

    '----------------------------------------------------------------------
    '機能：入出庫明細に移動平均の売上原価を添付する
    '引数：IN  zaikoArrayList -> 在庫データ
    '　　：IN  strSQL         -> 商品の期間内伝票データ検索文(日付順)
    '　　：OUT list           -> 出庫明細(FS50210Rに売上原価) + 最後に次月繰越の原価
    '　　：IN  index          -> 在庫データの添え字
    '戻値：True  ---> 正常
    '----------------------------------------------------------------------
    Private Function 入出庫明細売上原価添付(ByRef zaikoArrayList As ArrayList, ByVal strSQL As String, ByRef list As ArrayList, ByVal index As Long) As Boolean
        Dim meiArrayList As New ArrayList
        Dim WkTasu, wkUriTasu As Single
        Dim wkGokei, wkGokei2, wkTanka As Single
        Dim UriageFlg As Boolean
        Dim i As Integer
        Dim FS50data As FS50TYPE

        Try
            ' list is the caller's output, so entries left from an earlier call are dropped before
            ' it is filled.
            list.Clear()
            '前月繰越の数量と金額
            WkTasu = zaikoArrayList(index).zaiTasu + zaikoArrayList(index).zaiKuri
            ' Opening stock quantity is zaiTasu plus zaiKuri (for example 5 + 3 = 8). The opening
            ' amount comes from cmpDec of that quantity with zaiIdoTanka.
            wkGokei2 = cmpDec(WkTasu, zaikoArrayList(index).zaiIdoTanka)

            ' When fetchMei returns False, no rows are processed and list ends up holding only the
            ' carry-over entry.
            If fetchMei(strSQL, meiArrayList) Then
                For i = 0 To meiArrayList.Count - 1
                    If meiArrayList(i).FS50010R = "3" Then
                        '入庫
                        If meiArrayList(i).FS50020R = "1" Then
                            ' Receipt rows with FS50020R "1" add both quantity and tax-excluded
                            ' amount (8 + 10 = 18). Any other FS50020R value subtracts both
                            ' instead.
                            WkTasu += meiArrayList(i).FS50180R
                            wkGokei2 += 税抜金額計算(meiArrayList(i).FS50040R, meiArrayList(i).FS50170R, meiArrayList(i).FS50200R)
                        Else
                            WkTasu -= meiArrayList(i).FS50180R
                            wkGokei2 -= 税抜金額計算(meiArrayList(i).FS50040R, meiArrayList(i).FS50170R, meiArrayList(i).FS50200R)
                        End If
                    Else
                        '出庫：出庫前の在庫の平均単価
                        wkTanka = cmp売上原価(wkGokei2, wkGokei, WkTasu, wkUriTasu, True)
                        ' wkTanka was computed from the running totals before this issue, so the
                        ' issued quantity and cost are added only after it. Each issue is
                        ' therefore priced on the stock it left.
                        wkUriTasu += meiArrayList(i).FS50180R
                        wkGokei += cmpDec(meiArrayList(i).FS50180R, wkTanka)
                        ' Records that at least one issue was seen, and this flag is passed to the
                        ' final cmp売上原価 call.
                        UriageFlg = True
                        meiArrayList(i).FS50210R = wkTanka
                        list.Add(meiArrayList(i))
                    End If
                Next
            End If

            '次月繰越の原価
            FS50data = New FS50TYPE
            FS50data.FS50060R = ToriKubX.denData
            ' The carry-over entry sets only FS50060R and FS50210R. Math.Abs keeps the stored cost
            ' non-negative.
            FS50data.FS50210R = Math.Abs(cmp売上原価(wkGokei2, wkGokei, WkTasu, wkUriTasu, UriageFlg))
            ' This entry is appended last, which 最終売上原価取得 relies on when it reads the final
            ' element.
            list.Add(FS50data)

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------------------------------
    '機能：出庫明細の売上原価を取得する(伝票区分・取引区分・伝票No・行No)
    '----------------------------------------------------------------------
    Private Function 入出庫明細売上原価取得(ByVal list As ArrayList, ByVal denKub As String, ByVal toriKub As String, ByVal denNo As Long, ByVal gyoNo As Integer) As Single
        Dim i As Integer
        Try
            For i = 0 To list.Count - 1
                ' Linear search on all four keys. The first match wins, and no match returns 0.
                If list(i).FS50010R = denKub And list(i).FS50020R = toriKub And list(i).FS50050R = denNo And list(i).FS50060R = gyoNo Then
                    Return list(i).FS50210R
                End If
            Next
            Return 0
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------------------------------
    '機能：次月繰越の売上原価を取得する
    '----------------------------------------------------------------------
    Private Function 最終売上原価取得(ByVal list As ArrayList) As Single
        Try
            ' An empty list returns 0 instead of indexing past the end.
            If list.Count = 0 Then Return 0
            Return list(list.Count - 1).FS50210R
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
