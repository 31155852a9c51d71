' Builds the form's quick-access toolbar and loads two lookup lists of key values. The toolbar
' routine fills a passed-in ToolStrip with nine buttons and two separators, taking each image from
' the icons folder under the application path, and then wires each button to its click handler.
' The two index routines each clear a list and refill it from an ordered query on FS41 or FS40,
' keeping the key column for existence checks.
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------<2009.02.07>
    '------------------------------------------------------------------

    'クイックアクセスメニュー用設定<2009.02.07>
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        ' If an icon file cannot be loaded, the Bitmap constructor throws, so the remaining items
        ' and all handler registrations are skipped.
        Try
            With toolStripItemBackAll
                .Text = "先頭(&P)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/action_back.gif")
            End With
            ' The order of the Add calls sets the left-to-right order of buttons on the strip.
            toolStripName.Items.Add(toolStripItemBackAll)

            With toolStripItemBack
                .Text = "前(&B)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/arrow_left.gif")
            End With
            toolStripName.Items.Add(toolStripItemBack)

            With toolStripItemNext
                .Text = "次(&N)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/arrow_right.gif")
            End With
            toolStripName.Items.Add(toolStripItemNext)

            With toolStripItemNextAll
                .Text = "最後(&L)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/action_forward.gif")
            End With
            toolStripName.Items.Add(toolStripItemNextAll)

            With toolStripItemSearch
                .Text = "検索(&S)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

            With toolStripItemDel
                .Text = "削除(&D)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/page_delete.gif")
            End With
            toolStripName.Items.Add(toolStripItemDel)

            With toolStripItemWr
                .Text = "保存(&W)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/action_save.gif")
            End With
            toolStripName.Items.Add(toolStripItemWr)

            ' The two separators set the calendar button apart from the record buttons and the
            ' close button.
            toolStripName.Items.Add(toolStripSepLeft)

            With toolStripItemCal
                .Text = "カレンダー(&C)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/calendar.gif")
            End With
            toolStripName.Items.Add(toolStripItemCal)

            toolStripName.Items.Add(toolStripSepRight)

            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            'イベント登録
            AddHandler toolStripItemBackAll.Click, AddressOf Me.toolBtnBackAll_Click
            ' Handlers are attached after the items are added, so this routine should run only
            ' once per form; a second call would fire each handler twice per click.
            AddHandler toolStripItemBack.Click, AddressOf Me.toolBtnBack_Click
            AddHandler toolStripItemNext.Click, AddressOf Me.toolBtnNext_Click
            AddHandler toolStripItemNextAll.Click, AddressOf Me.toolBtnNextAll_Click
            AddHandler toolStripItemSearch.Click, AddressOf Me.toolBtnSearch_Click
            AddHandler toolStripItemDel.Click, AddressOf Me.toolBtnDel_Click
            AddHandler toolStripItemWr.Click, AddressOf Me.toolBtnSave_Click
            AddHandler toolStripItemCal.Click, AddressOf Me.toolBtnCalend_Click
            AddHandler toolStripItemEnd.Click, AddressOf Me.toolBtnEnd_Click
        Catch e As Exception
            ' Errors are reported through errProc and not rethrown, so the form keeps whatever
            ' part of the toolbar was built.
            errProc("frmInpDen-toolStripMenuSet", e.ToString)
        End Try
    End Sub


    Private Sub 担当者データIndex作成()
        Dim strSQL As String
        Dim i As Long

        ' Sorting by FS41010 keeps both lists in key order, with 担当者ExistCheckData(i) matching
        ' 担当者Data(i).
        strSQL = "select * from FS41 order by FS41010"
        i = 0

        ' Both lists are cleared first, so a repeated call replaces their contents rather than
        ' appending to them.
        Try
            担当者ExistCheckData.Clear()
            担当者Data.Clear()  '<= 2013.02.13

            ' If the fetch returns False, 担当者ExistCheckData stays empty.
            If FETCHCLS.fetchFS41(strSQL, 担当者Data) Then
                For i = 0 To 担当者Data.Count - 1
                    担当者ExistCheckData.Add(担当者Data(i).FS41010R)
                Next
            End If
        Catch ex As Exception
            ' The exception is rethrown to the caller with its stack trace intact.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Only the FS40010 key values are kept. The fetched rows live in a local list and are dropped
    ''' when the routine ends.
    ''' </summary>
    Private Sub 分類データIndex作成()
        Dim FS40Rsds As ArrayList
        Dim strSQL As String
        Dim i As Long

        strSQL = "select * from FS40 order by FS40010"
        FS40Rsds = New ArrayList
        i = 0

        Try
            分類ExistCheckData.Clear()
            ' When the fetch returns False, the empty branch leaves 分類ExistCheckData cleared.
            If FETCHCLS.fetchFS40(strSQL, FS40Rsds) = False Then
            Else
                For i = 0 To FS40Rsds.Count - 1
                    分類ExistCheckData.Add(FS40Rsds(i).FS40010R)
                Next
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub


End Class
