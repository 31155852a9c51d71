' Builds the billing lists shown on the form's four tabs and keeps the print and Excel menu items
' in step with them. dataDisp calls GetDispData, which builds a SELECT on FT10 from the selected
' tab, closing day and code range, and then runs a chain of steps (uriShiemSet, shimeUriData,
' blnShimePrt, shimeUriDataEdit) that fill FT10ArrayList. shimeUriData loads detail rows into
' FS50ArrayList and aggregates them into FT10ArrayList. dataDisp then hands FT10ArrayList to the
' tab's display routine, or clears that tab's lists when no data came back. startEndCheck
' validates the range inputs and returns a message instead of throwing.
Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form

    Private Function startEndCheck() As String
        '機能：　開始・終了の選択内容をチェックする
        '戻り値：エラーメッセージ（エラーなしの場合はNothing）
        Dim codeLen As Integer
        Dim retMsg As String
        Dim errMsg As String = Nothing
        codeLen = 0

        Try
            ' Tab 3 checks the period dates instead of the codes.
            If seiPage.SelectedIndex = 3 Then
                If opkikan.Checked = True Then
                    If selRDate() > selRtoDate() Then
                        errMsg = "日付指定に誤りがあります"
                    End If
                End If
            Else
                ' The key length depends on the ordering. With chkTanto checked, only the first 3
                ' characters of the combo text count; otherwise the first 13 do. GetDispData uses
                ' the same lengths, so the check matches the SQL range.
                If chkTanto.Checked = True Then
                    codeLen = 3
                Else
                    codeLen = 13
                End If
                ' An empty start key means no code was available for the chosen closing day, so
                ' this is reported before any range comparison.
                If Trim(Microsoft.VisualBasic.Left(cmbScode.Text, codeLen)) = Nothing Then
                    errMsg = "締日に該当するデータがありません"
                ElseIf chkAll.Checked = False AndAlso Trim(Microsoft.VisualBasic.Left(cmbScode.Text, codeLen)) > Trim(Microsoft.VisualBasic.Left(cmbEcode.Text, codeLen)) Then
                    errMsg = "開始・終了コード選択に誤りがあります"
                End If
            End If
            retMsg = errMsg
        Catch ex As Exception
            Throw
        End Try
        Return retMsg
    End Function

#Region "メニュー項目使用可"
    'メニュー項目使用可
    Private Sub menuEnabled()
        Try
            ' Each tab enables printing and Excel export only when its own list has rows. Tab 3
            ' instead needs at least one checked header row.
            If seiPage.SelectedIndex = 0 Then
                If seiView.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If

            ElseIf seiPage.SelectedIndex = 1 Then
                If seikyu_header.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            ElseIf seiPage.SelectedIndex = 2 Then
                If nyuView.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            ElseIf seiPage.SelectedIndex = 3 Then
                If sei_r_header.CheckedItems.Count >= 1 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

    '-------------
    '   処理関数
    '-------------
    Public Function dataDisp() As Boolean
        '機能：　保持している請求書情報を条件により一覧表示する。
        '戻値：　True（データ取得成功）、　False（データ取得失敗）
        '備考：

        Try
            '選択項目に該当するデータが有るか調べる
            Dim DE_FO_FLG As Boolean
            DE_FO_FLG = GetDispData()
            ' menuEnabled runs first, but for tabs 0 to 2 the items are then forced on anyway.
            ' Only tab 3 keeps the checked-item rule from menuEnabled.
            If DE_FO_FLG = True Then
                '有る場合は、ListViewを表示し、メニューを使用可にする
                menuEnabled()

                If seiPage.SelectedIndex <> 3 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                End If
                'ListViewの表示
                If seiPage.SelectedIndex = 0 Then
                    'タブが「請求一覧」だった場合
                    If seiDispFunc(FT10ArrayList) = True Then
                        seiView.Focus()
                    Else
                        errProc("frmSeikyu-dataDisp", "データ表示に失敗しました。")
                    End If
                ElseIf seiPage.SelectedIndex = 1 Then
                    ' On the two header/detail tabs (1 and 3), the detail list is cleared after a
                    ' successful refill, so it never shows rows from a previously selected header.
                    If seikyuDispFunc(FT10ArrayList) = True Then
                        seikyu_header.Focus()
                        seikyu_meisai.Items.Clear()
                    Else
                        'タブが「請求書作成」だった場合
                        errProc("frmNpSeikyu-dataDisp", "データ表示に失敗しました。")
                    End If
                ElseIf seiPage.SelectedIndex = 2 Then
                    If nyuDispFunc(FT10ArrayList) = True Then
                        nyuView.Focus()
                    Else
                        errProc("frmNpSeikyu-dataDisp", "データ表示に失敗しました。")
                    End If
                Else
                    If seikyuReiDispFunc(FT10ArrayList) = True Then
                        sei_r_header.Focus()
                        sei_r_meisai.Items.Clear()
                    Else
                        'タブが「請求書作成」だった場合
                        errProc("frmNpSeikyu-dataDisp", "データ表示に失敗しました。")
                    End If
                End If
            Else
                ' When no data was found, the menus are disabled and the current tab's lists are
                ' emptied. The method still returns True, so False is never returned and failures
                ' surface only as rethrown exceptions.
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False
                'データが無い場合は、表示をクリアする
                If seiPage.SelectedIndex = 0 Then
                    seiView.Items.Clear()
                ElseIf seiPage.SelectedIndex = 1 Then
                    seikyu_header.Items.Clear()
                    seikyu_meisai.Items.Clear()
                ElseIf seiPage.SelectedIndex = 2 Then
                    nyuView.Items.Clear()
                Else
                    sei_r_header.Items.Clear()
                    sei_r_meisai.Items.Clear()
                End If
            End If

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function GetDispData() As Boolean
        '機能：　請求一覧を表示するデータを保持する
        '戻り値：True(データあり) False(指定データなし)
        '備考：　処理制御に対応している集計処理を呼出します
        Dim Read_Flg As Boolean
        Dim grpCnt As Integer = 0
        Dim sumDate(3) As Long
        Dim SQL As String = Nothing
        Dim nyuFlg As Boolean = False

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'SELECT文編集
            SQL = "select FT10010,"
            SQL &= "FT10020,"
            SQL &= "FT10040,"
            SQL &= "FT10060,"
            SQL &= "FT10080,"
            SQL &= "FT10090,"
            SQL &= "FT10100,"
            SQL &= "FT10150,"
            SQL &= "FT10160,"
            SQL &= "FT10170 from FT10"
            ' Tabs 0 to 2 filter on the closing day converted by shimeInt. Tab 3 gets its own
            ' WHERE clause below instead, so the two clauses never combine.
            If seiPage.SelectedIndex <> 3 Then
                SQL &= " where FT10140 = '" & shimeInt(cmbDay.Text) & "'"
            End If
            If seiPage.SelectedIndex <= 1 Then
                If chkTanto.Checked = False Then
                    '締日から取得
                    If chkAll.Checked = False Then
                        ' Single quotes in the combo text are doubled before being inlined into
                        ' the SQL literal. The 13-character key ranges over FT10010 and is
                        ' inclusive at both ends because of BETWEEN.
                        SQL &= " and FT10010 between '" & Replace(Trim(Microsoft.VisualBasic.Left(Me.cmbScode.Text, 13)), "'", "''") & "'"
                        SQL &= " and '" & Replace(Trim(Microsoft.VisualBasic.Left(cmbEcode.Text, 13)), "'", "''") & "'"
                    End If
                    SQL &= " order by FT10010"
                Else
                    '担当者順から取得
                    If chkAll.Checked = False Then
                        ' The staff ordering ranges over the 3-character FT10020 key and sorts by
                        ' FT10020 and then FT10010.
                        SQL &= " and FT10020 between '" & Replace(Trim(Microsoft.VisualBasic.Left(Me.cmbScode.Text, 3)), "'", "''") & "'"
                        SQL &= " and '" & Replace(Trim(Microsoft.VisualBasic.Left(cmbEcode.Text, 3)), "'", "''") & "'"
                    End If
                    SQL &= " order by FT10020,FT10010"
                End If
            ElseIf seiPage.SelectedIndex = 2 Then
                ' Tab 2 takes every row for the closing day and sets nyuFlg, which is passed on to
                ' uriShiemSet.
                SQL &= " order by FT10020,FT10010"
                nyuFlg = True
            Else
                SQL &= " where FT10160 = '1'"
            End If
            'ADOで当該条件のボリュームを取得する
            If uriShiemSet(SQL, FT10ArrayList, nyuFlg) = True Then
                '請求一覧データプリントフラグがTRUEの場合
                'ADOで取得した、請求一覧データを編集する
                If shimeUriData(FT10ArrayList) = True Then
                    'クラス配列に取得している場合のみ処理を行う

                    If blnShimePrt(FT10ArrayList) = True Then
                        ' Each stage runs only if the previous one returned True. A False from
                        ' blnShimePrt or uriShiemSet leaves the method with no data through Exit
                        ' Try.
                        If shimeUriDataEdit(FT10ArrayList) = True Then
                            'クラス配列に取得している場合のみ処理を行う

                            For grpCnt = 0 To FT10ArrayList.Count - 1
                                ' Read_Flg becomes True only when the loop body runs, which means
                                ' the list has at least one entry. An empty list therefore reports
                                ' no data.
                                If FT10ArrayList.Count <> 0 Then
                                    Read_Flg = True
                                End If
                                ' Only rows with a uriCode are summed. For example, balances of
                                ' 1000 and 500 give sumDate(0) = 1500, with incoming, sales and
                                ' tax accumulated in slots 1 to 3 as Long values.
                                If FT10ArrayList(grpCnt).uriCode <> Nothing Then
                                    sumDate(0) += FT10ArrayList(grpCnt).urizZan
                                    sumDate(1) += FT10ArrayList(grpCnt).uriNyu
                                    sumDate(2) += FT10ArrayList(grpCnt).uriUri
                                    sumDate(3) += FT10ArrayList(grpCnt).uriZei
                                End If
                            Next

                            ' The total row is appended only on tabs 0 and 2. Because it is added
                            ' to FT10ArrayList, the display routines for those tabs receive it as
                            ' the last item.
                            If seiPage.SelectedIndex <> 1 And seiPage.SelectedIndex <> 3 Then
                                '↑請求書作成タブの場合は合計行をつけない
                                Dim UTClass As New uriData
                                UTClass.uriName = "◆◇　合計　◇◆"
                                UTClass.urizZan = sumDate(0)
                                UTClass.uriNyu = sumDate(1)
                                UTClass.uriUri = sumDate(2)
                                UTClass.uriZei = sumDate(3)

                                FT10ArrayList.Add(UTClass)
                            End If
                        Else
                            '取得失敗の場合
                            errProc("frmSeiyu-GetDispData", "請求一覧データ編集に失敗しました")
                        End If
                    Else
                        Read_Flg = False
                        Exit Try
                    End If
                End If
            Else
                Read_Flg = False
                Exit Try
            End If
        Catch ex As Exception
            Throw
        End Try
        Return Read_Flg
    End Function

    Private Function shimeUriData(ByRef FT10ArrayList As ArrayList) As Boolean
        '機能：　請求明細データを取得し、請求一覧データを集計する
        '戻り値：True
        '備考：　処理制御に対応している集計処理を呼出します

        Dim grpCnt As Integer = 0
        Dim SQL As String = Nothing
        Dim dArray As fromToDate
        Dim Read_Flg As Boolean

        dArray = New fromToDate
        Try

            ' fromToShime fills dArray from selDate. The detail SQL and the aggregation both
            ' depend on that date range.
            If fromToShime(selDate, dArray) = True Then

                '請求明細データを取得するSQL文を編集する
                SQL = seiMeiSQL(dArray, False, Nothing)
                ' The status label on MellaVex shows a loading message while the detail rows are
                ' read. It is cleared afterwards whether or not the fetch or aggregation
                ' succeeded.
                With MellaVex
                    .ToolStripStatusLabelInfo.Text = "データを読込んでいます…"
                    .Refresh()
                End With
                'ADOで請求明細データをＳ５０キーで取得する
                If fetchMei(SQL, FS50ArrayList) = True Then
                    '上記のデータで請求一覧データ集計を呼出

                    If shimeUriDataSyu(shimeInt(cmbDay.Text), dArray, FT10ArrayList, FS50ArrayList) = False Then
                        errProc("frmSeiyu-shimeUriData", "請求一覧データ集計に失敗しました")
                    End If
                End If
            Else
                errProc("frmSeiyu-shimeUriData", "日付範囲取得に失敗しました")
            End If

            With MellaVex
                .ToolStripStatusLabelInfo.Text = Nothing
                .Refresh()
            End With

            ' True is set on every path that does not throw, including the paths where errProc
            ' reported a failure.
            Read_Flg = True
        Catch ex As Exception
            Throw
        End Try
        Return Read_Flg
    End Function

End Class
