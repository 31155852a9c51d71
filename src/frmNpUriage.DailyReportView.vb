' Prepares and displays sales lists on the form's two list views. viewTanEdit works on the shared
' ArrayList in place: it drops entries whose viewmKin is zero and appends one total entry at the
' end. bunNpDispFunc fills bunView with one row per entry, and tanNpDispFunc fills tanView with
' two rows per entry. Both display functions shade the final entry, which is the total when
' viewTanEdit has run first. Every entry is read late-bound, so each object must expose the
' viewCode, viewName and six amount properties.
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True whenever it finishes; any exception, including a Long overflow in the sums, is
    ''' rethrown unchanged. An empty list is left as it is and gets no total entry.
    ''' </summary>
    Private Function viewTanEdit(ByRef npView As System.Collections.ArrayList) As Boolean

        Dim tmpView As New System.Collections.ArrayList
        Dim cnt As Integer = 0

        '全体合計計算用
        Dim mznkinm As Long = 0 '前年日報
        Dim mznarar As Long = 0
        Dim mtgtkinm As Long = 0 '目標
        Dim mtgtarar As Long = 0
        ' Running totals for viewmKin and viewmAra; the other four totals are summed the same way
        ' and all six end up on the total entry.
        Dim obdkinm As Long = 0
        Dim obdarar As Long = 0

        Try
            If npView.Count <> 0 Then

                For cnt = 0 To npView.Count - 1
                    ' Only entries with a nonzero viewmKin are kept and counted in the totals. If
                    ' every entry fails this test, the list ends up holding just an all-zero total
                    ' entry.
                    If npView(cnt).viewmKin <> 0 Then
                        Dim adval As New FETCHCLS.NpView
                        adval.viewCode = npView(cnt).viewCode
                        adval.viewName = npView(cnt).viewName
                        adval.viewdKin = npView(cnt).viewdKin
                        adval.viewdAra = npView(cnt).viewdAra
                        adval.viewmKin = npView(cnt).viewmKin
                        adval.viewmAra = npView(cnt).viewmAra
                        adval.viewmkKin = npView(cnt).viewmkKin
                        adval.viewmkAra = npView(cnt).viewmkAra

                        mznkinm = mznkinm + npView(cnt).viewdKin
                        mznarar = mznarar + npView(cnt).viewdAra
                        obdkinm = obdkinm + npView(cnt).viewmKin
                        obdarar = obdarar + npView(cnt).viewmAra
                        mtgtkinm = mtgtkinm + npView(cnt).viewmkKin
                        mtgtarar = mtgtarar + npView(cnt).viewmkAra

                        tmpView.Add(adval)
                    End If
                Next

                ' The caller's list object is cleared and refilled rather than replaced, so the
                ' ByRef caller sees the filtered entries in their original order.
                npView.Clear()
                For cnt = 0 To tmpView.Count - 1
                    Dim advalz As New FETCHCLS.NpView

                    advalz.viewCode = tmpView(cnt).viewCode
                    advalz.viewName = tmpView(cnt).viewName
                    advalz.viewdKin = tmpView(cnt).viewdKin
                    advalz.viewdAra = tmpView(cnt).viewdAra
                    advalz.viewmKin = tmpView(cnt).viewmKin
                    advalz.viewmAra = tmpView(cnt).viewmAra
                    advalz.viewmkKin = tmpView(cnt).viewmkKin
                    advalz.viewmkAra = tmpView(cnt).viewmkAra
                    npView.Add(advalz)
                Next
                Dim advelz As New FETCHCLS.NpView

                ' With viewCode set to Nothing, the total row's first column is blank in both list
                ' views. Because it is added last, the display functions shade it.
                advelz.viewCode = Nothing
                advelz.viewName = "◆合計◆"
                advelz.viewdKin = mznkinm
                advelz.viewdAra = mznarar
                advelz.viewmKin = obdkinm
                advelz.viewmAra = obdarar
                advelz.viewmkKin = mtgtkinm
                advelz.viewmkAra = mtgtarar
                npView.Add(advelz)
            End If
            viewTanEdit = True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces bunView's rows with one row per entry: code, name, the viewdKin/viewdAra pair with
    ''' their rate, and the viewmKin/viewmAra pair with their rate. An empty list leaves the
    ''' existing rows and the width untouched.
    ''' </summary>
    Private Function bunNpDispFunc(ByRef npView As System.Collections.ArrayList) As Boolean

        Dim cnt As Integer = 0
        Dim ritu As Single = 0

        Try

            If npView.Count <> 0 Then
                With bunView
                    .Items.Clear()

                    For cnt = 0 To npView.Count - 1

                        Dim lvItem As New ListViewItem
                        lvItem.Text = npView(cnt).viewCode
                        lvItem.SubItems.Add(npView(cnt).viewName)
                        lvItem.SubItems.Add(Format(npView(cnt).viewdKin, "#,##0"))
                        lvItem.SubItems.Add(Format(npView(cnt).viewdAra, "#,##0"))

                        ' The rate is viewdAra divided by viewdKin, times 100, computed as Single.
                        ' For example, 50000 over 200000 shows as 25.00. If either value is zero
                        ' the rate is 0, so zero is never used as a divisor.
                        If npView(cnt).viewdKin <> 0 And npView(cnt).viewdAra <> 0 Then
                            ritu = ((npView(cnt).viewdAra / npView(cnt).viewdKin) * 100)
                        Else
                            ritu = 0
                        End If
                        lvItem.SubItems.Add(Format(ritu, "###0.00"))

                        lvItem.SubItems.Add(Format(npView(cnt).viewmKin, "#,##0"))
                        lvItem.SubItems.Add(Format(npView(cnt).viewmAra, "#,##0"))

                        If npView(cnt).viewmKin <> 0 And npView(cnt).viewmAra <> 0 Then
                            ritu = ((npView(cnt).viewmAra / npView(cnt).viewmKin) * 100)
                        Else
                            ritu = 0
                        End If
                        lvItem.SubItems.Add(Format(ritu, "###0.00"))

                        ' Only the last entry's row is shaded, which marks the total entry
                        ' appended by viewTanEdit.
                        If cnt = npView.Count - 1 Then
                            lvItem.BackColor = Color.AliceBlue
                        End If
                        .Items.Add(lvItem)
                    Next
                    .Focus()

                End With
                ' The control is 14 pixels wider when there are more than 20 entries.
                If npView.Count > 20 Then
                    bunView.Width = 629
                Else
                    bunView.Width = 615
                End If
            End If
            bunNpDispFunc = True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces tanView's rows with two rows per entry. The first row shows the 日報 pair and the 目標
    ''' pair (viewmkKin/viewmkAra), each with its rate. The second row shows the 月報 pair
    ''' (viewmKin/viewmAra) and the 差額 comparison against the target.
    ''' </summary>
    Private Function tanNpDispFunc(ByRef npView As System.Collections.ArrayList) As Boolean

        Dim cnt As Integer = 0
        Dim ritu As Single = 0

        Try

            If npView.Count <> 0 Then
                With tanView
                    .Items.Clear()

                    For cnt = 0 To npView.Count - 1

                        Dim lvItem As New ListViewItem
                        lvItem.Text = npView(cnt).viewCode
                        lvItem.SubItems.Add(npView(cnt).viewName)
                        lvItem.SubItems.Add("日報")
                        lvItem.SubItems.Add(Format(npView(cnt).viewdKin, "#,##0"))
                        lvItem.SubItems.Add(Format(npView(cnt).viewdAra, "#,##0"))

                        If npView(cnt).viewdKin <> 0 And npView(cnt).viewdAra <> 0 Then
                            ritu = ((npView(cnt).viewdAra / npView(cnt).viewdKin) * 100)
                        Else
                            ritu = 0
                        End If
                        ' Unlike bunView, rates here carry a trailing percent sign.
                        lvItem.SubItems.Add(Format(ritu, "###0.00") & "%")

                        lvItem.SubItems.Add("目標")
                        lvItem.SubItems.Add(Format(npView(cnt).viewmkKin, "#,##0"))
                        lvItem.SubItems.Add(Format(npView(cnt).viewmkAra, "#,##0"))

                        If npView(cnt).viewmkKin <> 0 And npView(cnt).viewmkAra <> 0 Then
                            ritu = ((npView(cnt).viewmkAra / npView(cnt).viewmkKin) * 100)
                        Else
                            ritu = 0
                        End If
                        lvItem.SubItems.Add(Format(ritu, "###0.00") & "%")

                        ' Both rows of the last entry are shaded, so the total spans two rows.
                        If cnt = npView.Count - 1 Then
                            lvItem.BackColor = Color.AliceBlue
                        End If
                        .Items.Add(lvItem)

                        ' The second row leaves the code and name columns blank so it reads as a
                        ' continuation of the row above it.
                        lvItem = New ListViewItem
                        lvItem.Text = ""
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add("月報")
                        lvItem.SubItems.Add(Format(npView(cnt).viewmKin, "#,##0"))
                        lvItem.SubItems.Add(Format(npView(cnt).viewmAra, "#,##0"))

                        If npView(cnt).viewmKin <> 0 And npView(cnt).viewmAra <> 0 Then
                            ritu = ((npView(cnt).viewmAra / npView(cnt).viewmKin) * 100)
                        Else
                            ritu = 0
                        End If
                        lvItem.SubItems.Add(Format(ritu, "###0.00") & "%")

                        lvItem.SubItems.Add("差額")
                        '差額金額
                        lvItem.SubItems.Add(Format(npView(cnt).viewmKin - npView(cnt).viewmkKin, "#,##0"))
                        '差額粗利
                        lvItem.SubItems.Add(Format(npView(cnt).viewmAra - npView(cnt).viewmkAra, "#,##0"))
                        ' This blank cell lines up the two ratios below with the amount columns
                        ' rather than the label column.
                        lvItem.SubItems.Add("")

                        ' The achievement ratio is monthly amount over target amount. For example,
                        ' viewmKin 120000 against viewmkKin 100000 shows a difference of 20,000
                        ' and a ratio of 120.00%. If either value is zero the ratio is 0.
                        If npView(cnt).viewmkKin <> 0 And npView(cnt).viewmKin <> 0 Then
                            ritu = ((npView(cnt).viewmKin / npView(cnt).viewmkKin) * 100)
                        Else
                            ritu = 0
                        End If
                        lvItem.SubItems.Add(Format(ritu, "###0.00") & "%")

                        If npView(cnt).viewmkAra <> 0 And npView(cnt).viewmAra <> 0 Then
                            ritu = ((npView(cnt).viewmAra / npView(cnt).viewmkAra) * 100)
                        Else
                            ritu = 0
                        End If
                        lvItem.SubItems.Add(Format(ritu, "###0.00") & "%")

                        If cnt = npView.Count - 1 Then
                            lvItem.BackColor = Color.AliceBlue
                        End If
                        .Items.Add(lvItem)
                    Next
                    .Focus()

                End With
                ' The width check counts entries, not list rows, so 20 entries (40 rows) still get
                ' the narrower 725.
                If npView.Count > 20 Then
                    tanView.Width = 739
                Else
                    tanView.Width = 725
                End If
            End If
            tanNpDispFunc = True

        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
