Option Strict Off
Option Explicit On

Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 商品売上管理表印刷処理（分類別チェック時は分類別売上管理表を続けて印刷）
    ''' 1回の呼出しで1ページ印刷し、次ページがあればTrueを返す
    ''' </summary>
    Private Function syMeiPrint() As Boolean
        ' These three Static values survive between calls, so each call resumes where the previous
        ' page stopped: m is the next row to print, intPage the page number, and blnBun says
        ' whether the category report is being printed.
        Static m As Integer = 0
        Static intPage As Integer = 0
        Static blnBun As Boolean = False
        Dim intLine As Integer = 5
        Dim bunAL As New ArrayList, bunCDar As New ArrayList, FS40ArrayList As New ArrayList, FS40010 As New ArrayList
        Dim lngRuri, lngRara As Long
        Dim idx As Integer
        ' ritu gives a as a percentage of b, or 0 when either is zero. For example, ritu(300,
        ' 1200) gives 25.0.
        Dim ritu = Function(a As Long, b As Long) As Single
                       If a <> 0 And b <> 0 Then Return a / b * 100
                       Return 0
                   End Function
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The page number rises once per call and returns to 0 when a report ends, so the
            ' category report starts again at page 1.
            intPage = intPage + 1
            '分類計（分類別売上管理表は総合計付き）
            If bunKeiAdd(FS30ArrayList, bunAL, blnBun) Then
                For idx = 0 To bunAL.Count - 1
                    bunCDar.Add(bunAL(idx).bunCd)
                Next
            End If
            '最終行は総合計
            lngRuri = FS30ArrayList(FS30ArrayList.Count - 1).syRuri
            lngRara = FS30ArrayList(FS30ArrayList.Count - 1).syRara

            If Not blnBun Then
                Call syheadPrint(intPage)
                Do While m < FS30ArrayList.Count
                    ' Returning before row m is printed leaves m on that row, so the next call
                    ' prints it first on the new page.
                    If intLine > 54 Then Return True
                    Dim sy As Object = FS30ArrayList(m)
                    Call prtProc(intLine, 20, sy.syCode)
                    Call prtProc(intLine, 160, cvCharByte(sy.syName, 1, 20))
                    ' Product rows are measured against their own category total. Rows without a
                    ' code, which are subtotals and totals, are measured against the grand total.
                    If sy.syCode <> Nothing Then
                        Call prtProc(intLine, 370, String.Format("{0,4:" & editSu(0) & "}", sy.syMsu))
                        Call prtProc(intLine, 740, String.Format("{0,4:" & editSu(0) & "}", sy.syRsu))
                        ' The ratio in position 1270 is printed only when syRsu is nonzero.
                        ' Otherwise that position stays blank.
                        If sy.syRsu <> 0 Then Call prtProc(intLine, 1270, String.Format("{0,9:#####0.00}", sy.syRuri / sy.syRsu))
                        '商品は分類内の構成比
                        idx = bunCDar.IndexOf(sy.syBunCode)
                        Call prtProc(intLine, 1110, String.Format("{0,7:###0.00}", ritu(sy.syRuri, bunAL(idx).bunRuri)))
                        Call prtProc(intLine, 1190, String.Format("{0,7:###0.00}", ritu(sy.syRara, bunAL(idx).bunRara)))
                    Else
                        Call prtProc(intLine, 1110, String.Format("{0,7:###0.00}", ritu(sy.syRuri, lngRuri)))
                        Call prtProc(intLine, 1190, String.Format("{0,7:###0.00}", ritu(sy.syRara, lngRara)))
                    End If
                    Call prtProc(intLine, 430, String.Format("{0,11:###,###,##0}", sy.syMuri))
                    Call prtProc(intLine, 550, String.Format("{0,11:###,###,##0}", sy.syMara))
                    Call prtProc(intLine, 660, String.Format("{0,7:###0.00}", ritu(sy.syMara, sy.syMuri)))
                    Call prtProc(intLine, 800, String.Format("{0,11:###,###,##0}", sy.syRuri))
                    Call prtProc(intLine, 920, String.Format("{0,11:###,###,##0}", sy.syRara))
                    Call prtProc(intLine, 1020, String.Format("{0,7:###0.00}", ritu(sy.syRara, sy.syRuri)))
                    intLine = intLine + 1
                    m = m + 1
                Loop
            Else
                Call bunheadPrint(intPage)
                If FETCHCLS.fetchFS40("select * from FS40 order by FS40010", FS40ArrayList) Then
                    For idx = 0 To FS40ArrayList.Count - 1
                        ' FS40010 is filled in the same order as FS40ArrayList, so a position
                        ' found in it also indexes the category name.
                        FS40010.Add(FS40ArrayList(idx).FS40010R)
                    Next
                End If
                Do While m < bunAL.Count
                    If intLine > 54 Then Return True
                    Dim bun As Object = bunAL(m)
                    idx = FS40010.IndexOf(bun.bunCd)
                    Call prtProc(intLine, 20, bun.bunCd)
                    ' The last category item is labelled as the grand total and does not get a
                    ' looked-up name.
                    If m = bunAL.Count - 1 Then
                        Call prtProc(intLine, 70, "◆◇　合計　◇◆")
                    ElseIf idx <> -1 Then
                        Call prtProc(intLine, 70, cvCharByte(FS40ArrayList(idx).FS40020R, 1, 20))
                    End If
                    Call prtProc(intLine, 300, String.Format("{0,11:###,###,##0}", bun.bunMuri))
                    Call prtProc(intLine, 420, String.Format("{0,11:###,###,##0}", bun.bunMara))
                    Call prtProc(intLine, 540, String.Format("{0,7:###0.00}", ritu(bun.bunMara, bun.bunMuri)))
                    Call prtProc(intLine, 630, String.Format("{0,11:###,###,##0}", bun.bunRuri))
                    Call prtProc(intLine, 750, String.Format("{0,11:###,###,##0}", bun.bunRara))
                    Call prtProc(intLine, 870, String.Format("{0,7:###0.00}", ritu(bun.bunRara, bun.bunRuri)))
                    Call prtProc(intLine, 940, String.Format("{0,7:###0.00}", ritu(bun.bunRuri, lngRuri)))
                    Call prtProc(intLine, 1030, String.Format("{0,7:###0.00}", ritu(bun.bunRara, lngRara)))
                    intLine = intLine + 1
                    m = m + 1
                Loop
            End If

            '分類別売上管理表を次ページから印刷
            If Not blnBun And chkBun.Checked Then
                blnBun = True
                m = 0
                intPage = 0
                Return True
            End If
            ' Resetting all static state lets the next print job start again from the product
            ' report.
            m = 0
            intPage = 0
            blnBun = False
            Return False
        Catch ex As Exception
            ' Rethrowing keeps the stack trace, and Finally still restores the cursor.
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
End Class
