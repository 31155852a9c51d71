''' <summary>
''' Lets the user pick a due date with year, month and day combo boxes. It lists the FS50 rows for
''' that date whose FS50260 is not '1', and after confirmation it sets FS50260 to '1' for exactly
''' those rows. The two option buttons switch the query between two FS50010 values and the name
''' lookup between the FT10 and FS10 tables; the code's own comments tie opJyu to notes receivable.
''' Each search goes through dataDisp, which runs GetDispData to fill the shared tegArray field and
''' then tegDispFunc to draw it into tegView. The update button is enabled only after a search
''' returns data, and any date change disables it again, so a settlement applies to the date last
''' searched.
''' </summary>
Public Class frmTegINP

    ''' <summary>
    ''' Holds the rows that fetchMei loads in GetDispData and that tegDispFunc reads, so it reflects
    ''' the last search.
    ''' </summary>
    Dim tegArray As New System.Collections.ArrayList
    ''' <summary>
    ''' These toolbar buttons are created in code rather than in the designer, so toolStripMenuSet
    ''' adds them to the strip and wires their Click events with AddHandler.
    ''' </summary>
    Dim toolStripItemSearch As New System.Windows.Forms.ToolStripButton
    Dim toolStripItemUpd As New System.Windows.Forms.ToolStripButton
    Dim toolStripSep As New System.Windows.Forms.ToolStripSeparator
    Dim toolStripItemEnd As New System.Windows.Forms.ToolStripButton

    Private Sub frmTegINP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            ' The toolbar is built first; an icon load failure is reported inside toolStripMenuSet
            ' and does not stop the rest of the load.
            toolStripMenuSet(ToolStrip)

            If viewInt() = True Then
                If setNen(cmbNen, Nothing, False, True) = True Then
                    If setMdate(cmbMonth, Nothing, False) = True Then
                        If setDay(cmbDay, Nothing) = True Then
                            ' Setting Checked in code does not raise Click, so nothing is searched
                            ' on load, and the update button stays disabled until a search finds
                            ' data.
                            opJyu.Checked = True
                            toolStripItemUpd.Enabled = False
                        Else
                            errProc("frmTegINP-Load", "処理日付設定に失敗しました。")
                        End If
                    Else
                        errProc("frmTegINP-Load", "処理日付設定に失敗しました。")
                    End If
                Else
                    errProc("frmTegINP-Load", "処理日付設定に失敗しました。")
                End If
            Else
                errProc("frmTegINP-Load", "リストビュー設定に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmTegINP-Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shares the SelectedIndexChanged events of all three combos, including the index changes
    ''' daySet makes while scanning, so any date change disables settlement until the user searches
    ''' again.
    ''' </summary>
    Private Sub cmbDate_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNen.SelectedIndexChanged, cmbMonth.SelectedIndexChanged, cmbDay.SelectedIndexChanged
        toolStripItemUpd.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs together with cmbDate_Changed on year and month changes, because the number of valid
    ''' days depends on both (February in leap years).
    ''' </summary>
    Private Sub cmbMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMonth.SelectedIndexChanged, cmbNen.SelectedIndexChanged
        Try
            If cmbDaySet(cmbDay) = False Then
                errProc("frmTegeINP-cmbMonth_SelectedIndexChanged", "処理日付設定に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmTegINP-cmbMonth_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    Private Function cmbDaySet(ByVal cmbName As System.Windows.Forms.ComboBox) As Boolean
        Dim strDay() As String = {}
        Dim i As Integer = 0

        Try
            strDay = {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", _
                    "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", _
                    "25", "26", "27", "28", "29", "30", "31"}

            cmbName.Items.Clear()

            ' Months that are neither listed here nor "02" get 30 days; for example "04" adds
            ' indices 0 to 29, giving "01" to "30".
            If cmbMonth.Text = "01" Or _
               cmbMonth.Text = "03" Or cmbMonth.Text = "05" Or cmbMonth.Text = "07" Or _
               cmbMonth.Text = "08" Or cmbMonth.Text = "10" Or cmbMonth.Text = "12" Then
                For i = 0 To UBound(strDay)
                    cmbName.Items.Add(strDay(i))
                Next
            ElseIf cmbMonth.Text = "02" Then
                ' leapyear is compared with 29: a match adds indices 0 to 28 ("01" to "29"),
                ' otherwise 0 to 27 gives 28 days.
                If leapyear(cmbNen.Text) = 29 Then    '閏年
                    For i = 0 To 28
                        cmbName.Items.Add(strDay(i))
                    Next
                Else
                    For i = 0 To 27
                        cmbName.Items.Add(strDay(i))
                    Next
                End If
            Else
                For i = 0 To 29
                    cmbName.Items.Add(strDay(i))
                Next
            End If

            ' After refilling, the day is defaulted to today's day of month.
            If daySet(cmbName) = True Then
                cmbDaySet = True
            Else
                cmbDaySet = False
            End If

        Catch ex As Exception
            cmbDaySet = False
        End Try
    End Function

    Private Function daySet(ByVal cmbName As System.Windows.Forms.ComboBox) As Boolean
        Dim wkBindate() As String
        Dim i As Integer = 0

        Try
            daySet = True
            ' Today is turned into text with the current culture and split on sMark, and the third
            ' segment is taken as the day; a string with fewer than three segments throws, and the
            ' function returns False.
            wkBindate = Split(System.DateTime.Today, sMark)

            ' Selects each item in turn and stops at the match; with no match the last item stays
            ' selected, so today the 31st in a 30-day month leaves "30" selected.
            For i = 0 To cmbName.Items.Count - 1
                cmbName.SelectedIndex = i

                If cmbName.Text = wkBindate(2) Then
                    Exit For
                End If
            Next
        Catch ex As Exception
            daySet = False
        End Try

    End Function

    ''' <summary>
    ''' Switching the note type re-runs the search so the list and the update filter use the newly
    ''' checked option.
    ''' </summary>
    Private Sub opJyu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opJyu.Click
        Try
            If dataDisp() = False Then
                errProc("frmTegINP-opJyu_Click", "検索処理に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmTegINP-opJyu_Click", ex.ToString)
        End Try
    End Sub

    Private Sub opShi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opShi.Click
        Try
            If dataDisp() = False Then
                errProc("frmTegINP-opShi_Click", "検索処理に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmTegINP-opShi_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If dataDisp() = False Then
                errProc("frmTegINP-toolstripSearch_Click", "検索処理に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmTegINP-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The message shows the combo text, while the SQL is built only after confirmation, from
        ' the same combos through selDate.
        Dim wkmsg As String = cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日期日の手形データ" & vbCrLf & "を決済しますよろしいですか？"
        Dim s As String = Nothing

        Try
            s = MsgBox(wkmsg, MsgBoxStyle.YesNo Or _
                                      MsgBoxStyle.Question, "手形決済処理")

            If s = vbYes Then
                Dim wkSQL As String = updTegSQL()

                ' Redisplay uses the same filter, and rows just set to '1' no longer match, so
                ' they drop out of the list.
                If exeSQL(wkSQL, Nothing, Nothing) = True Then
                    If dataDisp() = False Then
                        errProc("frmtegINP-toolstripUpd_Click", "データ再表示に失敗しました")
                    End If
                Else
                    errProc("frmtegINP-toolstripUpd_Click", "手形決済処理に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmTegINP-toolstripUpd_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Disposing the form closes it.
            Dispose()
        Catch ex As Exception
            errProc("frmTegINP-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True whenever no exception occurs, even when nothing is found; exceptions from
    ''' GetDispData or tegDispFunc are rethrown to the calling event handler.
    ''' </summary>
    Private Function dataDisp() As Boolean
        Try
            If GetDispData() = True Then
                toolStripItemUpd.Enabled = True

                If tegDispFunc() = False Then
                    errProc("frmTegINP-dataDisp", "手形データ表示に失敗しました")
                End If
            Else
                ' No data: the list is cleared and settlement is blocked.
                toolStripItemUpd.Enabled = False
                tegView.Items.Clear()
            End If

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function GetDispData() As Boolean
        Dim wkSQL As String = Nothing

        Try
            ' This filter must stay identical to the WHERE clause in updTegSQL so that the update
            ' touches exactly the rows on screen.
            wkSQL = "select * from FS50"

            If opJyu.Checked = True Then
                wkSQL = wkSQL & " where FS50010 = '" & "2" & "'"
            Else
                wkSQL = wkSQL & " where FS50010 = '" & "4" & "'"
            End If

            wkSQL = wkSQL & " and FS50020 = '" & "5" & "'"
            ' Single quotes are doubled so the date stays one SQL string literal.
            wkSQL = wkSQL & " and FS50240 = '" & Replace(selDate(), "'", "''") & "'"
            wkSQL = wkSQL & " and FS50240 <> '" & " " & "'"
            wkSQL = wkSQL & " and FS50260 <> '" & "1" & "'"

            ' fetchMei fills tegArray, which tegDispFunc reads next.
            Return fetchMei(wkSQL, tegArray)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function selDate() As String
        Dim wkDate As String

        ' Joins year, month and day with sMark, and cnvSeireki converts the result before it is
        ' compared with FS50240.
        wkDate = cmbNen.Text & sMark
        wkDate = wkDate & cmbMonth.Text & sMark
        wkDate = wkDate & cmbDay.Text

        wkDate = cnvSeireki(wkDate)

        Return wkDate
    End Function

    Private Function tegDispFunc() As Boolean
        Dim i As Long = 0
        Dim w As Integer = 0
        Dim wkkcoll As New System.Collections.ArrayList
        Dim wkBankArray As System.Collections.ArrayList
        Dim Item As System.Windows.Forms.ListViewItem
        Dim temp As Long = 0
        Dim wkSQL As String = Nothing

        Try
            wkBankArray = New System.Collections.ArrayList
            ' With no rows the list is left as it was; dataDisp clears it only when GetDispData
            ' returns False.
            If tegArray.Count <> 0 Then
                '銀行名・支店名の取得
                If opJyu.Checked = True Then    '受取手形の場合
                    wkSQL = "select * from FT10 order by FT10010"

                    If fetchFT10(wkSQL, wkBankArray) = True Then
                        For i = 0 To wkBankArray.Count - 1
                            ' wkkcoll holds only the key of each lookup row, in the same order as
                            ' wkBankArray, so an index found in wkkcoll addresses the matching
                            ' wkBankArray entry; if the fetch fails, wkkcoll stays empty and every
                            ' partner name is blank.
                            wkkcoll.Add(wkBankArray(i).FT10010R)
                        Next
                    End If
                Else                            '支払手形の場合
                    wkSQL = "select * from FS10 order by FS10010"

                    If fetchFS10(wkSQL, wkBankArray) = True Then
                        For i = 0 To wkBankArray.Count - 1
                            wkkcoll.Add(wkBankArray(i).FS10010R)
                        Next
                    End If
                End If

                With tegView
                    .Items.Clear()

                    For w = 0 To tegArray.Count - 1
                        Item = New ListViewItem
                        Item.Text = tegArray(w).FS50240R
                        Item.SubItems.Add(tegArray(w).FS50120R)
                        ' IndexOf compares with Equals, so the key types must match as well as
                        ' their values.
                        temp = wkkcoll.IndexOf(tegArray(w).FS50070R)
                        ' When FS50070R has no matching partner key, an empty partner name is added
                        ' for that row.
                        If temp <> -1 Then
                            If opJyu.Checked = True Then
                                Item.SubItems.Add(wkBankArray(temp).FT10060R)
                            Else
                                Item.SubItems.Add(wkBankArray(temp).FS10060R)
                            End If
                        Else
                            Item.SubItems.Add("")
                        End If
                        ' Amount with thousands separators, for example 1234567 becomes
                        ' "1,234,567".
                        Item.SubItems.Add(Format(tegArray(w).FS50200R, "#,##0"))
                        Item.SubItems.Add(tegArray(w).FS50140R)
                        Item.SubItems.Add(tegArray(w).FS50230R)

                        .Items.Add(Item)
                    Next
                    .Focus()
                End With

                '手形を登録している場合はリストビューの幅を増やす
                If tegArray.Count >= 20 Then
                    ' At 20 rows or more the list is made 14 pixels wider than the 545 set in
                    ' viewInt.
                    tegView.Width = 559
                Else
                    tegView.Width = 545
                End If
            End If

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function updTegSQL() As String
        Dim wkSQL As String = Nothing

        Try
            ' Sets FS50260 to '1' under the same WHERE clause as GetDispData; the FS50260 <> '1'
            ' condition leaves rows already marked untouched.
            wkSQL = "update FS50 set FS50260 = '" & "1" & "'"

            If opJyu.Checked = True Then
                wkSQL = wkSQL & " where FS50010 = '" & "2" & "'"
            Else
                wkSQL = wkSQL & " where FS50010 = '" & "4" & "'"
            End If

            wkSQL = wkSQL & " and FS50020 = '" & "5" & "'"
            wkSQL = wkSQL & " and FS50240 = '" & Replace(selDate(), "'", "''") & "'"
            wkSQL = wkSQL & " and FS50240 <> '" & " " & "'"
            wkSQL = wkSQL & " and FS50260 <> '" & "1" & "'"

            Return wkSQL
        Catch ex As Exception
            Throw

        End Try
    End Function

    Private Function viewInt() As Boolean
        Try
            With tegView
                ' Columns are rebuilt from scratch, so repeated calls do not duplicate them.
                .Columns.Clear()                                            '列のクリア
                .Width = 545                                                'サイズ
                .View = View.Details                                        '表示形式

                .LabelEdit = False                                          'ラベルの編集
                .HideSelection = False                                      'フォーカスを失ったときに選択されているかどうか
                .AllowColumnReorder = True                                  '列の入れ替え
                .FullRowSelect = True                                       '行を選択
                .GridLines = True                                           '罫線表示

                ' The six columns must stay in the order in which tegDispFunc adds sub items;
                ' their widths total 540, inside the 545 width.
                .Columns.Add("手形期日", 80, HorizontalAlignment.Left)      '最初の列ヘッダー
                .Columns.Add("手形No", 60, HorizontalAlignment.Right)       '2番目の列ヘッダー
                .Columns.Add("取引先名", 120, HorizontalAlignment.Left)     '3番目の列ヘッダー
                .Columns.Add("金額", 80, HorizontalAlignment.Right)         '4番目の列ヘッダー
                .Columns.Add("銀行名", 100, HorizontalAlignment.Left)       '5番目の列ヘッダー
                .Columns.Add("備考", 100, HorizontalAlignment.Left)         '6番目の列ヘッダー
            End With

            viewInt = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Module    : frmTegINP
    ' Procedure : toolStripMenuSet
    ' Date      : 2009/02/23
    ' Note      : ツールストリップメニュー設定
    '---------------------------------------------------------------------------------------
    '
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        Try
            ' Each icon is loaded from the icons folder under GetAppPath(); a missing file throws,
            ' and the catch then skips the remaining buttons and all three AddHandler calls.
            With toolStripItemSearch
                .Text = "検索"
                .Image = New System.Drawing.Bitmap(GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)                            '検索開始

            With toolStripItemUpd
                .Text = "更新"
                .Image = New System.Drawing.Bitmap(GetAppPath() & "/icons/action_refresh_blue.gif")
            End With
            toolStripName.Items.Add(toolStripItemUpd)
            toolStripName.Items.Add(toolStripSep)

            With toolStripItemEnd
                .Text = "閉じる"
                .Image = New System.Drawing.Bitmap(GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)                               '閉じる

            ' Handlers are attached only after all buttons are added, so a failure above leaves
            ' the buttons already on the strip inactive.
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            AddHandler toolStripItemUpd.Click, AddressOf toolstripUpd_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As Exception
            errProc("frmTegInp-toolStripMenuSet", ex.ToString)
        End Try
    End Sub
End Class
