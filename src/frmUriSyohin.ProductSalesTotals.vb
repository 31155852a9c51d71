' Totals sales rows per product, keeping one set of totals for the selected month and one over all
' rows. syUriDataSum builds a code list in step with the product rows, then matches each sales row
' to a product by code. A kind value of "1" adds the row's quantity and amounts, and any other
' value subtracts them. Month totals change only for rows dated inside the range that fromToSet
' derives from selDate().
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

#Region "データ集計処理"

    ''' <summary>
    ''' Updates the product rows in FS30ArrayList in place, and the caller reads the totals from
    ''' there. Exceptions are rethrown unchanged.
    ''' </summary>
    Private Function syUriDataSum(ByRef FS30ArrayList As ArrayList, _
                                  ByRef FS50ArrayList As ArrayList) As Boolean
        Dim i As Long
        Dim setSubName As String = vbNullString
        Dim fd As New COMMONMDL.fromToDate
        Dim syCodeArrayList As ArrayList
        Dim x As Long

        syCodeArrayList = New ArrayList
        x = 0
        i = 0
        Try
            '指定月程を設定する
            If Not COMMONMDL.fromToSet(selDate(), fd) Then
                ' After errProc, no totals change, yet control still reaches Return True.
                Call COMMONMDL.errProc("frmUriSyohin-syUriDataSum", "集計日付範囲取得に失敗しました")
            Else
                ' Entry i of syCodeArrayList is the code of FS30ArrayList(i), so an IndexOf result
                ' can be used directly as a product row index.
                For i = 0 To FS30ArrayList.Count - 1
                    syCodeArrayList.Add(FS30ArrayList(i).syCode)   'コレクションに商品コードを追加する
                Next
                For i = 0 To FS50ArrayList.Count - 1
                    ' IndexOf returns the first match, so with duplicate product codes only the
                    ' first row is updated. A value of -1 skips the sales row.
                    x = syCodeArrayList.IndexOf(FS50ArrayList(i).FS50120R)
                    If x = -1 Then      'いちお、、無いハズなのでパス
                    Else
                        ' Only "1" adds; for example, "2" with quantity 5 lowers both quantity
                        ' totals by 5.
                        Select Case FS50ArrayList(i).FS50020R
                            Case "1"
                                '指定月
                                If FS50ArrayList(i).FS50040R >= fd.startDay And _
                                   FS50ArrayList(i).FS50040R <= fd.endDay Then
                                    ' The month check includes both startDay and endDay.
                                    FS30ArrayList(x).syMsu = _
                                      FS30ArrayList(x).syMsu + FS50ArrayList(i).FS50180R
                                    FS30ArrayList(x).syMuri = _
                                      FS30ArrayList(x).syMuri + FS50ArrayList(i).FS50200R
                                    FS30ArrayList(x).syMara = _
                                      FS30ArrayList(x).syMara + FS50ArrayList(i).FS50220R
                                End If
                                ' These totals take every matched row, whatever its date.
                                FS30ArrayList(x).syRsu = _
                                   FS30ArrayList(x).syRsu + FS50ArrayList(i).FS50180R
                                FS30ArrayList(x).syRuri = _
                                   FS30ArrayList(x).syRuri + FS50ArrayList(i).FS50200R
                                FS30ArrayList(x).syRara = _
                                   FS30ArrayList(x).syRara + FS50ArrayList(i).FS50220R

                            Case Else
                                '指定月
                                If FS50ArrayList(i).FS50040R >= fd.startDay And _
                                   FS50ArrayList(i).FS50040R <= fd.endDay Then
                                    FS30ArrayList(x).syMsu = _
                                      FS30ArrayList(x).syMsu - FS50ArrayList(i).FS50180R
                                    FS30ArrayList(x).syMuri = _
                                      FS30ArrayList(x).syMuri - FS50ArrayList(i).FS50200R
                                    FS30ArrayList(x).syMara = _
                                      FS30ArrayList(x).syMara - FS50ArrayList(i).FS50220R
                                End If
                                FS30ArrayList(x).syRsu = _
                                   FS30ArrayList(x).syRsu - FS50ArrayList(i).FS50180R
                                FS30ArrayList(x).syRuri = _
                                   FS30ArrayList(x).syRuri - FS50ArrayList(i).FS50200R
                                FS30ArrayList(x).syRara = _
                                   FS30ArrayList(x).syRara - FS50ArrayList(i).FS50220R
                        End Select
                        ' Counts each matched row, including rows outside the month and
                        ' subtracting rows.
                        FS30ArrayList(x).syDataCnt = FS30ArrayList(x).syDataCnt + 1     'データ件数＋１
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region


End Class
