' Builds the form's toolbar by giving the form's existing items their captions, access keys and
' icons, adding them to the passed ToolStrip in display order, and only then attaching their Click
' handlers. Any exception is passed to errProc with a label naming the method.
Option Explicit On

Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ツールバーメニュー設定
    ''' 
    ''' [引    数] toolStripName：対象ツールストリップ
    ''' [戻 り 値] :
    ''' </summary>
    ''' <param name="toolStripName"></param>
    ''' <remarks></remarks>
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)

        ' One failure, such as an icon file that Bitmap cannot load, skips every later step,
        ' including the handler wiring, so the items added before it stay on the strip but do
        ' nothing when clicked.
        Try

            With Me.toolStripItemSearch
                .Text = "検索(&S)"
                ' Icons are read from an icons folder under the path returned by
                ' FETCHCLS.GetAppPath, so that folder must sit beside the application.
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(Me.toolStripItemSearch)

            Me.toolStripItemPrint.Text = "印刷(&I)"
            Me.toolStripItemPrintPreView.Text = "プレビュー(&V)"
            With Me.toolStripDropDownPrint
                .Text = "印刷(&P)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/action_print.gif")
                ' Print and preview appear only inside this drop-down, not directly on the strip.
                .DropDownItems.Add(Me.toolStripItemPrint)
                .DropDownItems.Add(Me.toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(Me.toolStripDropDownPrint)

            With Me.toolStripItemExcel
                .Text = "エクセル(&X)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/table.gif")
            End With
            toolStripName.Items.Add(Me.toolStripItemExcel)

            toolStripName.Items.Add(Me.toolStripSep)

            With Me.toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(Me.toolStripItemEnd)

            ' AddHandler adds a handler each time it runs, so this method should run once per form
            ' or each click fires its handler repeatedly.
            AddHandler Me.toolStripItemSearch.Click, AddressOf Me.toolstripSearch_Click
            AddHandler Me.toolStripItemPrint.Click, AddressOf Me.toolstripPrintPut_Click
            AddHandler Me.toolStripItemPrintPreView.Click, AddressOf Me.toolstripPrintPreView_Click
            AddHandler Me.toolStripItemExcel.Click, AddressOf Me.toolstripExcel_Click
            AddHandler Me.toolStripItemEnd.Click, AddressOf Me.toolstripEnd_Click

        Catch ex As Exception
            errProc("frmNpUriage-toolStripMenuSet", ex.ToString)
        End Try

    End Sub
End Class
