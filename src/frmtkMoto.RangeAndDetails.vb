' Decides which customers print in the sales ledger, fills and checks the start/end customer code
' range, and builds the product detail lines for a transaction statement. StartEndSet loads FT10
' rows into FT10ArrayList and both code combo boxes. motoPrint and startEndCheck read codes back
' from the first 13 characters of the combo text. uriMeiSet reads FT10ArrayList by the selected
' index and fills FS50ArrayList with detail rows. It then adds consumption tax: one summary line
' without a month range, or per-month amounts through afterTax, mZeiCmp and FS50Edit with one.
Imports System.Runtime.InteropServices
Imports FBR

Partial Public Class frmtkMoto
    Inherits System.Windows.Forms.Form

#Region " 売上帳の処理 "

    '--------------------------------------------------------------------
    '機能：得意先が印字対象かどうかの判定
    '引数：I/O uriData    :売上データ
    '      I/ i           :売上データインデックス
    '戻値：True-印字対象、False-対象外
    '--------------------------------------------------------------------
    Private Function motoPrint(ByRef uriData As ArrayList, ByVal i As Integer) As Boolean

        Try
            ' When no list rows are checked, the all-customers box or the code range decides.
            ' Otherwise only the checked rows decide. In every branch a customer with a uriDataCnt
            ' of zero is never printed.
            If uri_header.CheckedItems.Count = 0 Then
                If chkAll.Checked = True Then   'すべてチェックなら
                    If uriData.Item(i).uriDataCnt <> 0 Then
                        Return True
                    End If
                Else
                    ' The range is inclusive and compares codes as strings, not numbers, so "100"
                    ' sorts before "20".
                    If (uriData.Item(i).uriCode >= Trim(Strings.Left(cmbScode.Text, 13)) And _
                        uriData.Item(i).uriCode <= Trim(Strings.Left(cmbEcode.Text, 13))) _
                        And uriData.Item(i).uriDataCnt <> 0 Then
                        Return True
                    End If
                End If   'チェックボックス
            Else
                ' The same index i reads uri_header.Items and uriData, so the list rows must line
                ' up one-to-one with the uriData entries.
                If uri_header.Items(i).Checked = True And uriData.Item(i).uriDataCnt <> 0 Then
                    Return True
                End If
            End If

            Return False
        Catch

            Throw
        End Try
    End Function

#End Region

#Region " 形式２の処理 "

    '----------------------------------------------------------------------
    '機能:開始・終了コード格納                                            
    '引数:なし                                                            
    '戻値:True-成功                                                       
    '機能説明:開始・終了コードをコンボボックスにセットする(FT10)          
    '----------------------------------------------------------------------
    Private Function StartEndSet() As Boolean

        Dim selSQL As String = Nothing
        Dim I As Long = 0

        Try
            cmbScode.Items.Clear()
            cmbEcode.Items.Clear()
            ' selSQL starts as Nothing, which concatenates as an empty string, so the query is
            ' just this text. Sorting by FT10010 gives both combos ascending code order.
            selSQL = selSQL & "select * from FT10 order by FT10010"
            If FETCHCLS.fetchFT10(selSQL, FT10ArrayList) Then
                For I = 0 To FT10ArrayList.Count - 1
                    ' Each entry is the code padded to 13 characters followed by the first 12
                    ' characters of FT10060R. For code "A1", that is "A1", then 11 spaces, then
                    ' the name, and Trim(Left(text, 13)) gives back "A1".
                    cmbScode.Items.Add(FT10ArrayList.Item(I).FT10010R.PadRight(13) & Strings.Left(FT10ArrayList.Item(I).FT10060R, 12))
                    cmbEcode.Items.Add(FT10ArrayList.Item(I).FT10010R.PadRight(13) & Strings.Left(FT10ArrayList.Item(I).FT10060R, 12))
                Next
            End If   'fetchFT10

            ' If the fetch fails or returns no rows, both combos stay empty and no index is set.
            If cmbScode.Items.Count <> 0 Then
                cmbScode.SelectedIndex = 0
                cmbEcode.SelectedIndex = 0
            End If

            ' After a reload, selection defaults to all customers, so the code range is ignored
            ' until this box is cleared.
            chkAll.Checked = True

            Return True
        Catch

            Throw
        End Try
    End Function

    '------------------------------------------------------------------------------
    '機能:開始・終了コード整合性チェック                                          
    '引数:なし
    '戻値:エラーメッセージ(問題が無ければNothing)
    '機能説明:1)開始・終了コードの設定に問題が無いかチェック
    '         　開始・終了コードの設定に問題が有ればメッセージを返す
    '         2)指定日の大小関係のチェック
    '------------------------------------------------------------------------------
    Private Function startEndCheck() As String

        Dim strErrMsg As String = Nothing

        Try
            '指定日の大小チェック
            If chkKikan.Checked = True Then   '期間について指定あり
                ' The date order is only checked when a period is requested.
                If selDate() > selToDate() Then
                    strErrMsg = "日付範囲指定に誤りがあります"
                End If
            End If

            'コードの大小チェック
            If chkAll.Checked = False Then    'コード範囲指定あり
                ' This check runs after the date check, so if both fail, only the code-range
                ' message is returned.
                If Trim(Strings.Left(cmbScode.Text, 13)) > Trim(Strings.Left(cmbEcode.Text, 13)) Then
                    strErrMsg = "開始・終了コード選択に誤りがあります"
                End If
            End If

            ' Nothing means both checks passed.
            Return strErrMsg
        Catch
            Throw
        End Try
    End Function

 
    '-----------------------------------------------------------------------------
    '機能:取引明細書用の商品明細をセット                                       
    '引数:blnMeifetch   :明細取得区分                                      
    '     intArrayIndex :得意先インデックス(-1なら選択行)                  
    '戻値:True-成功、False-明細取得失敗                                       
    '機能説明:指定先のデータを元に、印字される取引明細書用の商品明細部分をセット
    '-----------------------------------------------------------------------------
    Private Function uriMeiSet(Optional ByVal blnMeifetch As Boolean = False, Optional ByVal intArrayIndex As Integer = -1) As Boolean

        Dim blnDateOk As Boolean
        Dim sysDate As COMMONMDL.fromToDate = Nothing
        Dim Item As System.Windows.Forms.ListViewItem
        Dim selSQL As String = Nothing
        Dim intFS50Count As Integer = 0
        Dim msg As String = Nothing
        Dim selectIndex As Integer = 0
        Dim zeiRate As Single = 0
        Dim customZeiArray() As Long = {}   '形式5消費税額
        Dim zeiArrayList As New System.Collections.ArrayList

        Try

            If chkKikan.Checked = True Then     '月範囲指定あり
                ' With a period, the range is built from the from/to year and month combos.
                ' Without one, it is built from the single selected date.
                blnDateOk = 元帳startEnd(cmbNen.Text, cmbMonth.Text, cmbtoNen.Text, cmbtoMonth.Text, sysDate)
            Else
                blnDateOk = fromToSet(selDate(), sysDate)
            End If

            ' A failed date range is reported through errProc, and the function still reaches
            ' Return True.
            If Not blnDateOk Then
                errProc("frmtkMoto-uriMeiSet", "日付範囲の取得に失敗しました。")
            Else

                ' An index of -1 takes the first selected uri_header row, so at least one row must
                ' be selected. That row's index is then used in FT10ArrayList, so the list order
                ' must match FT10ArrayList.
                If intArrayIndex = -1 Then
                    Item = uri_header.SelectedItems(0)
                    selectIndex = Item.Index
                Else
                    selectIndex = intArrayIndex
                End If


                ' The rate at the start of the range is scaled for display, so 0.1 becomes 10 in
                ' the "%" text.
                zeiRate = syouhiZei(sysDate.startDay, False) * 100      '開始日での消費税率


                '消費税摘要作成
                msg = zeiName(FT10ArrayList.Item(selectIndex).uriZeikub, False) & "形式;" & zeiRate & "%"

                'コード別明細情報SELECT文を取得
                selSQL = uriMeiSQL(sysDate, blnMeifetch, CStr(FT10ArrayList.Item(selectIndex).uriCode))

                'コード別明細情報を取得
                If FETCHCLS.fetchMei(selSQL, FS50ArrayList) Then

                    ' Without a period, a single tax line is appended, but only if at least one
                    ' fetched detail has FS50010R equal to "1".
                    If chkKikan.Checked = False Then        '月範囲入力なしなら消費税ｲﾝｻｰﾄ

                        Dim i As Long = 0
                        Dim blnzeiIns As Boolean = False

                        For i = 0 To FS50ArrayList.Count - 1
                            If FS50ArrayList.Item(i).FS50010R = "1" Then
                                blnzeiIns = True
                                Exit For
                            End If
                        Next

                        If blnzeiIns = True Then
                            intFS50Count = FS50ArrayList.Count + 1 '会計データと区別するための連番

                            '消費税の詳細データを準備
                            Dim rec As New FETCHCLS.FS50TYPE
                            rec.FS50010R = "1"
                            rec.FS50020R = "1"
                            rec.FS50060R = 98
                            rec.FS50120R = "【消費税】"
                            ' The taxable amount is formatted with thousands separators, for
                            ' example 12345 becomes "12,345".
                            rec.FS50140R = msg & "(課税対象" & Format(FT10ArrayList.Item(selectIndex).uriUriZei, "#,##0") & ")"
                            ' The tax amount comes from the customer's FT10 row, not from the
                            ' fetched details.
                            rec.FS50200R = FT10ArrayList.Item(selectIndex).uriZei
                            FS50ArrayList.Add(rec)
                        End If

                    Else    '月範囲指定あり
                        ' With a period, afterTax fills zeiArrayList and mZeiCmp fills
                        ' customZeiArray, and then FS50Edit inserts the monthly tax lines. If
                        ' afterTax returns False, this step is skipped with no message.
                        If afterTax(FC00280Z, sysDate, CStr(FT10ArrayList.Item(selectIndex).uriCode), zeiArrayList) Then
                            If mZeiCmp(CStr(FT10ArrayList.Item(selectIndex).uriCode), FS50ArrayList, zeiArrayList, customZeiArray) Then
                                If Not FS50Edit(zeiArrayList, CStr(FT10ArrayList.Item(selectIndex).uriZeiKub), customZeiArray) Then
                                    errProc("frmtkMoto-uriMeiSet", "月毎、消費税ｲﾝｻｰﾄに失敗しました")
                                End If
                            Else
                                errProc("frmtkMoto-uriMeiSet", "月毎、消費税計算に失敗しました")
                            End If
                        End If
                    End If

                Else
                    ' Only a failed detail fetch returns False. Date and tax failures go through
                    ' errProc and still end at True.
                    Return False
                End If
            End If

            Return True

        Catch
            Throw
        End Try
    End Function
#End Region
End Class
