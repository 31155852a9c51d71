' Prepares and shows supplier amount rows in two list views on the supplier purchase form.
' viewSyShiEdit rewrites the caller's ArrayList in place: it keeps only rows whose viewmKin is
' nonzero and appends a total row. shiNpDispFunc and SyShiNpDispFunc then copy such a list into
' NpShiView and NpSyShiView, treating the last entry as the total row. Option Strict Off lets the
' ArrayList elements be read through late-bound members such as viewCode.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmNpShiire
	Inherits System.Windows.Forms.Form
#Region "画面 項目 公開プロパティ"
#End Region
    Private Function viewSyShiEdit(ByRef npView As ArrayList) As Boolean
        Dim i As Integer
        ' The running totals are Long so the sums do not overflow the per-row Integer range.
        Dim dKin, mKin As Long
        Dim nv As New ArrayList
        Dim wv As FETCHCLS.NpView
        i = 0
        dKin = 0
        mKin = 0
        Try
            If npView.Count <> 0 Then
                'データが “0”　なら表示しない
                'すでに表示しているものもあるので その場合は表示を消す
                For i = 0 To npView.Count - 1
                    ' A row is dropped when viewmKin is zero even if viewdKin is not, so its
                    ' viewdKin is also left out of the total. For example, rows (dKin 500, mKin 0)
                    ' and (dKin 300, mKin 200) give a total of dKin 300 and mKin 200.
                    If npView(i).viewmKin <> 0 Then
                        wv = New FETCHCLS.NpView
                        wv.viewCode = npView(i).viewCode
                        wv.viewName = npView(i).viewName
                        wv.viewdKin = npView(i).viewdKin
                        wv.viewmKin = npView(i).viewmKin
                        dKin = dKin + npView(i).viewdKin
                        mKin = mKin + npView(i).viewmKin
                        nv.Add(wv)
                    End If
                Next
                ' The same list object is cleared and refilled, not replaced, so the caller's
                ' reference sees the filtered rows. This is why the kept rows are first copied
                ' into nv.
                npView.Clear()
                For i = 0 To nv.Count - 1
                    wv = New FETCHCLS.NpView
                    wv.viewCode = nv(i).viewCode
                    wv.viewName = nv(i).viewName
                    wv.viewdKin = nv(i).viewdKin
                    wv.viewmKin = nv(i).viewmKin
                    npView.Add(wv)
                Next
                '合計行をnpview配列に追加する
                wv = New FETCHCLS.NpView
                ' The total row has no code. If every row was filtered out, the list ends up
                ' holding only this zero total, which the display methods skip.
                wv.viewCode = Nothing
                wv.viewName = "◆◇　合計　◇◆"
                wv.viewdKin = dKin
                wv.viewmKin = mKin
                npView.Add(wv)
            End If
            ' An empty input list is left empty, with no total row, and the method still returns
            ' True.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function shiNpDispFunc(ByRef npView As ArrayList) As Boolean
        Dim dspI As Integer = 0
        Dim ListData As System.Windows.Forms.ListViewItem
        Try
            '仕入先ビューに表示する -NPdB 
            NpShiView.Items.Clear()
            If npView.Count <> 1 Then
                ' A count of 1 means only the total row, so the view is left empty. A
                ' count of 0 just clears the view.
                With NpShiView
                    .Items.Clear()
                    For dspI = 0 To npView.Count - 1
                        ListData = New System.Windows.Forms.ListViewItem
                        ListData.Text = npView(dspI).viewCode
                        ListData.SubItems.Add(npView(dspI).viewName)
                        '//----対象期間
                        ListData.SubItems.Add(Format(npView(dspI).viewdKin, "#,##0"))
                        '//----表示期間
                        ListData.SubItems.Add(Format(npView(dspI).viewmKin, "#,##0"))
                        ' The last entry is the total row added by viewSyShiEdit, and it is the
                        ' only row given a highlight color.
                        If dspI = npView.Count - 1 Then
                            ListData.BackColor = System.Drawing.Color.AliceBlue
                        End If
                        .Items.Add(ListData)
                    Next
                    .Focus()
                End With
                ' The count includes the total row, so the view becomes 14 pixels wider from 21
                ' entries upward.
                If npView.Count > 20 Then
                    Me.NpShiView.Width = 409
                Else
                    Me.NpShiView.Width = 395
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Works the same as shiNpDispFunc but fills NpSyShiView instead of NpShiView.
    ''' </summary>
    Private Function SyShiNpDispFunc(ByRef npView As ArrayList) As Boolean
        Dim dspI As Integer = 0
        Dim ListData As System.Windows.Forms.ListViewItem
        Try
            '仕入先ビューに表示する -NPdB 
            NpSyShiView.Items.Clear()
            ' A list holding only the total row leaves this view empty, just as in shiNpDispFunc.
            If npView.Count <> 1 Then
                With NpSyShiView
                    .Items.Clear()
                    For dspI = 0 To npView.Count - 1
                        ListData = New System.Windows.Forms.ListViewItem
                        ListData.Text = npView(dspI).viewCode
                        ListData.SubItems.Add(npView(dspI).viewName)
                        '//----対象期間
                        ListData.SubItems.Add(Format(npView(dspI).viewdKin, "#,##0"))
                        '//----表示期間
                        ListData.SubItems.Add(Format(npView(dspI).viewmKin, "#,##0"))
                        If dspI = npView.Count - 1 Then
                            ListData.BackColor = System.Drawing.Color.AliceBlue
                        End If
                        .Items.Add(ListData)
                    Next
                    .Focus()
                End With
                If npView.Count > 20 Then
                    Me.NpSyShiView.Width = 409
                Else
                    Me.NpSyShiView.Width = 395
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
