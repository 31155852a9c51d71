' Fills the start and end code lists from a master table chosen by the selected tab, checks the
' chosen range, and builds the sales-detail queries over FS50. The combo item layout depends on
' the tab, so startEndCheck reads the code width for the tab that was selected when StartEndSet
' filled the lists. uriMeiSQL and xyMeiSQL share the same FS50010, FS50060 and date filters. Both
' pick the key column from the same tab index: FS50070 on the second tab, FS50120 otherwise.
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

#Region "End and Start check"
    Private Function StartEndSet() As Boolean
        Dim i As Long
        Dim strSQL As String = Nothing
        Dim aryList As New Collections.ArrayList
        i = 0
        Try
            ' Both lists are cleared first so repeated calls don't duplicate entries. aryList is
            ' filled by a fetch routine, and items are added only when that routine returns True.
            cmbScode.Items.Clear()
            cmbEcode.Items.Clear()
            If uriSyPage.SelectedIndex = 0 Then
                strSQL = strSQL & "select * from FS40 order by FS40010"
                If fetchFS40(strSQL, aryList) Then
                    For i = 0 To aryList.Count - 1
                        ' Each item is the code padded to three characters followed by at most ten
                        ' characters of the name. For example, code "1" gives "1  " and then the
                        ' name, so Left(…, 3) can later cut the code back out.
                        cmbScode.Items.Add(aryList.Item(i).FS40010R.PadRight(3) & Strings.Left(aryList.Item(i).FS40020R, 10))
                        cmbEcode.Items.Add(aryList.Item(i).FS40010R.PadRight(3) & Strings.Left(aryList.Item(i).FS40020R, 10))
                    Next
                End If
            ElseIf uriSyPage.SelectedIndex = 1 Then     'ＪＡＮコード
                strSQL = strSQL & "select * from FT10 order by FT10010"
                If fetchFT10(strSQL, aryList) Then
                    For i = 0 To aryList.Count - 1
                        ' Codes here are padded to thirteen so the same Left-based extraction
                        ' works with a width of 13.
                        cmbScode.Items.Add(aryList.Item(i).FT10010R.PadRight(13) & Strings.Left(aryList.Item(i).FT10060R, 10))
                        cmbEcode.Items.Add(aryList.Item(i).FT10010R.PadRight(13) & Strings.Left(aryList.Item(i).FT10060R, 10))
                    Next
                End If
            Else
                strSQL = strSQL & "select * from FS30 order by FS30010"
                If fetchFS30(strSQL, aryList) Then
                    For i = 0 To aryList.Count - 1
                        cmbScode.Items.Add(aryList.Item(i).FS30010R.PadRight(13) & Strings.Left(aryList.Item(i).FS30030R, 10))
                        cmbEcode.Items.Add(aryList.Item(i).FS30010R.PadRight(13) & Strings.Left(aryList.Item(i).FS30030R, 10))
                    Next
                End If
            End If
            ' On an empty table no index is set, which leaves both boxes blank.
            If cmbScode.Items.Count <> 0 Then
                cmbScode.SelectedIndex = 0
                cmbEcode.SelectedIndex = 0
            End If
            ' With chkAll checked, startEndCheck skips the range comparison until the user clears
            ' the box.
            chkAll.Checked = True
            StartEndSet = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function startEndCheck() As String
        Dim msg As String = Nothing
        Try
            If chkAll.Checked = False Then
                ' This is a text comparison of the code part (three characters on the first tab,
                ' thirteen on the others), e.g. "010" > "002". It returns Nothing when the range is valid.
                Dim codeLen As Integer = If(uriSyPage.SelectedIndex = 0, 3, 13)
                If Trim(Strings.Left(cmbScode.Text, codeLen)) > Trim(Strings.Left(cmbEcode.Text, codeLen)) Then
                    msg = "開始・終了コード選択に誤りがあります"
                End If
            End If
            startEndCheck = msg
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region
#Region "Sql Select"
    Private Function uriMeiSQL(ByRef ftoDate As fromToDate, Optional ByVal strCode As String = Nothing) As String
        Dim strSQL As String = Nothing
        Try
            strSQL = "select * from FS50 where FS50010 = '1'"
            ' The 99 is appended without quotes, so FS50060 is compared as a number.
            strSQL = strSQL & " and FS50060 <>" & 99
            ' Between includes both ends. startDay and endDay are embedded as quoted text, so the
            ' comparison follows their string form.
            strSQL = strSQL & " and FS50040 between '" & ftoDate.startDay & "'"
            strSQL = strSQL & " and '" & ftoDate.endDay & "'"
            ' Nothing and an empty string both skip the code filter, because VB treats them as
            ' equal here.
            If strCode <> Nothing Then
                ' Single quotes are doubled so a code such as O'K stays inside the SQL literal.
                strSQL = strSQL & " and FS50070 = '" & Replace(Trim(strCode), "'", "''") & "'"
            End If
            strSQL = strSQL & " and FS50120 <> 'zeicode'"       '2014.10.05　消費税コードを出力しない
            If Me.uriSyPage.SelectedIndex = 1 Then
                strSQL = strSQL & " order by FS50070"
            Else
                strSQL = strSQL & " order by FS50120"
            End If
            uriMeiSQL = strSQL
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function xyMeiSQL(ByRef ftoDate As fromToDate, Optional ByVal strKey As String = Nothing) As String
        Dim strSQL As String = Nothing
        Try
            strSQL = "select * from FS50 where FS50010 = '1'"
            strSQL = strSQL & " and FS50060 <>" & 99
            strSQL = strSQL & " and FS50040 between '" & ftoDate.startDay & "'"
            strSQL = strSQL & " and '" & ftoDate.endDay & "'"
            If Me.uriSyPage.SelectedIndex = 1 Then
                ' Unlike uriMeiSQL, a key filter is always added. With strKey Nothing, the literal
                ' becomes '' and the filter matches only an empty key.
                strSQL = strSQL & " and FS50070 = '" & Replace(Trim(strKey), "'", "''") & "'"
            Else
                strSQL = strSQL & " and FS50120 = '" & Replace(Trim(strKey), "'", "''") & "'"
            End If
            strSQL = strSQL & " and FS50120 <> 'zeicode'"       '2014.10.19　消費税コードを出力しない
            ' Ordering follows the same tab rule as the key filter above.
            If Me.uriSyPage.SelectedIndex = 1 Then
                strSQL = strSQL & " order by FS50070"
            Else
                strSQL = strSQL & " order by FS50120"
            End If
            xyMeiSQL = strSQL
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region
End Class
