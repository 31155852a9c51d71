Option Strict Off
Option Explicit On

Partial Public Class frmshMoto
    Inherits System.Windows.Forms.Form

    '''<summary>
    '''期間指定時、月毎の消費税行を明細の各月末尾に挿入する
    '''</summary>
    Private Function FS50Edit(ByRef ZeiArray As ArrayList, ByVal kaiZeiKub As Object, ByRef w_ShArrayVal() As Long) As Boolean
        Dim i As Integer, n As Integer = 0, k As Integer = 0
        Try
            For i = 0 To ZeiArray.Count - 1
                Dim blnData As Boolean = False
                ' n carries over between ranges, so FS50ArrayList must be date-sorted and ZeiArray
                ' in range order; each pass skips rows dated up to this range's end.
                Do While n < FS50ArrayList.Count
                    If FS50ArrayList(n).FS50040R > ZeiArray(i).zeiEnd Then Exit Do
                    blnData = True
                    n = n + 1
                Loop
                '明細のある月のみ（mZeiCmpの月順）
                If blnData Then
                    Dim rec As New FETCHCLS.FS50TYPE
                    rec.FS50010R = "3"
                    rec.FS50020R = "1"
                    rec.FS50040R = ZeiArray(i).zeiEnd
                    rec.FS50060R = 98
                    rec.FS50120R = "【消費税】"
                    rec.FS50140R = zeiName(kaiZeiKub) & "形式;" & syouhiZei(ZeiArray(i).zeiStart) * 100 & "%"
                    ' If w_ShArrayVal is shorter than the number of inserted rows, the later rows
                    ' keep their default FS50200R.
                    If k <= UBound(w_ShArrayVal) Then rec.FS50200R = w_ShArrayVal(k)
                    ' Inserting at n puts the tax row right after the range's last detail, and the
                    ' increment steps past it; e.g. details only in ranges 1 and 3 give two rows,
                    ' with k ending at 2.
                    FS50ArrayList.Insert(n, rec)
                    n = n + 1
                    k = k + 1
                End If
            Next
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
