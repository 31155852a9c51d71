' Turns the rows held in FS50ArrayList into a ListView display. harMoDataEdit rebuilds the
' FS50Edit list by copying each source row with harFT50Set, then appends one extra row carrying
' the sum of every FS50200R value. harDispFunc reads that FS50Edit list and fills harView, taking
' a name column from FS10ArrayList by way of the parallel key list FS10IndexArray. harMoDataEdit
' therefore has to run before harDispFunc. Option Strict Off is what lets the untyped ArrayList
' items be read by member name at run time.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmNpShiire
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------
    '   ＦＳ５０マスター格納
    '------------------------------------------------------------------------------------
    Private Sub shiFT50Set(ByVal i As Long, ByRef FS50ArrayList As ArrayList, ByRef FS50Edit As ArrayList)

        ' Builds a new FS50TYPE from item i by copying its 27 fields, FS50010R through FS50270R,
        ' one by one, then appends it to the list passed as FS50Edit. An index outside the list
        ' throws, and the catch only rethrows it.
        Try
            Dim w_FS50 As FETCHCLS.FS50TYPE
            w_FS50 = New FETCHCLS.FS50TYPE

            ' Item(i) returns Object, so these member reads are late bound and fail at run time if
            ' the item lacks the member.
            w_FS50.FS50010R = FS50ArrayList.Item(i).FS50010R
            w_FS50.FS50020R = FS50ArrayList.Item(i).FS50020R
            w_FS50.FS50030R = FS50ArrayList.Item(i).FS50030R
            w_FS50.FS50040R = FS50ArrayList.Item(i).FS50040R
            w_FS50.FS50050R = FS50ArrayList.Item(i).FS50050R
            w_FS50.FS50060R = FS50ArrayList.Item(i).FS50060R
            w_FS50.FS50070R = FS50ArrayList.Item(i).FS50070R
            w_FS50.FS50080R = FS50ArrayList.Item(i).FS50080R
            w_FS50.FS50090R = FS50ArrayList.Item(i).FS50090R
            w_FS50.FS50100R = FS50ArrayList.Item(i).FS50100R
            w_FS50.FS50110R = FS50ArrayList.Item(i).FS50110R
            w_FS50.FS50120R = FS50ArrayList.Item(i).FS50120R
            w_FS50.FS50130R = FS50ArrayList.Item(i).FS50130R
            w_FS50.FS50140R = FS50ArrayList.Item(i).FS50140R
            w_FS50.FS50150R = FS50ArrayList.Item(i).FS50150R
            w_FS50.FS50160R = FS50ArrayList.Item(i).FS50160R
            w_FS50.FS50170R = FS50ArrayList.Item(i).FS50170R
            w_FS50.FS50180R = FS50ArrayList.Item(i).FS50180R
            w_FS50.FS50190R = FS50ArrayList.Item(i).FS50190R
            w_FS50.FS50200R = FS50ArrayList.Item(i).FS50200R
            w_FS50.FS50210R = FS50ArrayList.Item(i).FS50210R
            w_FS50.FS50220R = FS50ArrayList.Item(i).FS50220R
            w_FS50.FS50230R = FS50ArrayList.Item(i).FS50230R
            w_FS50.FS50240R = FS50ArrayList.Item(i).FS50240R
            w_FS50.FS50250R = FS50ArrayList.Item(i).FS50250R
            w_FS50.FS50260R = FS50ArrayList.Item(i).FS50260R
            w_FS50.FS50270R = FS50ArrayList.Item(i).FS50270R
            FS50Edit.Add(w_FS50)

        Catch ex As Exception
            Throw
        End Try

    End Sub

    '------------------------------------------------------------------------------
    '   ListView表示
    '------------------------------------------------------------------------------
    Private Function harDispFunc(ByRef FS10ArrayList As ArrayList, ByRef FS10IndexArray As ArrayList) As Boolean

        ' The catch only rethrows, so this function either returns True or raises the exception to
        ' its caller.
        harDispFunc = False

        Dim w_Cnt As Integer = 0
        Dim w_ListItm As System.Windows.Forms.ListViewItem
        Dim w_Ctr As Long = 0
        Dim w_Kensu As Long = 0
        Dim w_Surou As Single

        Try

            ' With no rows in FS50Edit, harView is neither cleared nor refilled, and the function
            ' still returns True.
            If FS50Edit.Count = 0 Then
            Else

                With harView
                    .Items.Clear()
                    For w_Cnt = 0 To FS50Edit.Count - 1
                        w_ListItm = New ListViewItem
                        ' Rows whose FS50010R compares equal to Nothing are drawn as summary rows
                        ' in the Else branch. The total row from harMoDataEdit sets only FS50140R
                        ' and FS50200R.
                        If Not FS50Edit.Item(w_Cnt).FS50010R = Nothing Then
                            ' Only rows with FS50060R equal to 1 get a label from FS50030R and a
                            ' looked-up name. Any other row gets blanks in those first two
                            ' columns.
                            If FS50Edit.Item(w_Cnt).FS50060R = 1 Then

                                w_ListItm.Text = FS50Edit.Item(w_Cnt).FS50030R

                                ' IndexOf gives a position in FS10IndexArray that is then used in
                                ' FS10ArrayList, so both lists must hold matching entries in the
                                ' same order.
                                w_Ctr = FS10IndexArray.IndexOf(FS50Edit.Item(w_Cnt).FS50070R)

                                ' When the key is absent, an empty name subitem is added so
                                ' later values keep their columns.
                                If Not w_Ctr = -1 Then
                                    w_ListItm.SubItems.Add(FS10ArrayList(w_Ctr).FS10060R)
                                Else
                                    w_ListItm.SubItems.Add("")
                                End If

                            Else
                                w_ListItm.Text = ""
                                w_ListItm.SubItems.Add("")
                            End If

                            ' Both branches above leave exactly two columns filled, so these seven
                            ' values always land in columns three to nine.
                            w_ListItm.SubItems.Add(FS50Edit.Item(w_Cnt).FS50050R)
                            w_ListItm.SubItems.Add(hName(FS50Edit.Item(w_Cnt).FS50020R))
                            w_ListItm.SubItems.Add(FS50Edit.Item(w_Cnt).FS50230R)
                            ' Format with "#,##0" adds thousands separators and drops decimals,
                            ' for example 1234567 becomes 1,234,567.
                            w_ListItm.SubItems.Add(Format(FS50Edit.Item(w_Cnt).FS50200R, "#,##0"))
                            w_ListItm.SubItems.Add(FS50Edit.Item(w_Cnt).FS50240R)
                            w_ListItm.SubItems.Add(FS50Edit.Item(w_Cnt).FS50120R)
                            w_ListItm.SubItems.Add(FS50Edit.Item(w_Cnt).FS50140R)
                            .Items.Add(w_ListItm)

                        Else

                            ' Puts the first ten characters of FS50140R in column two and the
                            ' amount in column six, which is the same column as FS50200R in detail
                            ' rows, so the total sits under the amounts.
                            w_ListItm.Text = ""
                            w_ListItm.SubItems.Add(Microsoft.VisualBasic.Left(FS50Edit.Item(w_Cnt).FS50140R, 10))
                            w_ListItm.SubItems.Add("")
                            w_ListItm.SubItems.Add("")
                            w_ListItm.SubItems.Add("")
                            w_ListItm.SubItems.Add(Format(FS50Edit.Item(w_Cnt).FS50200R, "#,##0"))
                            w_ListItm.BackColor = System.Drawing.Color.AliceBlue
                            .Items.Add(w_ListItm)
                        End If

                        w_Kensu = w_Kensu + 1
                        ' Every 300th row, at counts 300, 600 and so on where the remainder is 0,
                        ' pending window messages are processed and the wait cursor is set again,
                        ' so the form stays responsive during long loads.
                        If w_Kensu >= 300 Then
                            w_Surou = w_Kensu Mod 300
                            If w_Surou = 0 Then
                                System.Windows.Forms.Application.DoEvents()
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                            End If
                        End If
                    Next

                    'リスト幅調整
                    If FS50Edit.Count > 20 Then
                        ' The count includes the total row, so 20 detail rows plus the total (21
                        ' items) already take the wider setting.
                        .Width = 739
                    Else
                        .Width = 725
                    End If

                    .Focus()

                End With

            End If

            harDispFunc = True

        Catch ex As Exception
            Throw
        End Try

        Return harDispFunc

    End Function


    '------------------------------------------------------------------------------
    '   明細データ作成
    '------------------------------------------------------------------------------
    Private Function harMoDataEdit() As Boolean

        harMoDataEdit = False

        Dim w_Cnt As Long = 0
        Dim w_Kingaku As Long = 0
        Dim w_FT50 As FETCHCLS.FS50TYPE

        Try

            ' Clearing first stops repeated calls from piling up copies and extra total rows.
            FS50Edit.Clear()
            ' An empty source leaves FS50Edit empty, with no total row added.
            If FS50ArrayList.Count = 0 Then
            Else

                For w_Cnt = 0 To FS50ArrayList.Count - 1
                    harFT50Set(w_Cnt, FS50ArrayList, FS50Edit)
                    ' The running sum is a Long. For example, amounts 1200 and 300 give a total of
                    ' 1500.
                    w_Kingaku = w_Kingaku + FS50ArrayList.Item(w_Cnt).FS50200R
                Next

                ' The total row leaves every other field at its default, which is what sends it to
                ' the summary branch of harDispFunc.
                w_FT50 = New FETCHCLS.FS50TYPE
                w_FT50.FS50140R = "◆◇ 合計 ◇◆"
                w_FT50.FS50200R = w_Kingaku
                FS50Edit.Add(w_FT50)

            End If

            harMoDataEdit = True

        Catch ex As Exception
            Throw
        End Try

        Return harMoDataEdit

    End Function

    '------------------------------------------------------------------------------------
    '   ＦＳ５０マスター格納
    '------------------------------------------------------------------------------------
    Private Sub harFT50Set(ByVal i As Long, ByRef FS50ArrayList As ArrayList, ByRef FT50Edit As ArrayList)

        ' Copies the same 27 fields as shiFT50Set, but appends to the form's FS50Edit rather than
        ' to the FT50Edit argument. harMoDataEdit passes FS50Edit, so for that call the two are
        ' the same list.
        Try
            Dim w_FS50 As FETCHCLS.FS50TYPE
            w_FS50 = New FETCHCLS.FS50TYPE

            w_FS50.FS50010R = FS50ArrayList.Item(i).FS50010R
            w_FS50.FS50020R = FS50ArrayList.Item(i).FS50020R
            w_FS50.FS50030R = FS50ArrayList.Item(i).FS50030R
            w_FS50.FS50040R = FS50ArrayList.Item(i).FS50040R
            w_FS50.FS50050R = FS50ArrayList.Item(i).FS50050R
            w_FS50.FS50060R = FS50ArrayList.Item(i).FS50060R
            w_FS50.FS50070R = FS50ArrayList.Item(i).FS50070R
            w_FS50.FS50080R = FS50ArrayList.Item(i).FS50080R
            w_FS50.FS50090R = FS50ArrayList.Item(i).FS50090R
            w_FS50.FS50100R = FS50ArrayList.Item(i).FS50100R
            w_FS50.FS50110R = FS50ArrayList.Item(i).FS50110R
            w_FS50.FS50120R = FS50ArrayList.Item(i).FS50120R
            w_FS50.FS50130R = FS50ArrayList.Item(i).FS50130R
            w_FS50.FS50140R = FS50ArrayList.Item(i).FS50140R
            w_FS50.FS50150R = FS50ArrayList.Item(i).FS50150R
            w_FS50.FS50160R = FS50ArrayList.Item(i).FS50160R
            w_FS50.FS50170R = FS50ArrayList.Item(i).FS50170R
            w_FS50.FS50180R = FS50ArrayList.Item(i).FS50180R
            w_FS50.FS50190R = FS50ArrayList.Item(i).FS50190R
            w_FS50.FS50200R = FS50ArrayList.Item(i).FS50200R
            w_FS50.FS50210R = FS50ArrayList.Item(i).FS50210R
            w_FS50.FS50220R = FS50ArrayList.Item(i).FS50220R
            w_FS50.FS50230R = FS50ArrayList.Item(i).FS50230R
            w_FS50.FS50240R = FS50ArrayList.Item(i).FS50240R
            w_FS50.FS50250R = FS50ArrayList.Item(i).FS50250R
            w_FS50.FS50260R = FS50ArrayList.Item(i).FS50260R
            w_FS50.FS50270R = FS50ArrayList.Item(i).FS50270R
            FS50Edit.Add(w_FS50)

        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
