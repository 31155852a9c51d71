' Fills the printView list view with one row per record, read from FT10 or FS10 depending on which
' tab of selTab is selected. It runs only after viewInit succeeds. Records come from FETCHCLS
' fetch methods, and the query's ORDER BY clause is built by sortKeySetMT10. On the first tab,
' FS41 rows are also loaded so that each FT10020R code can be shown with its matching FS41030R
' name. Cell text is built with shimeChar, sightName, zeiName and Format, and any exception is
' rethrown to the caller.
Option Strict Off
Option Explicit On
Partial Public Class frmMT10
    Inherits System.Windows.Forms.Form

    'データ表示
    Private Function viewDisp() As Boolean

        Dim sqlstr As String = Nothing
        Dim recst As ArrayList
        Dim zdcst As ArrayList
        Dim sgcst As ArrayList
        Dim counter As Integer = Nothing
        Dim lvlistitem As ListViewItem
        Dim linix As Long
        Dim pFS41010 As ArrayList
        Dim i As Integer

        recst = New ArrayList
        zdcst = New ArrayList
        sgcst = New ArrayList
        counter = 0
        pFS41010 = New ArrayList


        linix = 0

        Try

            ' Exiting here leaves viewDisp at its default False, and the list is not touched.
            If viewInit() = False Then
                Exit Try
            End If


            ' Tab index 0 shows FT10 records, and every other index shows FS10 records.
            If selTab.SelectedIndex = 0 Then

                sqlstr = "select * from FT10"
                sqlstr = sqlstr & " order by " & sortKeySetMT10()

                ' A failed fetch returns False before Items.Clear runs, so the rows already shown
                ' stay visible.
                If FETCHCLS.fetchFT10(sqlstr, recst) = False Then
                    viewDisp = False
                    Exit Try
                End If


                sqlstr = Nothing
                sqlstr = "select * from FS41 order by FS41010"

                ' A failed FS41 fetch is not fatal: pFS41010 stays empty, so every row takes the
                ' code-only branch below.
                If FETCHCLS.fetchFS41(sqlstr, sgcst) Then

                    'pkey収納
                    For i = 0 To sgcst.Count - 1
                        ' Keys are added in the same order as sgcst, so an index found in pFS41010
                        ' points to the matching sgcst record.
                        pFS41010.Add(sgcst(i).FS41010R)
                    Next
                End If


                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                With printView

                    .Items.Clear()
                    'ファイル読込みほ表出力分繰返し
                    For counter = 0 To recst.Count - 1

                        'カラム１(1)
                        lvlistitem = New ListViewItem
                        lvlistitem.Text = recst(counter).FT10010R
                        lvlistitem.SubItems.Add(recst(counter).FT10060R) '計上日
                        lvlistitem.SubItems.Add(recst(counter).FT10070R) '伝番

                        'カラム４(2)+5(3)
                        linix = pFS41010.IndexOf(recst(counter).FT10020R)
                        ' IndexOf gives -1 when no FS41 key equals FT10020R. Otherwise the name
                        ' follows the code padded to three characters, so code "5" with name "AB"
                        ' becomes "5  AB".
                        If linix <> -1 Then

                            lvlistitem.SubItems.Add(recst(counter).FT10020R.PadRight(3) & sgcst(linix).FS41030R)

                        Else

                            ' Unmatched codes still add a subitem, so later columns stay under
                            ' their headers.
                            lvlistitem.SubItems.Add(recst(counter).FT10020R.PadRight(3) & "")

                        End If


                        lvlistitem.SubItems.Add(recst(counter).FT10080R)
                        lvlistitem.SubItems.Add(recst(counter).FT10090R)
                        ' The next lines split FT10150R: the first character goes to sightName and
                        ' the rest to shimeChar; an empty value shows as blank.
                        lvlistitem.SubItems.Add(recst(counter).FT10100R)


                        'カラム７(6)
                        lvlistitem.SubItems.Add(shimeChar(recst(counter).FT10140R))

                        'カラム8(7)
                        lvlistitem.SubItems.Add(sightName(Strings.Left(recst(counter).FT10150R & Space(1), 1)) & shimeChar(Strings.Right(recst(counter).FT10150R, Math.Max(Len(recst(counter).FT10150R) - 1, 0))))

                        'カラム10(9)
                        lvlistitem.SubItems.Add(Strings.Left(zeiName(recst(counter).FT10160R, False), 1))

                        'カラム11(10)
                        lvlistitem.SubItems.Add(Format(recst(counter).FT10170R, "###,##0"))

                        'listview表示
                        .Items.Add(lvlistitem)
                    Next counter

                    ' A list of 21 or more rows is set to width 704, and a shorter one to 690.
                    If recst.Count > 20 Then
                        .Width = 704
                    Else
                        .Width = 690
                    End If
                    ' Select moves focus to the list once it is filled.
                    .Select()


                End With

                Cursor.Current = System.Windows.Forms.Cursors.Default

                ' True is set only after every record has been added as a row.
                viewDisp = True

            Else


                '仕入データーセット
                sqlstr = "select * from FS10"
                ' Both tabs use the same sortKeySetMT10 result for their ordering.
                sqlstr = sqlstr & " order by " & sortKeySetMT10()
                '仕入伝票抽出
                If FETCHCLS.fetchFS10(sqlstr, zdcst) = False Then
                    ' As on the FT10 tab, a failed fetch returns False and keeps the previous
                    ' rows.
                    viewDisp = False
                Else

                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


                    With printView

                        .Items.Clear()
                        'ファイル読込みほ表出力分繰返し
                        For counter = 0 To zdcst.Count - 1

                            'カラム１(1)
                            lvlistitem = New ListViewItem
                            lvlistitem.Text = zdcst(counter).FS10010R
                            lvlistitem.SubItems.Add(zdcst(counter).FS10060R) '計上日
                            ' After the slip number, FS10080R is added as it is, with no FS41 name
                            ' lookup. The remaining columns follow the same order and formatting
                            ' as FT10 rows.
                            lvlistitem.SubItems.Add(zdcst(counter).FS10070R) '伝番

                            'カラム４(2)+5(3)
                            lvlistitem.SubItems.Add(zdcst(counter).FS10080R)

                            'カラム３
                            lvlistitem.SubItems.Add(zdcst(counter).FS10090R)

                            lvlistitem.SubItems.Add(zdcst(counter).FS10100R)

                            'カラム７(6)
                            lvlistitem.SubItems.Add(shimeChar(zdcst(counter).FS10140R))

                            'カラム8(7)
                            lvlistitem.SubItems.Add(sightName(Strings.Left(zdcst(counter).FS10150R & Space(1), 1)) & shimeChar(Strings.Right(zdcst(counter).FS10150R, Math.Max(Len(zdcst(counter).FS10150R) - 1, 0)))) '期日

                            'カラム10(9)
                            lvlistitem.SubItems.Add(Strings.Left(zeiName(zdcst(counter).FS10160R, False), 1))


                            'カラム11(10)
                            lvlistitem.SubItems.Add(Format(zdcst(counter).FS10170R, "###,##0"))

                            'listview表示
                            .Items.Add(lvlistitem)
                        Next counter

                        ' This is the same width rule as the FT10 branch, based on the FS10 record
                        ' count.
                        If zdcst.Count > 20 Then
                            .Width = 704

                        Else
                            .Width = 690
                        End If

                        .Select()


                    End With


                    Cursor.Current = System.Windows.Forms.Cursors.Default

                    viewDisp = True

                End If

            End If

        Catch ex As Exception

            ' Throw without an operand rethrows the caught exception with its original stack
            ' trace, so callers see the real failure point.
            Throw

        End Try

    End Function

End Class
