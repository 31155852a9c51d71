' Sets up part of the frmMT10 form: its toolbar and a staff combo box, and makes two text boxes
' select all their text when they get focus. toolStripMenuSet adds three top-level items to the
' given ToolStrip. Each item gets an icon loaded from the icons folder under
' FETCHCLS.GetAppPath(), and each click is wired to a handler on this form. 保守用担当者セット fills
' cmbTanto from FS41ArrayList, putting the given code first. It returns False if filling fails.
Option Strict Off
Option Explicit On
Partial Public Class frmMT10
    Inherits System.Windows.Forms.Form


    '更新ボタン
    '印刷         
    '閉じる        

    '*********************************************************************************
    '*　処理概要　  :toolstrip設定
    '*　パラメータ  :なし
    '*　戻り値　　　:なし
    '*********************************************************************************
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)

        ' If an icon file can't be loaded, the Bitmap constructor throws and errProc is called.
        ' Items already added stay on the strip, and no click handlers are attached, because the
        ' handlers are wired only after all items are added.
        Try
            '更新
            With toolStripItemUpd
                .Text = "更新(&U)"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/action_refresh_blue.gif")
            End With
            toolStripName.Items.Add(toolStripItemUpd)
            '印刷
            toolStripItemPrint.Text = "印刷(&X)"
            toolStripItemPrintPreView.Text = "プレビュー(&V)"
            ' Print and preview sit inside this dropdown, so the strip gets only three top-level
            ' entries.
            With toolStripDropDownPrint
                .Text = "印刷(&I)"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/table.gif")
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(toolStripDropDownPrint)
            '閉じる
            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            'イベント
            '更新
            AddHandler toolStripItemUpd.Click, AddressOf Me.toolstripUpd_Click
            '印刷
            AddHandler toolStripItemPrint.Click, AddressOf Me.toolstripExcelPut_Click
            '印刷プレビュー
            AddHandler toolStripItemPrintPreView.Click, AddressOf Me.toolstripExcelPreView_Click
            '閉じる
            AddHandler toolStripItemEnd.Click, AddressOf Me.toolstripEnd_Click


        Catch ex As Exception
            Call errProc("frmMT10-toolStripMenuSet", ex.ToString)
        End Try

    End Sub

    '*********************************************************************************
    '*　処理概要　  :保守用担当者セット
    '*********************************************************************************
    Private Function 保守用担当者セット(ByVal tancode As String) As Boolean
        Dim Index As Long = 0
        Dim arrayCnt As Integer = 0

        Try
            '戻り値をｾｯﾄ
            保守用担当者セット = True

            ' If no entries end up in the list, setting SelectedIndex to 0 throws, and the Catch
            ' makes the function return False.
            With cmbTanto
                'コンボボックスの初期化
                .Items.Clear()
                '実行時に先頭に存在している人を先頭に表示する処理
                If (FS41ArrayList.Count <> 0) Then
                    ' The position found in FS41IndexArray is used directly as an index into
                    ' FS41ArrayList, so both lists must hold the same entries in the same order.
                    Index = FS41IndexArray.IndexOf(Trim(tancode))

                    If Index <> -1 Then
                        ' For example, code "5" with FS41030R "ABCDEFGHIJ" gives "5   ABCDEFGH":
                        ' the code padded to 3 characters, a space, then the first 8 characters of
                        ' the name.
                        .Items.Add(tancode.PadRight(3) + " " + Strings.Left(FS41ArrayList(Index).FS41030R, 8))
                    End If
                    For arrayCnt = 0 To FS41ArrayList.Count - 1 '20200205
                        ' Skipping the matching code keeps the entry added first from appearing
                        ' twice.
                        If FS41ArrayList(arrayCnt).FS41010R <> Trim(tancode) Then
                            .Items.Add(FS41ArrayList(arrayCnt).FS41010R.PadRight(3) & " " & Strings.Left(FS41ArrayList(arrayCnt).FS41030R, 8))

                        End If
                    Next
                End If

                '保守員名表示
                .SelectedIndex = 0
            End With

        Catch ex As Exception
            保守用担当者セット = False
            Exit Function
        End Try

    End Function

    '保守員残
    Private Sub txttkZan_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txttkZan.GotFocus
        Try
            With txttkZan
                '全選択状態にする
                .SelectionStart = 0
                ' Selecting the whole text means a value typed after focusing replaces the old
                ' one.
                .SelectionLength = Len(.Text)
                .Focus()
            End With

        Catch ex As Exception
            Call errProc("frmMT10-txttkZan_GotFocus", ex.ToString)
        End Try

    End Sub

    '指令残
    Private Sub txtshiZan_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtshiZan.GotFocus
        Try
            With txtshiZan
                '全選択状態にする
                .SelectionStart = 0
                ' This uses the same whole-text selection as txttkZan, for the same reason.
                .SelectionLength = Len(.Text)
                .Focus()
            End With

        Catch ex As Exception
            Call errProc("frmMT10-txtshiZan_GotFocus", ex.ToString)
        End Try

    End Sub
End Class
