' Totals sales records into per-item entries of an item list, then shrinks that list to the items
' that received sales. tkUriDataSum finds each sales record's item by code. It adds or subtracts
' the record's quantity, sales amount and gross profit into running totals, and also into period
' totals when the record's date falls within the range that fromToSet derives from selDate.
' tkUriEdit must run afterwards, because it keeps only entries whose tkDataCnt was raised during
' summation. Option Strict Off lets members of ArrayList elements be reached by late binding.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmUriSyohin
	Inherits System.Windows.Forms.Form

#Region "売上データ集計"
    ''' <summary>
    ''' Works on the caller's list objects in place; if the date range cannot be obtained it reports
    ''' through errProc, skips all summing and still returns True.
    ''' </summary>
    Private Function tkUriDataSum(ByRef FT10ArrayList As ArrayList, ByRef FS50ArrayList As ArrayList) As Boolean
        Dim tr As ArrayList
        Dim betWeen As fromToDate
        Dim i As Long
        Dim ErrMsg As String = Nothing

        betWeen = New fromToDate
        tr = New ArrayList
        Dim tkStock As Long = 0

        i = 0
        Try
            If fromToSet(selDate, betWeen) Then
                '商品マスタデータのインデックスを作成
                For i = 0 To FT10ArrayList.Count - 1
                    ' tr holds the codes at the same positions as FT10ArrayList, so IndexOf gives
                    ' the matching entry's position; with duplicate codes, only the first entry is
                    ' updated.
                    tr.Add(FT10ArrayList(i).tkCode)
                Next
                '商品別売上データをArrayListへ格納
                For i = 0 To FS50ArrayList.Count - 1
                    '商品マスタよりPosを求める
                    tkStock = tr.IndexOf(FS50ArrayList(i).FS50070R)
                    ' Records whose code is absent from the item list are skipped and not counted.
                    ' Records flagged "1" add their values, and all other flags subtract them.
                    If tkStock <> -1 Then
                        '返品とそれ以外で処理を変える（四則演算を反転させる）
                        If FS50ArrayList(i).FS50020R = "1" Then
                            '指定集計日付に該当するデータであればそれも集計加算
                            If FS50ArrayList(i).FS50040R >= betWeen.startDay _
                                And FS50ArrayList(i).FS50040R <= betWeen.endDay Then
                                ' The range check is inclusive at both ends. For example, a "1"
                                ' record with quantity 5 inside the range adds 5 to both tkMsu and
                                ' tkRsu, while the same record dated outside the range adds 5 only
                                ' to tkRsu.
                                FT10ArrayList(tkStock).tkMsu += FS50ArrayList(i).FS50180R             '当月数量
                                FT10ArrayList(tkStock).tkMuri += FS50ArrayList(i).FS50200R            '当月売上金額（売上）
                                FT10ArrayList(tkStock).tkMara += FS50ArrayList(i).FS50220R            '当月粗利金額
                            End If
                            FT10ArrayList(tkStock).tkRsu += FS50ArrayList(i).FS50180R                 '累計数量
                            FT10ArrayList(tkStock).tkRuri += FS50ArrayList(i).FS50200R                '累計売上金額
                            FT10ArrayList(tkStock).tkRara += FS50ArrayList(i).FS50220R                '累計粗利金額
                        Else
                            '指定集計日付に該当するデータであればそれも集計加算
                            If FS50ArrayList(i).FS50040R >= betWeen.startDay _
                                And FS50ArrayList(i).FS50040R <= betWeen.endDay Then
                                FT10ArrayList(tkStock).tkMsu -= FS50ArrayList(i).FS50180R             '当月数量
                                FT10ArrayList(tkStock).tkMuri -= FS50ArrayList(i).FS50200R            '当月売上金額（売上）
                                FT10ArrayList(tkStock).tkMara -= FS50ArrayList(i).FS50220R            '当月粗利金額
                            End If
                            FT10ArrayList(tkStock).tkRsu -= FS50ArrayList(i).FS50180R                 '累計数量
                            FT10ArrayList(tkStock).tkRuri -= FS50ArrayList(i).FS50200R                '累計売上金額
                            FT10ArrayList(tkStock).tkRara -= FS50ArrayList(i).FS50220R                '累計粗利金額
                        End If
                        ' Every matched record is counted, whether it adds or subtracts, so an
                        ' item whose values net to zero still has a nonzero count and survives
                        ' tkUriEdit.
                        FT10ArrayList(tkStock).tkDataCnt += 1
                    End If
                Next
            Else
                ' The message is reported, but control falls through to return True.
                errProc("frmUriSyohin-tkUriDataSum", "集計日付範囲取得に失敗しました")
            End If
            '編集処理で集計処理済データ抽出
            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "売上データ編集処理"
    ''' <summary>
    ''' Keeps only entries with a nonzero tkDataCnt, preserving their original order.
    ''' </summary>
    Private Function tkUriEdit(ByRef FT10ArrayList As ArrayList) As Boolean
        Dim tr As New ArrayList
        Dim i As Integer

        i = 0
        Try
            '編集処理で集計済以外のデータをすべて削除する。
            '削除するにあたり、データを退避させておく。
            If FT10ArrayList.Count <> 0 Then
                For i = 0 To FT10ArrayList.Count - 1
                    If FT10ArrayList(i).tkDataCnt <> 0 Then
                        ' Copies the fields into fresh objects first, so the entries survive the
                        ' Clear below.
                        Dim f As New FETCHCLS.tkData
                        f.tkCode = FT10ArrayList(i).tkCode
                        f.tkName = FT10ArrayList(i).tkName
                        f.tkTanCode = FT10ArrayList(i).tkTanCode
                        f.tkMsu = FT10ArrayList(i).tkMsu
                        f.tkMuri = FT10ArrayList(i).tkMuri
                        f.tkMara = FT10ArrayList(i).tkMara
                        f.tkRsu = FT10ArrayList(i).tkRsu
                        f.tkRuri = FT10ArrayList(i).tkRuri
                        f.tkRara = FT10ArrayList(i).tkRara
                        f.tkDataCnt = FT10ArrayList(i).tkDataCnt
                        tr.Add(f)
                    End If
                Next

                ' The same list object is cleared and refilled rather than replaced, so every
                ' other holder of this reference sees the filtered contents.
                FT10ArrayList.Clear()            '一旦クリア
                For i = 0 To tr.Count - 1
                    Dim f As New FETCHCLS.tkData
                    f.tkCode = tr(i).tkCode
                    f.tkName = tr(i).tkName
                    f.tkTanCode = tr(i).tkTanCode
                    f.tkMsu = tr(i).tkMsu
                    f.tkMuri = tr(i).tkMuri
                    f.tkMara = tr(i).tkMara
                    f.tkRsu = tr(i).tkRsu
                    f.tkRuri = tr(i).tkRuri
                    f.tkRara = tr(i).tkRara
                    f.tkDataCnt = tr(i).tkDataCnt
                    FT10ArrayList.Add(f)
                Next
            End If
            ' An empty list is left untouched and still returns True.
            Return True

        Catch ex As Exception
            ' Rethrows with the original stack trace, leaving the lists partly rebuilt if a copy
            ' fails.
            Throw
        End Try
    End Function
#End Region

End Class
