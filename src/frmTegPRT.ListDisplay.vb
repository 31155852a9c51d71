' Fills one of two list views with the rows held in tegArray and adds a display name looked up
' from a master table. The master table is FT10 when cmbTeg shows 受取手形 and FS10 otherwise. Its
' codes go into cntData in the same order as the rows in dt, so an index found in cntData also
' picks the matching row in dt. The tab selected in tgTab chooses mkView or ksView, and opDay
' chooses whether FS50240R or the looked-up name comes first. The method only reads tegArray and
' never fills it.
Partial Public Class frmTegPRT
    Inherits System.Windows.Forms.Form

    '手形一覧検索処理
    Private Function tegDispFunc() As Boolean

        Dim c1 As Long = 0
        Dim cntData As ArrayList
        Dim tyPRT As Long
        Dim i As Integer = 0
        Dim dt As ArrayList
        Dim sqlps As String = Nothing

        ' New lists are made on each call, so codes from an earlier call never take part in this
        ' lookup. If the fetch returns False, cntData stays empty and every name lookup below
        ' misses.
        dt = New ArrayList
        cntData = New ArrayList
        tyPRT = 0


        Try

            If cmbTeg.Text = "受取手形" Then
                sqlps = "select * from FT10 order by FT10010"
                ' Rows come back sorted by code, so when codes repeat, IndexOf below finds the
                ' first row of that code.
                If FETCHCLS.fetchFT10(sqlps, dt) = True Then

                    For c1 = 0 To dt.Count - 1
                        ' cntData(k) is the code of dt(k). This parallel order is what lets an
                        ' index found in cntData be used directly on dt.
                        cntData.Add(dt(c1).FT10010R)
                    Next

                End If
            Else
                sqlps = "select * from FS10 order by FS10010"
                If FETCHCLS.fetchFS10(sqlps, dt) = True Then

                    For c1 = 0 To dt.Count - 1
                        cntData.Add(dt(c1).FS10010R)
                    Next

                End If
            End If

            ' Tab 0 fills mkView and any other tab fills ksView; the two halves differ only in the
            ' target control.
            If tgTab.SelectedIndex = 0 Then
                With mkView
                    .Items.Clear()

                    '取り込み日付
                    If opDay.Checked = True Then

                        ' The column order here is FS50240R, FS50040R, FS50050R, name, FS50120R,
                        ' amount, FS50140R, FS50230R, which is eight columns, the same count as
                        ' the name-first branch.
                        For i = 0 To tegArray.Count - 1
                            Dim lstArt As New ListViewItem
                            lstArt.Text = tegArray(i).FS50240R

                            lstArt.SubItems.Add(tegArray(i).FS50040R)
                            lstArt.SubItems.Add(tegArray(i).FS50050R)

                            ' IndexOf returns -1 when the code has no master row, and then the name
                            ' column is left blank for this row.
                            tyPRT = cntData.IndexOf(tegArray(i).FS50070R)
                            ' ArrayList.IndexOf compares with Equals, so FS50070R only matches a
                            ' master code of the same type; a string "1" never equals a number 1.
                            If tyPRT <> -1 Then
                                If cmbTeg.Text = "受取手形" Then
                                    lstArt.SubItems.Add(dt(tyPRT).FT10060R)
                                Else
                                    lstArt.SubItems.Add(dt(tyPRT).FS10060R)
                                End If
                            Else
                                lstArt.SubItems.Add("")
                            End If

                            lstArt.SubItems.Add(tegArray(i).FS50120R)
                            ' The amount is grouped in thousands with no decimals, so 1234567
                            ' shows as 1,234,567.
                            lstArt.SubItems.Add(Format(tegArray(i).FS50200R, "#,##0"))
                            lstArt.SubItems.Add(tegArray(i).FS50140R)
                            lstArt.SubItems.Add(tegArray(i).FS50230R)

                            .Items.Add(lstArt)

                        Next
                    Else
                        ' In the name-first layout the name becomes the item text and FS50240R
                        ' moves to the first subitem, keeping eight columns.
                        For i = 0 To tegArray.Count - 1
                            Dim lstArt As New ListViewItem


                            tyPRT = cntData.IndexOf(tegArray(i).FS50070R)
                            ' With no match the item text is simply left empty, so the row still
                            ' has eight columns.
                            If tyPRT <> -1 Then
                                If cmbTeg.Text = "受取手形" Then
                                    lstArt.Text = dt(tyPRT).FT10060R
                                Else
                                    lstArt.Text = dt(tyPRT).FS10060R
                                End If
                            End If

                            lstArt.SubItems.Add(tegArray(i).FS50240R)
                            lstArt.SubItems.Add(tegArray(i).FS50040R)
                            lstArt.SubItems.Add(tegArray(i).FS50050R)


                            lstArt.SubItems.Add(tegArray(i).FS50120R)
                            lstArt.SubItems.Add(Format(tegArray(i).FS50200R, "#,##0"))
                            lstArt.SubItems.Add(tegArray(i).FS50140R)
                            lstArt.SubItems.Add(tegArray(i).FS50230R)

                            .Items.Add(lstArt)

                        Next
                    End If

                    .Focus()
                End With

                ' With 21 or more rows the view is set to 659 wide, 14 more than the 645 used for
                ' 20 or fewer.
                If tegArray.Count > 20 Then
                    mkView.Width = 659
                Else
                    mkView.Width = 645
                End If
            Else
                ' This is the same fill as for mkView, applied to ksView.
                With ksView

                    .Items.Clear()

                    If opDay.Checked = True Then

                        For i = 0 To tegArray.Count - 1
                            Dim lstArt As New ListViewItem
                            lstArt.Text = tegArray(i).FS50240R

                            lstArt.SubItems.Add(tegArray(i).FS50040R)
                            lstArt.SubItems.Add(tegArray(i).FS50050R)

                            tyPRT = cntData.IndexOf(tegArray(i).FS50070R)
                            If tyPRT <> -1 Then
                                If cmbTeg.Text = "受取手形" Then
                                    lstArt.SubItems.Add(dt(tyPRT).FT10060R)
                                Else
                                    lstArt.SubItems.Add(dt(tyPRT).FS10060R)
                                End If
                            Else
                                lstArt.SubItems.Add("")
                            End If

                            lstArt.SubItems.Add(tegArray(i).FS50120R)
                            lstArt.SubItems.Add(Format(tegArray(i).FS50200R, "#,##0"))
                            lstArt.SubItems.Add(tegArray(i).FS50140R)
                            lstArt.SubItems.Add(tegArray(i).FS50230R)

                            .Items.Add(lstArt)

                        Next
                    Else

                        For i = 0 To tegArray.Count - 1
                            Dim lstArt As New ListViewItem


                            tyPRT = cntData.IndexOf(tegArray(i).FS50070R)
                            If tyPRT <> -1 Then
                                If cmbTeg.Text = "受取手形" Then
                                    lstArt.Text = dt(tyPRT).FT10060R
                                Else
                                    lstArt.Text = dt(tyPRT).FS10060R
                                End If
                            End If

                            lstArt.SubItems.Add(tegArray(i).FS50240R)
                            lstArt.SubItems.Add(tegArray(i).FS50040R)
                            lstArt.SubItems.Add(tegArray(i).FS50050R)


                            lstArt.SubItems.Add(tegArray(i).FS50120R)
                            lstArt.SubItems.Add(Format(tegArray(i).FS50200R, "#,##0"))
                            lstArt.SubItems.Add(tegArray(i).FS50140R)
                            lstArt.SubItems.Add(tegArray(i).FS50230R)

                            .Items.Add(lstArt)

                        Next

                    End If

                    .Focus()
                End With

                If tegArray.Count > 20 Then
                    ksView.Width = 659
                Else
                    ksView.Width = 645
                End If

            End If


            ' This line is reached only after the list is filled, so callers either get True or an
            ' exception.
            Return True

        Catch ex As Exception
            ' Throw alone rethrows the exception with its stack trace kept, so the caller handles
            ' any fetch or lookup error.
            Throw
        End Try

    End Function
End Class
