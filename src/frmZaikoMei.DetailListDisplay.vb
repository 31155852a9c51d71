' Fills the meiView list view with an inventory movement listing for one item: an opening
' carry-forward row built from the first element of zaikoArrayList, then one row per FS50ArrayList
' entry. Entries whose FS50060R is 99 become summary rows with an amount. All other entries become
' detail rows that show a display code found through the toriDataSet lists and that carry a
' running balance in check_zan, which starts from zaiTasu + zaiKuri. The form-level sngZan is also
' set to that opening quantity, and meiView's width is then set from the entry count.
Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs zaikoArrayList to hold at least one element whenever FS50ArrayList is non-empty, or
    ''' the index access fails and is rethrown. Returns True when it finishes.
    ''' </summary>
    Private Function meiDisp(ByRef zaikoArrayList As ArrayList) As Boolean

        Try

            ' With no FS50ArrayList entries, meiView is not cleared, so the rows already shown
            ' stay, and the function still returns True.
            If FS50ArrayList.Count > 0 Then
                Dim i As Long
                Dim k As Integer
                Dim strT1 As String
                Dim strH1 As String
                Dim sngT3 As Single, sngT4 As Long

                Dim ret As Boolean
                Dim toriArrayList As New ArrayList       ' 【S002.A】
                Dim syoArrayList As New ArrayList        ' 【S002.A】
                ret = toriDataSet(toriArrayList, syoArrayList)

                Dim toriGenCode As New ArrayList         ' 【S005.A】
                Dim syoGenCode As New ArrayList          ' 【S005.A】

                ' The code lists are filled in the same order as their source lists, so an IndexOf
                ' position found later is also the row of the matching record in toriArrayList or
                ' syoArrayList.
                For i = 0 To toriArrayList.Count - 1                             ' 【S002.A】
                    toriGenCode.Add(toriArrayList(i).FS10010R)                  ' 【S005.A】
                Next i
                For i = 0 To syoArrayList.Count - 1                              ' 【S002.A】
                    syoGenCode.Add(syoArrayList(i).FT10010R)                    ' 【S005.A】
                Next i

                meiView.Items.Clear()

                Dim lstCode As String
                Dim lngCode As Long
                Dim lngSyo, lngTori As Long
                Dim lsvi1 As ListViewItem

                ' sngZan is a form field, so this opening quantity is kept after the method
                ' returns.
                sngZan = zaikoArrayList(0).zaiTasu + zaikoArrayList(0).zaiKuri 'Upd 2008/10/16
                Dim check_zan As Single
                ' check_zan is the running balance. Each detail row below adds or subtracts its
                ' quantity before printing it.
                check_zan = zaikoArrayList(0).zaiTasu + zaikoArrayList(0).zaiKuri    'Add 2008/10/16
                lsvi1 = New ListViewItem
                lsvi1.SubItems.Add("")
                lsvi1.SubItems.Add("")
                sngT3 = 0
                ' When FC00310Z is "1", the price comes from zaikoTanka and stays out of the
                ' label. Otherwise zaiIdoTanka is printed with two decimals, for example 1234.5
                ' shows as 1234.50.
                If FC00310Z = "1" Then
                    sngT3 = zaikoTanka(0, zaikoArrayList)
                Else
                    sngT3 = zaikoArrayList(0).zaiIdoTanka
                End If
                strT1 = Nothing
                If FC00310Z = "1" Then
                    strT1 = "【前月繰越】"
                Else
                    strT1 = "【前月繰越】(評価単価:" & Format(sngT3, "#####0.00") & ")"
                End If
                lsvi1.SubItems.Add(strT1)
                lsvi1.SubItems.Add("")
                lsvi1.SubItems.Add("")

                lsvi1.SubItems.Add(Format(sngZan, editSu(0)))

                ' This value is used only by the FC00310Z = "1" branch. The other branch prices
                ' with zaiIdoTanka.
                sngT3 = zaikoTanka(0, zaikoArrayList)

                If FC00310Z = "1" Then
                    sngT4 = cmpDec(sngZan, sngT3)
                Else
                    sngT4 = cmpDec(sngZan, zaikoArrayList(0).zaiIdoTanka)
                End If

                ' {0,11:#,##0} right-aligns the value in 11 characters with thousands separators,
                ' so 1234567 becomes "  1,234,567".
                lsvi1.SubItems.Add("(繰越金額;" & String.Format("{0,11:#,##0}", sngT4) & ")")
                meiView.Items.Add(lsvi1)

                For k = 0 To FS50ArrayList.Count - 1
                    lsvi1 = New ListViewItem
                    ' A summary row prints only FS50230R, the FS50180R quantity and a cmpDec
                    ' amount of FS50180R and FS50190R. It does not change check_zan, strH1 or
                    ' lngCode.
                    If FS50ArrayList(k).FS50060R = 99 Then
                        lsvi1.SubItems.Add("")
                        lsvi1.SubItems.Add("")
                        lsvi1.SubItems.Add(FS50ArrayList(k).FS50230R)
                        lsvi1.SubItems.Add("")
                        lsvi1.SubItems.Add("")
                        lsvi1.SubItems.Add(Format(FS50ArrayList(k).FS50180R, editSu(0)))
                        sngT4 = cmpDec(FS50ArrayList(k).FS50180R, FS50ArrayList(k).FS50190R)
                        lsvi1.SubItems.Add("(在庫金額;" & String.Format("{0,11:#,##0}", sngT4) & ")")
                        meiView.Items.Add(lsvi1)
                    Else
                        ' FS50030R and FS50050R are printed only when FS50020R or FS50050R differs
                        ' from the last detail row that printed them. strH1 starts as Nothing,
                        ' which VB compares equal to "", and lngCode starts at 0.
                        If strH1 <> FS50ArrayList(k).FS50020R Or lngCode <> FS50ArrayList(k).FS50050R Then
                            lsvi1.Text = FS50ArrayList(k).FS50030R
                            lsvi1.SubItems.Add(FS50ArrayList(k).FS50050R)
                            lngCode = FS50ArrayList(k).FS50050R
                            strH1 = FS50ArrayList(k).FS50020R
                        Else
                            lsvi1.Text = ""
                            lsvi1.SubItems.Add("")
                        End If
                        lsvi1.SubItems.Add(kName(FS50ArrayList(k).FS50010R, FS50ArrayList(k).FS50020R))
                        ' A single space in FS50070R means there is no code, so the column is left
                        ' blank.
                        If FS50ArrayList(k).FS50070R <> " " Then
                            lstCode = Nothing
                            ' If no match is found, lstCode stays Nothing and the column is added
                            ' empty.
                            If FS50ArrayList(k).FS50010R = "1" Then
                                lngSyo = syoGenCode.IndexOf(FS50ArrayList(k).FS50070R)            ' 【S005.A】
                                If lngSyo <> -1 Then
                                    'Upd 2005/02/28 最新メーカー品番を出すためユーザ品番に変更
                                    lstCode = syoArrayList(lngSyo).FT10060R
                                    'End Upd
                                End If
                            Else
                                lngTori = toriGenCode.IndexOf(FS50ArrayList(k).FS50070R)          ' 【S005.A】
                                If lngTori <> -1 Then
                                    'Upd 2005/02/28
                                    lstCode = toriArrayList(lngTori).FS10060R
                                    'End Upd
                                End If
                            End If
                            lsvi1.SubItems.Add(lstCode)
                        Else
                            lsvi1.SubItems.Add("")
                        End If
                        ' Type "1" goes in the second quantity column and subtracts from the
                        ' balance, and type "3" goes in the first column and adds. For example,
                        ' with check_zan at 100, cmpMark returning 1 and FS50180R at 30, a type
                        ' "1" row shows 30 and a balance of 70.
                        Select Case FS50ArrayList(k).FS50010R
                            Case "1"
                                lsvi1.SubItems.Add("")
                                lsvi1.SubItems.Add(Format(cmpMark(FS50ArrayList(k).FS50010R, FS50ArrayList(k).FS50020R) * FS50ArrayList(k).FS50180R, editSu(0)))
                                check_zan -= cmpMark(FS50ArrayList(k).FS50010R, FS50ArrayList(k).FS50020R) * FS50ArrayList(k).FS50180R
                            Case "3"
                                lsvi1.SubItems.Add(Format(cmpMark(FS50ArrayList(k).FS50010R, FS50ArrayList(k).FS50020R) * FS50ArrayList(k).FS50180R, editSu(0)))
                                check_zan += cmpMark(FS50ArrayList(k).FS50010R, FS50ArrayList(k).FS50020R) * FS50ArrayList(k).FS50180R
                                lsvi1.SubItems.Add("")
                            Case "5"
                                ' For type "5", FS50020R "1" is an increase in the first column
                                ' and "2" is a decrease in the second, with no cmpMark factor.
                                Select Case FS50ArrayList(k).FS50020R
                                    Case "1"
                                        lsvi1.SubItems.Add(Format(FS50ArrayList(k).FS50180R, editSu(0)))
                                        check_zan += FS50ArrayList(k).FS50180R
                                        lsvi1.SubItems.Add("")
                                    Case "2"
                                        lsvi1.SubItems.Add("")
                                        lsvi1.SubItems.Add(Format(FS50ArrayList(k).FS50180R, editSu(0)))
                                        check_zan -= FS50ArrayList(k).FS50180R
                                End Select
                        End Select
                        ' The balance column shows check_zan after this row's movement.
                        lsvi1.SubItems.Add(Format(check_zan, editSu(0)))
                        lsvi1.SubItems.Add(FS50ArrayList(k).FS50230R)
                        ' Only the final entry is highlighted, and only if it is a detail row
                        ' rather than a 99 summary row.
                        If k = FS50ArrayList.Count - 1 Then
                            lsvi1.BackColor = Color.AliceBlue
                        End If
                        meiView.Items.Add(lsvi1)
                    End If
                Next
                ' The +1 counts the opening row, so 14 or more entries give the wider 779 setting.
                If FS50ArrayList.Count + 1 >= 15 Then
                    meiView.Width = 779
                Else
                    meiView.Width = 765
                End If
            End If
            meiDisp = True
        Catch ex As Exception
            ' Throw rethrows the original exception with its stack trace, leaving the handling to
            ' the caller.
            Throw
        End Try
    End Function


End Class
