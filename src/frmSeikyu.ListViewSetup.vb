' Prepares and shows billing data on the form's list views. uriMeiSet loads the detail rows for
' one customer into FS50ArrayList and appends a consumption-tax summary row. seiPrint decides
' whether customer i goes to print, using the header checkboxes, chkAll and the code range combos.
' nyuDispFunc fills nyuView from customer totals, and viewInt defines the columns of six list
' views. Values are added to rows by position, so viewInt's column order must match the order in
' which the fill code adds subitems.
#Region "Option"
Option Strict Off
Option Explicit On
#End Region

Partial Public Class frmSeikyu
  Inherits System.Windows.Forms.Form

#Region "変数"
#End Region

#Region "請求見出し作成"
  ''************************************************
  '請求見出し作成
  ''************************************************
  Private Function uriMeiSet(Optional ByVal blnMeifetch As Boolean = False, Optional ByVal intArrayIndex As Integer = -1) As Boolean
    ' Returns True only when the detail fetch succeeds. It returns False when the date range
    ' cannot be resolved or the fetch fails, and errors are rethrown to the caller. With the
    ' default index of -1 the customer comes from the selected row of seikyu_header, so a row must
    ' be selected. Otherwise intArrayIndex points directly into FT10ArrayList.
    Dim FromTo As fromToDate
    Dim itmx As ListViewItem
    Dim seiMei As String
    Dim intMeiCnt As Integer = 0
    Dim zei As String = Nothing
    Dim intTmpIndex As Integer = 0
    Dim zeiRate As Single = 0.0

    Try
      ' The closing-period range from selDate drives both the tax rate lookup and the detail SQL.
      ' On failure the error is reported and the function leaves with its default result of False.
      If fromToShime(selDate, FromTo) = False Then
        errProc("frmSeikyu-uriMeiSet", "日付範囲の取得に失敗しました。")
        Exit Try
      End If

      ' SelectedItems(0) throws when nothing is selected, so callers without a selection must pass
      ' an explicit index.
      If intArrayIndex = -1 Then
        itmx = Me.seikyu_header.SelectedItems(0)
        intTmpIndex = itmx.Index
      Else
        intTmpIndex = intArrayIndex
      End If

      ' The rate is looked up at the start of the period and scaled by 100 for display: if
      ' syouhiZei returns 0.1, zeiRate is 10 and the label below ends in ";10%".
      zeiRate = syouhiZei(FromTo.startDay, False) * 100
      zei = zeiName(FT10ArrayList(intTmpIndex).uriZeikub, False) + "形式;" + CStr(zeiRate) + "%"

      '明細を取得するSQL文の組み立て
      seiMei = seiMeiSQL(FromTo, blnMeifetch, FT10ArrayList(intTmpIndex).uriCode)

      '請求見出の取得
      If FETCHCLS.fetchMei(seiMei, FS50ArrayList) = True Then
        ' The extra row is added only after a successful fetch, so it always follows the fetched
        ' detail rows at the end of FS50ArrayList.
        uriMeiSet = True
        intMeiCnt = FS50ArrayList.Count + 1
        Dim FS50Rec As New FETCHCLS.FS50TYPE
        FS50Rec.FS50010R = "1"
        FS50Rec.FS50020R = "1"
        FS50Rec.FS50120R = "【消費税】"
        ' The description shows the tax label plus the taxable amount with thousands separators; a
        ' taxable amount of 1234567 is shown as "(課税対象1,234,567)".
        FS50Rec.FS50140R = zei + "(課税対象" + Format(FT10ArrayList(intTmpIndex).uriUriZei, "#,##0") + ")"
        FS50Rec.FS50200R = FT10ArrayList(intTmpIndex).uriZei
        FS50ArrayList.Add(FS50Rec)
      Else
        uriMeiSet = False
        Exit Try
      End If
    Catch ex As Exception
      Throw
    End Try
  End Function
#End Region

#Region "請求書印刷"
  ''************************************************
  '請求書印刷表示
  ''************************************************
  Private Function seiPrint(ByRef uriData As ArrayList, ByVal i As Integer, Optional ByVal blnPutFlag As Boolean = False) As Boolean
    ' Left False unless one of the branches below accepts the row, so any row that is not matched
    ' is not printed.
    Dim flg As Boolean

    Try
      ' With no rows checked in seikyu_header, selection falls back to chkAll or the code range. A
      ' row qualifies only if it has a nonzero balance or a nonzero data count. The two blnPutFlag
      ' branches apply the same test.
      If Me.seikyu_header.CheckedItems.Count = 0 Then
        If blnPutFlag = False Then
          If chkAll.Checked = True Then
            If uriData(i).urizZan <> 0 Or _
               uriData(i).uriDataCnt <> 0 Then
              flg = True
            End If
          Else
            ' The range bounds are the trimmed first 13 characters of each combo's text, compared
            ' as strings. For example, "0015" lies between "0010" and "0020", but "100" sorts
            ' after "0020" and is excluded.
            If uriData(i).uriCode >= Trim(Strings.Left(cmbScode.Text, 13)) And uriData(i).uriCode <= Trim(Strings.Left(cmbEcode.Text, 13)) And _
               (uriData(i).urizZan <> 0 Or _
               uriData(i).uriDataCnt <> 0) Then
              flg = True
            End If
          End If
        Else
          If chkAll.Checked = True Then
            If uriData(i).urizZan <> 0 Or _
               uriData(i).uriDataCnt <> 0 Then
              flg = True
            End If
          Else
            If uriData(i).uriCode >= Trim(Strings.Left(cmbScode.Text, 13)) And uriData(i).uriCode <= Trim(Strings.Left(cmbEcode.Text, 13)) And _
               (uriData(i).urizZan <> 0 Or _
               uriData(i).uriDataCnt <> 0) Then
              flg = True
            End If
          End If
        End If
      Else
        ' Once any row is checked, the code range and chkAll are ignored; only checked rows with a
        ' nonzero balance or data count are printed.
        If blnPutFlag = False Then
          ' Guards against uriData holding more entries than the list view has rows, which would
          ' make Items.Item(i) throw.
          If i < seikyu_header.Items.Count Then
            If seikyu_header.Items.Item(i).Checked = True And _
               (uriData(i).urizZan <> 0 Or _
               uriData(i).uriDataCnt <> 0) Then
              flg = True
            End If
          End If
        Else
          If i < seikyu_header.Items.Count Then
            If seikyu_header.Items.Item(i).Checked = True And _
               (uriData(i).urizZan <> 0 Or _
               uriData(i).uriDataCnt <> 0) <> 0 Then
              flg = True
            End If
          End If
        End If
      End If
      seiPrint = flg
    Catch ex As Exception
      Throw
    End Try
  End Function
#End Region

#Region "入金一覧ヘッダー表示"
  ''************************************************
  '入金一覧要処理
  ''************************************************
  Private Function nyuDispFunc(ByRef FT10ArrayList As ArrayList) As Boolean
    ' Fills nyuView from the given customer totals, one row per entry. The ByRef parameter hides
    ' any form-level list of the same name inside this method. An empty list leaves the view and
    ' its width untouched and still returns True.
    Dim i As Integer = 0
    Dim uri3 As Long = 0
    Dim itmx As ListViewItem

    Try
      Cursor.Current = Cursors.WaitCursor

      '入金一覧表を表示する
      If FT10ArrayList.Count <> 0 Then
        With Me.nyuView
          .Items.Clear()

          ' Each row adds nine values in the same order as the nine nyuView columns set up in
          ' viewInt.
          For i = 0 To FT10ArrayList.Count - 1
            itmx = New ListViewItem
            ' Entries with a customer code are shown in full, including the terms text and the
            ' expected payment date.
            If FT10ArrayList(i).uriCode <> Nothing Then
              itmx.Text = FT10ArrayList(i).uriCode
              itmx.SubItems.Add(FT10ArrayList(i).uriName)
              itmx.SubItems.Add(strYaku(FT10ArrayList(i).uriYaku))
              ' The carried amount is the previous balance minus payments. For example, 50,000
              ' previous balance minus 30,000 paid gives 20,000.
              itmx.SubItems.Add(Format(FT10ArrayList(i).urizZan - FT10ArrayList(i).uriNyu, "#,##0"))
              itmx.SubItems.Add(Format(FT10ArrayList(i).uriUri, "#,##0"))
              itmx.SubItems.Add(Format(FT10ArrayList(i).uriZei, "#,##0"))
              itmx.SubItems.Add(Format(FT10ArrayList(i).uriUri + FT10ArrayList(i).uriZei, "#,##0"))
              ' The expected payment date is derived from the year and month combos together with
              ' the customer's payment terms.
              itmx.SubItems.Add(dateNyu(cmbNen.Text, cmbMonth.Text, FT10ArrayList(i).uriYaku))
              ' Balance = carried amount + sales + tax. Continuing the example, with sales of
              ' 10,000 and tax of 1,000 the expected payment is 11,000 and the balance is 20,000 +
              ' 11,000 = 31,000.
              uri3 = (FT10ArrayList(i).urizZan - FT10ArrayList(i).uriNyu + FT10ArrayList(i).uriUri + FT10ArrayList(i).uriZei)
              itmx.SubItems.Add(Format(uri3, "#,##0"))
              .Items.Add(itmx)
            Else
              ' Entries without a code but with a name get blank code, terms and date cells.
              ' Entries with neither are skipped entirely, so the view can have fewer rows than
              ' the list.
              If FT10ArrayList(i).uriName <> Nothing Then
                itmx.Text = ""
                itmx.SubItems.Add(FT10ArrayList(i).uriName)
                itmx.SubItems.Add("")
                itmx.SubItems.Add(Format(FT10ArrayList(i).urizZan - FT10ArrayList(i).uriNyu, "#,##0"))
                itmx.SubItems.Add(Format(FT10ArrayList(i).uriUri, "#,##0"))
                itmx.SubItems.Add(Format(FT10ArrayList(i).uriZei, "#,##0"))
                itmx.SubItems.Add(Format(FT10ArrayList(i).uriUri + FT10ArrayList(i).uriZei, "#,##0"))
                itmx.SubItems.Add("")
                uri3 = (FT10ArrayList(i).urizZan - FT10ArrayList(i).uriNyu + FT10ArrayList(i).uriUri + FT10ArrayList(i).uriZei)
                itmx.SubItems.Add(Format(uri3, "#,##0"))
                ' Every such row is shaded except when it is the last entry of the list.
                If i <> FT10ArrayList.Count - 1 Then
                  itmx.BackColor = Color.AliceBlue
                End If
                .Items.Add(itmx)
              End If
            End If
          Next
        End With

        ' With more than 20 entries the view is made 14 pixels wider than its usual 695.
        If FT10ArrayList.Count > 20 Then
          nyuView.Width = 709
        Else
          nyuView.Width = 695
        End If
      End If

      nyuDispFunc = True
    Catch ex As Exception
      Throw
    Finally
      ' Runs on success and on error, so the wait cursor set at the start never stays on.
      Cursor.Current = Cursors.Default
    End Try
  End Function
#End Region

#Region "リストビューの初期設定"
  ''************************************************
  '  リストビューの初期設定
  ''************************************************
  Private Function viewInt() As Boolean
    Try
      ' All six views get the same behaviour: Details view, no label editing, selection kept on
      ' focus loss, reorderable columns, full-row select and grid lines. Existing columns are
      ' cleared first, so repeated calls do not duplicate them.
      With seiView
        ' 一旦、全てのカラムを削除します
        .Columns.Clear()

        ' リストビューの幅を設定します
        .Width = 695

        ' ビューを設定します
        .View = View.Details

        ' ラベルの編集を不可にします
        .LabelEdit = False

        ' フォーカスを失っても選択状態を解除しません
        .HideSelection = False

        ' カラムの入れ換え可能
        .AllowColumnReorder = True
        ' 1 行選択（False だと、セルを選択し、リストビューの編集が可能な雰囲気になる）
        .FullRowSelect = True
        ' 罫線表示
        .GridLines = True

        ' カラムを追加します
        .Columns.Add("コード", 70, HorizontalAlignment.Right)
        .Columns.Add("得意先名", 115, HorizontalAlignment.Left)
        .Columns.Add("前回請求", 70, HorizontalAlignment.Right)
        .Columns.Add("入金額", 70, HorizontalAlignment.Right)
        .Columns.Add("差引金額", 70, HorizontalAlignment.Right)
        .Columns.Add("売上額", 70, HorizontalAlignment.Right)
        .Columns.Add("消費税", 70, HorizontalAlignment.Right)
        .Columns.Add("今回請求", 70, HorizontalAlignment.Right)
        .Columns.Add("約定", 55, HorizontalAlignment.Left)
        .Columns.Add("税", 30, HorizontalAlignment.Center)
      End With

      ' Uses the same ten columns as seiView. It also shows checkboxes, which seiPrint reads
      ' through CheckedItems to choose rows for printing.
      With seikyu_header
        ' 一旦、全てのカラムを削除します
        .Columns.Clear()

        ' リストビューの幅を設定します
        .Width = 695

        .CheckBoxes = True

        ' ビューを設定します
        .View = View.Details

        ' ラベルの編集を不可にします
        .LabelEdit = False

        ' フォーカスを失っても選択状態を解除しません
        .HideSelection = False

        ' カラムの入れ換え可能
        .AllowColumnReorder = True
        ' 1 行選択（False だと、セルを選択し、リストビューの編集が可能な雰囲気になる）
        .FullRowSelect = True
        ' 罫線表示
        .GridLines = True

        ' カラムを追加します
        .Columns.Add("コード", 70, HorizontalAlignment.Right)
        .Columns.Add("得意先名", 115, HorizontalAlignment.Left)
        .Columns.Add("前回請求", 70, HorizontalAlignment.Right)
        .Columns.Add("入金額", 70, HorizontalAlignment.Right)
        .Columns.Add("差引金額", 70, HorizontalAlignment.Right)
        .Columns.Add("売上額", 70, HorizontalAlignment.Right)
        .Columns.Add("消費税", 70, HorizontalAlignment.Right)
        .Columns.Add("今回請求", 70, HorizontalAlignment.Right)
        .Columns.Add("約定", 55, HorizontalAlignment.Left)
        .Columns.Add("税", 30, HorizontalAlignment.Center)
      End With

      ' Detail columns for the rows loaded by uriMeiSet; the product column takes most of the 695
      ' width.
      With seikyu_meisai
        ' 一旦、全てのカラムを削除します
        .Columns.Clear()

        ' リストビューの幅を設定します
        .Width = 695

        ' ビューを設定します
        .View = View.Details

        ' ラベルの編集を不可にします
        .LabelEdit = False

        ' フォーカスを失っても選択状態を解除しません
        .HideSelection = False

        ' カラムの入れ換え可能
        .AllowColumnReorder = True
        ' 1 行選択（False だと、セルを選択し、リストビューの編集が可能な雰囲気になる）
        .FullRowSelect = True
        ' 罫線表示
        .GridLines = True

        ' カラムを追加します
        .Columns.Add("伝票日付", 70, HorizontalAlignment.Right)
        .Columns.Add("伝票No", 70, HorizontalAlignment.Right)
        .Columns.Add("取引", 60, HorizontalAlignment.Center)
        .Columns.Add("商品名など", 250, HorizontalAlignment.Left)
        .Columns.Add("数量", 50, HorizontalAlignment.Right)
        .Columns.Add("単位", 50, HorizontalAlignment.Left)
        .Columns.Add("単価", 70, HorizontalAlignment.Right)
        .Columns.Add("金額", 70, HorizontalAlignment.Right)
      End With

      ' Nine columns matching the nine values nyuDispFunc adds per row. 695 is also the width
      ' nyuDispFunc restores when the list has 20 entries or fewer.
      With nyuView
        ' 一旦、全てのカラムを削除します
        .Columns.Clear()

        ' リストビューの幅を設定します
        .Width = 695

        ' ビューを設定します
        .View = View.Details

        ' ラベルの編集を不可にします
        .LabelEdit = False

        ' フォーカスを失っても選択状態を解除しません
        .HideSelection = False

        ' カラムの入れ換え可能
        .AllowColumnReorder = True
        ' 1 行選択（False だと、セルを選択し、リストビューの編集が可能な雰囲気になる）
        .FullRowSelect = True
        ' 罫線表示
        .GridLines = True

        ' カラムを追加します
        .Columns.Add("コード", 70, HorizontalAlignment.Left)
        .Columns.Add("得意先名", 115, HorizontalAlignment.Left)
        .Columns.Add("約定", 60, HorizontalAlignment.Left)
        .Columns.Add("繰越額", 70, HorizontalAlignment.Right)
        .Columns.Add("売上額", 70, HorizontalAlignment.Right)
        .Columns.Add("消費税", 70, HorizontalAlignment.Right)
        .Columns.Add("入金予定額", 80, HorizontalAlignment.Right)
        .Columns.Add("入金予定日", 80, HorizontalAlignment.Right)
        .Columns.Add("残高", 80, HorizontalAlignment.Right)
      End With

      ' Checkboxes are turned on here before the With block; the other settings follow in the same
      ' way as for seikyu_header.
      sei_r_header.CheckBoxes = True
      With sei_r_header
        ' 一旦、全てのカラムを削除します
        .Columns.Clear()

        ' リストビューの幅を設定します
        .Width = 685

        ' ビューを設定します
        .View = View.Details

        ' ラベルの編集を不可にします
        .LabelEdit = False

        ' フォーカスを失っても選択状態を解除しません
        .HideSelection = False

        ' カラムの入れ換え可能
        .AllowColumnReorder = True
        ' 1 行選択（False だと、セルを選択し、リストビューの編集が可能な雰囲気になる）
        .FullRowSelect = True
        ' 罫線表示
        .GridLines = True

        ' カラムを追加します
        .Columns.Add("コード", 70, HorizontalAlignment.Right)
        .Columns.Add("得意先名", 120, HorizontalAlignment.Left)
        .Columns.Add("前回請求", 70, HorizontalAlignment.Right)
        .Columns.Add("入金額", 70, HorizontalAlignment.Right)
        .Columns.Add("差引金額", 70, HorizontalAlignment.Right)
        .Columns.Add("売上額", 70, HorizontalAlignment.Right)
        .Columns.Add("消費税", 70, HorizontalAlignment.Right)
        .Columns.Add("今回請求", 70, HorizontalAlignment.Right)
        .Columns.Add("約定", 40, HorizontalAlignment.Left)
        .Columns.Add("税", 30, HorizontalAlignment.Center)
      End With

      ' Same detail layout as seikyu_meisai, but narrower overall at 685, with the product column
      ' reduced from 250 to 240.
      With sei_r_meisai
        ' 一旦、全てのカラムを削除します
        .Columns.Clear()

        ' リストビューの幅を設定します
        .Width = 685

        ' ビューを設定します
        .View = View.Details

        ' ラベルの編集を不可にします
        .LabelEdit = False

        ' フォーカスを失っても選択状態を解除しません
        .HideSelection = False

        ' カラムの入れ換え可能
        .AllowColumnReorder = True
        ' 1 行選択（False だと、セルを選択し、リストビューの編集が可能な雰囲気になる）
        .FullRowSelect = True
        ' 罫線表示
        .GridLines = True

        ' カラムを追加します
        .Columns.Add("伝票日付", 70, HorizontalAlignment.Right)
        .Columns.Add("伝票No", 70, HorizontalAlignment.Right)
        .Columns.Add("取引", 60, HorizontalAlignment.Center)
        .Columns.Add("商品名など", 240, HorizontalAlignment.Left)
        .Columns.Add("数量", 50, HorizontalAlignment.Right)
        .Columns.Add("単位", 50, HorizontalAlignment.Left)
        .Columns.Add("単価", 70, HorizontalAlignment.Right)
        .Columns.Add("金額", 70, HorizontalAlignment.Right)
      End With
      ' Reached only when every view was set up; any exception is passed on to the caller instead
      ' of returning False.
      viewInt = True
    Catch ex As Exception
      Throw
    End Try
  End Function
#End Region

End Class
