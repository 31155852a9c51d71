' Builds the form's toolbar on the ToolStrip passed in, adding items left to right: search, a
' print drop-down holding print and preview, Excel, a separator, and close. Each item gets a
' caption and an icon loaded from the icons folder under the application path. Click handlers are
' attached only after every item has been added, and any exception goes to errProc.
Option Strict Off
Option Explicit On

Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form

#Region "toolStrip"
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)

        Try
            '検索
            With toolStripItemSearch
                .Text = "検索"
                ' If an icon file cannot be loaded, the Bitmap constructor throws, so the later
                ' items and all handlers are skipped and the error is passed to errProc.
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

            '印刷
            toolStripItemPrint.Text = "印刷"
            toolStripItemPrintPreView.Text = "プレビュー"

            With toolStripDropDownPrint
                .Text = "印刷"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/action_print.gif")
                ' Print and preview are added as children of the drop-down rather than to the
                ' strip itself. The drop-down gets no click handler of its own.
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(toolStripDropDownPrint)

            'エクセル
            With toolStripItemExcel
                .Text = "エクセル"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/table.gif")
            End With
            toolStripName.Items.Add(toolStripItemExcel)

            toolStripName.Items.Add(toolStripSep)

            ' 閉じる
            With toolStripItemEnd
                .Text = "閉じる"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            ' Each AddHandler call adds another subscription, so every run of this method attaches
            ' the handlers again.
            AddHandler toolStripItemSearch.Click, AddressOf Me.toolstripSearch_Click
            AddHandler toolStripItemPrint.Click, AddressOf Me.toolstripPrintPut_Click
            AddHandler toolStripItemPrintPreView.Click, AddressOf Me.toolstripPrintPreView_Click
            AddHandler toolStripItemExcel.Click, AddressOf Me.toolstripExcel_Click
            AddHandler toolStripItemEnd.Click, AddressOf Me.toolstripEnd_Click


        Catch ex As Exception
            errProc("frmZaikoMei-toolStripMenuSet", ex.ToString)
        End Try

    End Sub
#End Region

End Class
