' Fills the uri_meisai list view of frmtkMoto with the history rows for the header row selected in
' uri_header, and keeps a running balance on each row. The method first lets uriMeiSet decide
' whether there is anything to show. It then reads the opening balance from FT10ArrayList at the
' selected row's index and walks FS50ArrayList in order, so both lists must already be loaded and
' aligned with uri_header. Every row it adds has eleven columns, with the balance always in the
' last one.
Partial Public Class frmtkMoto
    Inherits System.Windows.Forms.Form

#Region "フォーム変数定義"
    '********************************************************************************
    'フォーム変数定義
    '********************************************************************************

#End Region

    ''' <summary>
    ''' Errors are not handled here: the Catch only rethrows, so any exception reaches the caller
    ''' with its original stack trace.
    ''' </summary>
    Private Function motoMeisaiDispFunc() As Boolean        '763:得意元帳変更[M]
        ' ********************************************************************************
        '概要:  履歴明細を表示する
        '
        '引数:  なし
        '
        '戻値:  Trueのみ返す
        ' ********************************************************************************
        Dim i As Integer = 0
        ' Counts only the detail rows shown, not the carry-forward row; the list width is chosen
        ' from it at the end.
        Dim meisaicnt As Integer = 0
        ' Row counter used to yield to the UI every 300 rows; cmp holds its remainder.
        Dim baicnt As Long = 0
        Dim cmp As Single = 0
        ' Running balance, seeded from the selected header's balance and written into column 10 of
        ' each row.
        Dim Zan As Long = 0

        Try

            ' uriMeiSet decides whether there are detail rows for the current selection; on False
            ' the list is only cleared.
            If uriMeiSet(True, -1) = True Then

                ' Needs a selected header row; its Index is also used as the index into
                ' FT10ArrayList.
                Dim selectItem As ListViewItem = uri_header.SelectedItems(0)

                Zan = FT10ArrayList(selectItem.Index).urizZan

                With uri_meisai
                    ' Redrawing is suspended until EndUpdate below, so the rows appear together.
                    .BeginUpdate()
                    .Items.Clear()

                    Dim noditem As ListViewItem

                    '最初に前月繰越の分も表示する。
                    noditem = New ListViewItem
                    noditem.Text = ""
                    noditem.SubItems.Add("")
                    noditem.SubItems.Add("")
                    ' The carry-forward row puts its label in column 3 and the opening balance in
                    ' column 10.
                    noditem.SubItems.Add("【前月繰越】")
                    noditem.SubItems.Add("")
                    noditem.SubItems.Add("")
                    ' 2007/01/17 表示項目追加 -------------------------------------------↓
                    noditem.SubItems.Add("")
                    noditem.SubItems.Add("")
                    noditem.SubItems.Add("")
                    noditem.SubItems.Add("")
                    ' 2007/01/17 表示項目追加 -------------------------------------------↑
                    noditem.SubItems.Add(Format(Zan, "#,##0"))
                    .Items.Add(noditem)

                    For i = 0 To FS50ArrayList.Count - 1
                        ' Records for which isZei on FS50120R is True are skipped entirely: no
                        ' row, no balance change, no count.
                        If isZei(FS50ArrayList(i).FS50120R) = False Then

                            noditem = New ListViewItem

                            ' Type 98 records go to the final branch: shaded AliceBlue, amount in
                            ' column 7, added to the balance.
                            If FS50ArrayList(i).FS50060R <> 98 Then

                                ' Only type 1 rows fill the first two columns with FS50030R and
                                ' FS50050R; other rows leave them blank.
                                If FS50ArrayList(i).FS50060R = 1 Then

                                    noditem.Text = FS50ArrayList(i).FS50030R
                                    noditem.SubItems.Add(FS50ArrayList(i).FS50050R)

                                Else
                                    noditem.Text = ""
                                    noditem.SubItems.Add("")
                                End If

                                If FS50ArrayList(i).FS50010R = "1" Then
                                    noditem.SubItems.Add(kName(FS50ArrayList(i).FS50010R, FS50ArrayList(i).FS50020R))
                                Else
                                    noditem.SubItems.Add(hName(FS50ArrayList(i).FS50020R))
                                End If

                                ' For FS50010R "1" the amount is multiplied by cmpMark both for
                                ' display and for the balance, so the sign of cmpMark decides
                                ' whether the row raises or lowers Zan.
                                If FS50ArrayList(i).FS50010R = "1" Then

                                    noditem.SubItems.Add(FS50ArrayList(i).FS50140R)
                                    noditem.SubItems.Add(Format(FS50ArrayList(i).FS50180R * cmpMark(FS50ArrayList(i).FS50010R, FS50ArrayList(i).FS50020R), editSu(False)))      '数量 '2006/07/18
                                    noditem.SubItems.Add(FS50ArrayList(i).FS50160R)
                                    noditem.SubItems.Add(Format(FS50ArrayList(i).FS50190R, "#####0.00"))              '単価 '2006/04/13
                                    noditem.SubItems.Add(Format(FS50ArrayList(i).FS50200R * cmpMark(FS50ArrayList(i).FS50010R, FS50ArrayList(i).FS50020R), "#,##0"))                   '売上金額 '2006/07/18
                                    noditem.SubItems.Add(Strings.Left(SyzeiName(FS50ArrayList(i).FS50170R), 1))                 '消費税
                                    noditem.SubItems.Add("")

                                    ' Example: with an opening balance of 10,000, an amount of
                                    ' 3,000 and cmpMark 1 gives 13,000, and a following non-"1"
                                    ' record of 5,000 brings it to 8,000.
                                    Zan = Zan + (FS50ArrayList(i).FS50200R * cmpMark(FS50ArrayList(i).FS50010R, FS50ArrayList(i).FS50020R))
                                Else
                                    ' Other records show no quantity or price; their amount goes
                                    ' into column 9 and is always subtracted from the balance.
                                    noditem.SubItems.Add(FS50ArrayList(i).FS50230R)
                                    noditem.SubItems.Add("")
                                    noditem.SubItems.Add("")
                                    If FS50ArrayList(i).FS50020R = "5" Then
                                        ' A single space counts as empty, so FS50120R and FS50240R
                                        ' are shown only when filled and only when FS50020R is
                                        ' "5".
                                        If FS50ArrayList(i).FS50120R <> Chr(32) Then
                                            noditem.SubItems.Add(FS50ArrayList(i).FS50120R)
                                        Else
                                            noditem.SubItems.Add("")
                                        End If

                                        If FS50ArrayList(i).FS50240R <> Chr(32) Then
                                            noditem.SubItems.Add(FS50ArrayList(i).FS50240R)
                                        Else
                                            noditem.SubItems.Add("")
                                        End If

                                    Else
                                        noditem.SubItems.Add("")
                                        noditem.SubItems.Add("")
                                    End If
                                    noditem.SubItems.Add("")
                                    noditem.SubItems.Add(Format(FS50ArrayList(i).FS50200R, "#,##0"))                   '売上金額

                                    ' Per-subitem colours take effect only once
                                    ' UseItemStyleForSubItems is False; column 9 holds the amount.
                                    noditem.UseItemStyleForSubItems = False
                                    noditem.SubItems(9).ForeColor = Color.Blue

                                    Zan = Zan - FS50ArrayList(i).FS50200R
                                End If

                            Else
                                noditem.Text = ""
                                noditem.SubItems.Add("")
                                noditem.SubItems.Add("")
                                noditem.SubItems.Add(FS50ArrayList(i).FS50140R)
                                noditem.SubItems.Add("")
                                noditem.SubItems.Add("")
                                noditem.SubItems.Add("")
                                noditem.SubItems.Add(Format(FS50ArrayList(i).FS50200R, "#,##0"))
                                noditem.SubItems.Add("")
                                noditem.SubItems.Add("")
                                ' Type 98 amounts are added without cmpMark.
                                Zan = Zan + FS50ArrayList(i).FS50200R
                                noditem.BackColor = Color.AliceBlue
                            End If

                            ' Every branch above adds ten columns before this, so the balance
                            ' lands in column 10, the same as on the carry-forward row.
                            noditem.SubItems.Add(Format(Zan, "#,##0"))

                            .Items.Add(noditem)

                            meisaicnt = meisaicnt + 1

                            baicnt = baicnt + 1
                            ' Yields on every 300th row (300, 600, ...) so the window keeps
                            ' processing messages, then sets the wait cursor again.
                            If baicnt >= 300 Then
                                cmp = baicnt Mod 300
                                If cmp = 0 Then
                                    Application.DoEvents()
                                    Cursor.Current = Cursors.WaitCursor
                                End If
                            End If
                        End If
                    Next
                    .EndUpdate()
                End With
                ' With 14 or more detail rows the list is widened to 759, otherwise it is set to
                ' 745; the carry-forward row is not counted.
                If meisaicnt >= 14 Then
                    uri_meisai.Width = 759
                Else
                    uri_meisai.Width = 745
                End If
            Else
                uri_meisai.Items.Clear()
            End If

            motoMeisaiDispFunc = True

        Catch ex As Exception
            Throw
        End Try


    End Function


End Class
