' Fills the start and end code combo boxes with the same list, from FT10 rows matching cmbDay when
' chkTanto is unchecked or from all FS41 rows otherwise, then selects the first entry and checks
' chkAll.
Option Strict Off
Option Explicit On
Partial Public Class frmSeikyu
	Inherits System.Windows.Forms.Form

    Private Function StartEndSet() As Boolean
        Dim strSQL As String = Nothing
        Dim TantoArrayList As New ArrayList
        Dim i As Long
        i = 0
        Try
            cmbScode.Items.Clear()
            cmbEcode.Items.Clear()
            If chkTanto.Checked = False Then
                strSQL = strSQL & "select * from FT10 where FT10140 = '" & _
                        shimeInt(cmbDay.Text) & "'"
                strSQL = strSQL & " order by FT10010"
                If fetchFT10(strSQL, FT10ArrayList) = True Then
                    For i = 0 To FT10ArrayList.Count - 1
                        ' Each entry is the code padded to 13 characters plus up to 10 characters
                        ' of FT10060R, so code "123" is followed by ten spaces.
                        cmbScode.Items.Add(FT10ArrayList(i).FT10010R.PadRight(13) & Strings.Left(FT10ArrayList(i).FT10060R, 10))
                        cmbEcode.Items.Add(FT10ArrayList(i).FT10010R.PadRight(13) & Strings.Left(FT10ArrayList(i).FT10060R, 10))
                    Next
                End If
            Else
                strSQL = "select * from FS41 order by FS41010"
                If fetchFS41(strSQL, TantoArrayList) = True Then
                    For i = 0 To TantoArrayList.Count - 1
                        ' Same layout, with the code padded to 3 and up to 6 characters of
                        ' FS41030R.
                        cmbScode.Items.Add(TantoArrayList(i).FS41010R.PadRight(3) & Strings.Left(TantoArrayList(i).FS41030R, 6))
                        cmbEcode.Items.Add(TantoArrayList(i).FS41010R.PadRight(3) & Strings.Left(TantoArrayList(i).FS41030R, 6))
                    Next
                End If
            End If
            ' With no rows both boxes stay empty and unselected, yet True is still returned.
            If cmbScode.Items.Count <> 0 Then
                cmbScode.SelectedIndex = 0
                cmbEcode.SelectedIndex = 0
            End If
            chkAll.Checked = True
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
