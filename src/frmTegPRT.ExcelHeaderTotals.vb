'------------------------------------------------------------------------------
'手形一覧表
'------------------------------------------------------------------------------
Partial Public Class frmTegPRT
    Inherits System.Windows.Forms.Form

#Region "EXCELヘッダ出力"
    ''' <summary>
    ''' Writes the title, creation date, period and eight column headings onto the sheet passed in.
    ''' The parameter has no declared type, so every member access on it is late-bound to the object
    ''' the caller supplies. Any exception goes back to the caller, and True is the only value
    ''' returned.
    ''' </summary>
    Private Function tkHeader(ByVal wsName) As Boolean
        Dim sTitle As String

        Try
            ' Only the first tab gives the unsettled (未決済) title; any other selected tab gives the
            ' settled (決済) title.
            If tgTab.SelectedIndex = 0 Then
                sTitle = "未決済"
            Else
                sTitle = "決済"
            End If

            With wsName
                '項目見出し作成
                '表題
                .Range(.Cells(1, 2), .Cells(1, 5)).MergeCells = True
                .Range(.Cells(1, 2), .Cells(1, 5)).HorizontalAlignment = -4108 'xlCenter
                ' The title fills the merged B1:E1 range; on the first tab it reads 取引先別未決済手形一覧表.
                .Range(.Cells(1, 2), .Cells(1, 5)).Value = "取引先別" & sTitle & "手形一覧表"

                '作成日
                .Range(.Cells(1, 1), .Cells(1, 1)).HorizontalAlignment = -4131 'xlLeft
                ' The & operator turns today's date into text in the current culture's format
                ' before the suffix is added.
                .Cells(1, 1).Value = System.DateTime.Today & "作成"
                '抽出期間
                .Cells(1, 8).Value = "【" & cmbTeg.Text & "】"

                ' Row 2 holds the centred, underlined headings across columns 1 to 8, so any data
                ' rows have to start at row 3 or below.
                .Range(.Cells(2, 1), .Cells(2, 8)).HorizontalAlignment = -4108 'xlCenter
                .Range(.Cells(2, 1), .Cells(2, 8)).Borders(9).LineStyle = 1 ':下罫線
                '項目見出し作成
                .Cells(2, 1).Value = "取引先名"
                ' The sheet always puts the partner name in column 1, in either list order, unlike
                ' the on-screen list in date order.
                .Cells(2, 2).Value = "手形期日"
                .Cells(2, 3).Value = "振出日"
                .Cells(2, 4).Value = "伝票No"
                .Cells(2, 5).Value = "手形No"
                .Cells(2, 6).Value = "金額"
                .Cells(2, 7).Value = "銀行名"
                .Cells(2, 8).Value = "備考"
            End With

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region


#Region "EXCELデータ出力"
    ''' <summary>
    ''' Writes one subtotal row at row lineCnt. The amount always goes in column 6, under the 金額
    ''' heading, with ")" in column 7 to close the bracket opened by the label.
    ''' </summary>
    Private Function keiExcel(ByVal wsName As Object, ByVal strName As String, ByVal lngKei As Long, ByVal lineCnt As Long) As Boolean
        Try
            With wsName
                ' In date order, the label is "(" plus strName in column 4. Otherwise a fixed
                ' partner-total label goes in column 1 and strName is not used.
                If opDay.Checked = True Then
                    .Range(.Cells(lineCnt, 4), .Cells(lineCnt, 4)).HorizontalAlignment = -4131 'xlLeft
                    '「 ( 」
                    .Cells(lineCnt, 4).Value = "(" & strName
                Else
                    .Range(.Cells(lineCnt, 1), .Cells(lineCnt, 1)).HorizontalAlignment = -4131 'xlLeft
                    .Cells(lineCnt, 1).Value = "(□  取引先計  □"
                End If
                ' The amount is written as text with thousands separators. For example, 1234567
                ' becomes "1,234,567", and 0 becomes "0" because of the trailing 0 in the pattern.
                .Cells(lineCnt, 6).Value = Format(lngKei, "###,##0")
                .Cells(lineCnt, 7).Value = ")"
            End With

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region


#Region "画面クリア・項目見出し作成"
    '引数  とくになし
    Private Function viewInt() As Boolean
        ' Resets both list views to the same layout. Columns are cleared first so that calling
        ' this again, such as after the order option changes, does not add the columns twice.
        Try
            '画面クリア------------------------
            With mkView
                .Columns.Clear()  '一覧クリア
                ' The eight column widths add up to 640, so they fit inside this width of 645.
                .Width = 645
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                '項目見出し作成
                If opDay.Checked = True Then
                    ' In date order the due date comes first and the partner name is the fourth
                    ' column; otherwise the name comes first. The amount stays at index 5 in both
                    ' orders, so code that adds rows must follow the column order of the current
                    ' mode.
                    .Columns.Add("手形期日", 80, HorizontalAlignment.Left)
                    .Columns.Add("振出日", 80, HorizontalAlignment.Right)
                    .Columns.Add("伝票No", 60, HorizontalAlignment.Right)
                    .Columns.Add("取引先名", 100, HorizontalAlignment.Left)
                    .Columns.Add("手形No", 60, HorizontalAlignment.Left)
                    .Columns.Add("金額", 80, HorizontalAlignment.Right)
                    .Columns.Add("銀行名", 100, HorizontalAlignment.Left)
                    .Columns.Add("備考", 80, HorizontalAlignment.Left)
                Else
                    .Columns.Add("取引先名", 100, HorizontalAlignment.Left)
                    .Columns.Add("手形期日", 80, HorizontalAlignment.Left)
                    .Columns.Add("振出日", 80, HorizontalAlignment.Right)
                    .Columns.Add("伝票No", 60, HorizontalAlignment.Right)
                    .Columns.Add("手形No", 60, HorizontalAlignment.Left)
                    .Columns.Add("金額", 80, HorizontalAlignment.Right)
                    .Columns.Add("銀行名", 100, HorizontalAlignment.Left)
                    .Columns.Add("備考", 80, HorizontalAlignment.Left)
                End If
            End With

            ' ksView gets the same settings and columns as mkView, so the two lists line up column
            ' for column.
            With ksView
                .Columns.Clear()  '一覧クリア
                .Width = 645
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True

                '項目見出し作成
                If opDay.Checked = True Then
                    .Columns.Add("手形期日", 80, HorizontalAlignment.Left)
                    .Columns.Add("振出日", 80, HorizontalAlignment.Right)
                    .Columns.Add("伝票No", 60, HorizontalAlignment.Right)
                    .Columns.Add("取引先名", 100, HorizontalAlignment.Left)
                    .Columns.Add("手形No", 60, HorizontalAlignment.Left)
                    .Columns.Add("金額", 80, HorizontalAlignment.Right)
                    .Columns.Add("銀行名", 100, HorizontalAlignment.Left)
                    .Columns.Add("備考", 80, HorizontalAlignment.Left)
                Else
                    .Columns.Add("取引先名", 100, HorizontalAlignment.Left)
                    .Columns.Add("手形期日", 80, HorizontalAlignment.Left)
                    .Columns.Add("振出日", 80, HorizontalAlignment.Right)
                    .Columns.Add("伝票No", 60, HorizontalAlignment.Right)
                    .Columns.Add("手形No", 60, HorizontalAlignment.Left)
                    .Columns.Add("金額", 80, HorizontalAlignment.Right)
                    .Columns.Add("銀行名", 100, HorizontalAlignment.Left)
                    .Columns.Add("備考", 80, HorizontalAlignment.Left)
                End If
            End With

            ' True is returned only when every step succeeds; any failure is rethrown to the
            ' caller.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
