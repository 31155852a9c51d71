''' <summary>
''' Works out a break-even sales figure for the year and month chosen in the two combo boxes. Load
''' fills the combos, builds the toolbar and disables Calculate. Search totals sales and recorded
''' variable costs from FS50 rows in the range derived from selDate, then enables Calculate.
''' Calculate reads those totals back from their text boxes, adds the typed extra variable cost and
''' the fixed cost, and fills the marginal profit, ratio, ordinary profit and break-even boxes. The
''' text boxes are the only state passed from Search to Calculate.
''' </summary>
Public Class frmSonekiBunki
    ''' <summary>
    ''' Toolbar items are created with the form and kept as fields, so that Load and Search can
    ''' switch the Calculate button on and off after toolStripMenuSet has added and wired them.
    ''' </summary>
    Private toolStripItemSearch As New System.Windows.Forms.ToolStripButton
    Private toolStripItemUpd As New System.Windows.Forms.ToolStripButton
    Private toolStripSep As New System.Windows.Forms.ToolStripSeparator
    Private toolStripItemEnd As New System.Windows.Forms.ToolStripButton

    '---------------------------------------------------------------------------
    '   Summary     :   フォームロードイベント
    '
    '   Parameters  :   sender : イベントの発生源
    '                   e : イベントデータを格納している EventArgs
    '   Returns     :   なし
    '
    '   Called      :   自動
    '---------------------------------------------------------------------------
    Private Sub frmSonekiBunki_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ''****************************************************************************
            'フォームの初期設定
            ''****************************************************************************
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            ' The toolbar buttons have no Handles clauses, so their click handlers exist only
            ' because this call attaches them.
            toolStripMenuSet(Me.ToolStrip)

            ' If either combo fails to fill, the error is reported and the method exits, which
            ' leaves the remaining setup undone.
            If setNen(cmbNen, Nothing, False, False) = True Then
            Else
                errProc("frmSonekiBunki-Load", "処理日付設定に失敗しました。")
                Exit Sub
            End If

            If setMdate(cmbMonth, Nothing, False) = True Then
            Else
                errProc("frmSonekiBunki-Load", "処理日付設定に失敗しました。")
                Exit Sub
            End If

            '計算ボタンは使用不可
            toolStripItemUpd.Enabled = False

        Catch ex As Exception
            errProc("frmSonekiBunki-Load", ex.ToString())
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   Summary     :   検索のメニュークリック
    '
    '   Parameters  :   sender : イベントの発生源
    '                   e : イベントデータを格納している EventArgs
    '   Returns     :   なし
    '
    '   Called      :   自動
    '---------------------------------------------------------------------------
    Private Sub toolstripSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Cursor.Current = Cursors.WaitCursor

            ' Both totals are written with thousands separators, and Calculate parses these
            ' strings back with CLng.
            txt売上高.Text = Format(get売上高(), "#,##0")

            txt変動費計算.Text = Format(get変動費(), "#,##0")

            '計算ボタンを使用可
            toolStripItemUpd.Enabled = True

            ' Both manual inputs start at zero, and the fixed cost text is selected and focused so
            ' that typing replaces it.
            txt変動費入力.Text = 0
            With txt固定費入力
                .Text = 0
                .SelectionLength = Len(.Text)
                .SelectionStart = 0
                .Focus()
            End With

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            errProc("frmSonekiBunki-toolstripSearch_Click", ex.ToString())
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   Summary     :   計算メニュークリック
    '
    '   Parameters  :   sender : イベントの発生源
    '                   e : イベントデータを格納している EventArgs
    '   Returns     :   なし
    '
    '   Called      :   自動
    '---------------------------------------------------------------------------
    Private Sub toolstripCmp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim l変動費 As Long = 0
        Dim l限界利益 As Long = 0
        Dim s限界利益率 As Single = 0
        Dim l損益分岐点売上高 As Long = 0

        Try

            ' Calculation stops with a message unless sales, recorded variable cost and extra
            ' variable cost all parse as numbers.
            If IsNumeric(txt売上高.Text) = True And IsNumeric(txt変動費計算.Text) = True And IsNumeric(txt変動費入力.Text) = True Then
                l変動費 = CLng(txt変動費計算.Text) + CLng(txt変動費入力.Text)

                '※限界利益=売上高−変動費（原価＋費用）
                l限界利益 = CLng(txt売上高.Text) - (CLng(txt変動費計算.Text) + CLng(txt変動費入力.Text))

                'CLng(txt売上高.Text)がゼロは想定外
                If l限界利益 <> 0 And CLng(txt売上高.Text) <> 0 Then
                    '※限界利益率＝限界利益÷売上高
                    s限界利益率 = l限界利益 / CLng(txt売上高.Text)
                Else
                    MsgBox("計算対象のいずれかがゼロの為計算できません" _
                            , MsgBoxStyle.Exclamation, "損益分岐点売上高")
                    Exit Sub
                End If

                ' A non-numeric fixed cost is reset to zero without a message, and the run
                ' continues with the break-even figure left at zero. A fixed cost that parses as
                ' zero stops the run with a message.
                If IsNumeric(txt固定費入力.Text) = True Then
                    'CLng(txt固定費入力.Text)がゼロは想定外
                    If CLng(txt固定費入力.Text) <> 0 And s限界利益率 <> 0 Then
                        '※損益分岐点売上高＝固定費÷限界利益率
                        l損益分岐点売上高 = CLng(CLng(txt固定費入力.Text) / s限界利益率)
                    Else
                        MsgBox("固定費がゼロの為計算できません" _
                                , MsgBoxStyle.Exclamation, "損益分岐点売上高")
                        Exit Sub
                    End If

                Else
                    txt固定費入力.Text = 0
                End If
            Else
                'いずれかの項目が未入力　または　数値以外が入っている場合
                MsgBox("入力項目には数値データを入力して下さい" _
                        , MsgBoxStyle.Exclamation, "損益分岐点売上高")
                Exit Sub
            End If

            '入力金額の再設定
            txt変動費入力.Text = Format(CLng(txt変動費入力.Text), "#,##0")
            txt固定費入力.Text = Format(CLng(txt固定費入力.Text), "#,##0")

            txt限界利益.Text = Format(l限界利益, "#,##0")
            ' Ordinary profit is read back from the marginal profit box just written, minus fixed
            ' cost, so 500,000 − 300,000 gives 200,000.
            txt経常利益.Text = Format(CLng(txt限界利益.Text) - CLng(txt固定費入力.Text), "#,##0")
            ' The ratio is shown as a percentage with two decimals, so 0.5 becomes "50.00%".
            txt限界利益率.Text = Format(s限界利益率 * 100, "####0.00") + "%"
            txt損益分岐点売上高.Text = Format(l損益分岐点売上高, "#,##0")
        Catch ex As Exception
            errProc("frmSonekiBunki-toolstripCmp_Click", ex.ToString())
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   Summary     :   終了のメニュークリック
    '
    '   Parameters  :   sender : イベントの発生源
    '                   e : イベントデータを格納している EventArgs
    '   Returns     :   なし
    '
    '   Called      :   自動
    '---------------------------------------------------------------------------
    Private Sub toolstripEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Disposing the form closes it.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmSonekiBunki-toolstripEnd_Click", ex.ToString())
        End Try
    End Sub

    '***************************************************************************
    '   Summary     :   売上高の取得
    '
    '   Parameters  :   
    '   Returns     :   売上高計
    '---------------------------------------------------------------------------
    Private Function get売上高() As Long
        Dim strSql As String = Nothing
        Dim arylst As New ArrayList
        Dim ll As Long = 0
        Dim sDate As fromToDate = Nothing
        Dim l売上高 As Long = 0

        Try
            ' fromToSet turns the selected year and month into the start and end days held in
            ' sDate. If it fails, the error is reported and the total returned is zero.
            If fromToSet(selDate, sDate) = True Then
                ' Rows with FS50010 = '1' are totalled as sales, leaving out tax rows and the slip
                ' total rows (99). BETWEEN includes both ends of the range.
                strSql = "select * from FS50"
                strSql = strSql & " where FS50010 = '1'"
                strSql = strSql & " and FS50040 between '" & sDate.startDay & "'"
                strSql = strSql & " and '" & sDate.endDay & "'"
                ' If the fetch returns False, the loop is skipped and zero is returned with no
                ' message.
                If FETCHCLS.fetchMei(strSql, arylst) = True Then
                    For ll = 0 To arylst.Count - 1
                        ' The list items are accessed late-bound. Among the rows kept, FS50020R
                        ' equal to "1" adds the amount and any other value subtracts it, so rows
                        ' of 50,000 with "1" and 10,000 with "2" total 40,000.
                        If arylst.Item(ll).FS50060R = 99 Or arylst.Item(ll).FS50120R = "zeicode" Then Continue For
                        If arylst.Item(ll).FS50020R = "1" Then
                            l売上高 = l売上高 + arylst.Item(ll).FS50200R
                        Else
                            l売上高 = l売上高 - arylst.Item(ll).FS50200R
                        End If
                    Next
                End If
            Else
                errProc("frmSonekiBunki-get売上高", "集計範囲取得に失敗しました")
            End If

            Return l売上高
        Catch ex As Exception
            ' Exceptions are rethrown to Search, whose Catch reports them through errProc.
            Throw
        End Try
    End Function

    '***************************************************************************
    '   Summary     :   変動費の取得
    '
    '   Parameters  :   
    '   Returns     :   変動費計
    '---------------------------------------------------------------------------
    Private Function get変動費() As Long
        Dim strSql As String = Nothing
        Dim arylst As New ArrayList
        Dim ll As Long = 0
        Dim sDate As fromToDate = Nothing
        Dim l変動費 As Long = 0

        Try
            If fromToSet(selDate, sDate) = True Then
                strSql = "select * from FS50"
                ' Rows with FS50010 = '3' are totalled as recorded variable costs, with the same
                ' sign rule and the same rows left out as sales.
                strSql = strSql & " where FS50010 = '3'"
                strSql = strSql & " and FS50040 between '" & sDate.startDay & "'"
                strSql = strSql & " and '" & sDate.endDay & "'"
                ' The fetch and loop mirror get売上高, so a change to the row filter or sign rule in
                ' one should be made in the other.
                If FETCHCLS.fetchMei(strSql, arylst) = True Then
                    For ll = 0 To arylst.Count - 1
                        If arylst.Item(ll).FS50060R = 99 Or arylst.Item(ll).FS50120R = "zeicode" Then Continue For
                        If arylst.Item(ll).FS50020R = "1" Then
                            l変動費 = l変動費 + arylst.Item(ll).FS50200R
                        Else
                            l変動費 = l変動費 - arylst.Item(ll).FS50200R
                        End If
                    Next
                End If
            Else
                errProc("frmSonekiBunki-get変動費", "集計範囲取得に失敗しました")
            End If

            Return l変動費

        Catch ex As Exception
            ' Rethrown so that the Catch in Search reports the failure.
            Throw
        End Try
    End Function

    '***************************************************************************
    '   Summary     :   選択日付
    '
    '   Parameters  :   
    '   Returns     :   日付
    '---------------------------------------------------------------------------
    Private Function selDate() As String
        Dim strDate As String
        ' The year and month combo texts are joined with sMark, and the result goes through
        ' cnvSeireki. Both totals use the string returned here as their date selection.
        strDate = cmbNen.Text & sMark
        strDate = strDate & cmbMonth.Text

        strDate = cnvSeireki(strDate)
        Return strDate
    End Function

    '---------------------------------------------------------------------------
    '   Summary     :   KeyDownイベント
    '
    '   Parameters  :   sender : イベントの発生源
    '                   e : イベントデータを格納している EventArgs
    '   Returns     :   なし
    '
    '   Called      :   自動
    '---------------------------------------------------------------------------
    Private Sub txt固定費入力_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt固定費入力.KeyDown
        Try
            '未入力ならエラー
            If e.KeyCode = Windows.Forms.Keys.Enter Or e.KeyCode = Windows.Forms.Keys.Tab Then
                If IsNumeric(txt固定費入力.Text) = False Then
                    MsgBox("数値を入力してください", MsgBoxStyle.Exclamation, "損益分岐点計算")
                    txt固定費入力.Text = 0
                End If
            End If

        Catch ex As Exception
            errProc("frmSonekiBunki-txt固定費入力_KeyDown", ex.ToString())
        End Try
    End Sub

    '***************************************************************************
    '   Summary     :   toolStripメニュー作成
    '
    '   Parameters  :   
    '   Returns     :   
    '---------------------------------------------------------------------------
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)

        Try
            ' Each icon is loaded from the icons folder under the application path. A missing file
            ' makes the Bitmap constructor throw, which is reported, and every item and handler
            ' after that point is then never added.
            With toolStripItemSearch
                .Text = "検索"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

            With toolStripItemUpd
                .Text = "計算"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_refresh.gif")
            End With
            toolStripName.Items.Add(toolStripItemUpd)

            toolStripName.Items.Add(toolStripSep)

            With toolStripItemEnd
                .Text = "閉じる"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            ' Handlers are attached once here. Calling this method again would add duplicate
            ' buttons and make each click run its handler twice.
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            AddHandler toolStripItemUpd.Click, AddressOf toolstripCmp_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click
        Catch ex As Exception
            errProc("frmSonekiBunki-toolStripMenuSet", ex.ToString)
        End Try

    End Sub

End Class
