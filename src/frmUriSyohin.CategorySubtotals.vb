' Rebuilds a product sales list for display, optionally interleaving per-department subtotal rows.
' syUriEdit drops rows with a zero data count and asks bunKeiAdd for subtotals per department run.
' It then refills the caller's list in place. On the first tab page, each department's detail rows
' are followed by a subtotal row labelled from the department master; on other pages only the
' details are written back. Both methods find department boundaries by comparing each row's code
' with the previous one, so input must already be grouped by department. Option Strict Off lets
' the Object items of the ArrayLists be read through late-bound member names.
Option Strict Off
Option Explicit On

Imports System
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

#Region "メンバー変数 "

#End Region

#Region "商品別 売上データ展開用"
    ''' <summary>
    ''' FS30(売上データ[集計])→ArrayListに展開
    ''' </summary>
    ''' <param name="FS30ArrayList">売上データ</param>
    ''' <returns>TRUE:FETCH成功  FALSE:FETCH失敗</returns>
    Private Function syUriEdit(ByRef FS30ArrayList As ArrayList) As Boolean
        Dim FS30edurialist As New ArrayList
        Dim i As Integer
        Dim j As Integer
        Dim al_bun_code As New ArrayList
        Dim al_sy_code As New ArrayList
        Dim k As Long
        Dim m As Long
        Dim totalSyMuri As Long
        Dim totalSyMara As Long
        Dim totalSyRuri As Long
        Dim totalSyRara As Long
        Dim sMsg As String = Nothing
        Dim sSql As String

        Try
            'FS40部門マスタフェッチ
            If FS30ArrayList.Count <> 0 Then
                Dim IWKDATA As New ArrayList

                '部門マスタ部門名称格納用ALに格納
                sSql = "select * from FS40 order by FS40010"
                ' fetchFS40 fills the form-level FS40ArrayList, and on failure the method returns
                ' False before touching the caller's list. al_bun_code is built in the same order,
                ' so an index found in it also indexes FS40ArrayList.
                If FETCHCLS.fetchFS40(sSql, FS40ArrayList) Then
                    For j = 0 To FS40ArrayList.Count - 1
                        'FS40の部門コード一覧をALに格納
                        al_bun_code.Add(FS40ArrayList(j).FS40010R)
                    Next
                Else
                    Return False
                End If
                '部門計用
                If bunKeiAdd(FS30ArrayList, FS30edurialist) Then
                    For j = 0 To FS30edurialist.Count - 1
                        'FS30の部門コード一覧をALに格納
                        al_sy_code.Add(FS30edurialist(j).bunCd)
                    Next
                End If

                ' Rows whose syDataCnt is 0 are left out of the details, but bunKeiAdd has already
                ' summed them into the subtotals.
                For i = 0 To FS30ArrayList.Count - 1
                    'FS30.データ件数が0件でない場合
                    If FS30ArrayList(i).syDataCnt <> 0 Then
                        '明細をALに格納
                        Dim meisai As New FETCHCLS.Syohin
                        meisai.syCode = FS30ArrayList(i).syCode
                        meisai.syName = FS30ArrayList(i).syName
                        meisai.syBunCode = FS30ArrayList(i).syBunCode
                        meisai.syMsu = FS30ArrayList(i).syMsu
                        meisai.syMuri = FS30ArrayList(i).syMuri
                        meisai.syMara = FS30ArrayList(i).syMara
                        meisai.syRsu = FS30ArrayList(i).syRsu
                        meisai.syRuri = FS30ArrayList(i).syRuri
                        meisai.syRara = FS30ArrayList(i).syRara
                        meisai.syDataCnt = FS30ArrayList(i).syDataCnt
                        totalSyMuri = totalSyMuri + FS30ArrayList(i).syMuri
                        totalSyMara = totalSyMara + FS30ArrayList(i).syMara
                        totalSyRuri = totalSyRuri + FS30ArrayList(i).syRuri
                        totalSyRara = totalSyRara + FS30ArrayList(i).syRara
                        IWKDATA.Add(meisai)
                    End If
                Next

                ' The caller's list is cleared and refilled, and since it is passed ByRef the
                ' caller sees the rebuilt content.
                FS30ArrayList.Clear()

                If uriSyPage.SelectedIndex = 0 Then

                    For i = 0 To IWKDATA.Count - 1
                        ' Under VB string comparison an empty code also equals Nothing, so the
                        ' first row (or a row with an empty code) only starts tracking and writes
                        ' no subtotal.
                        If sMsg = Nothing Then
                            sMsg = IWKDATA(i).syBunCode
                        ElseIf sMsg <> IWKDATA(i).syBunCode Then
                            ' On a change of department, the subtotal for the previous code is
                            ' written after its details and before the current row. Example: rows
                            ' A and B in dept 01 (syMuri 100 and 50) and C in dept 02 (syMuri 30)
                            ' come out as A, B, subtotal 01 with 150, C, and then subtotal 02 with
                            ' 30 after the loop.
                            k = al_sy_code.IndexOf(sMsg)
                            '部門計書き込み
                            '部門計列挙
                            If k <> -1 Then
                                Dim mei2 As New FETCHCLS.Syohin
                                m = al_bun_code.IndexOf(sMsg)
                                ' A Nothing syCode marks the row as a subtotal, and bunKeiAdd
                                ' skips such rows when summing.
                                mei2.syCode = Nothing
                                If m <> -1 Then
                                    ' The label is the code padded to three characters plus the
                                    ' master name, so code "7" gives "(7  " followed by the name
                                    ' and ")". If the code is not in the master, syName stays
                                    ' Nothing.
                                    mei2.syName = "(" & sMsg.PadRight(3) & FS40ArrayList(m).FS40020R & ")"
                                End If
                                mei2.syMuri = FS30edurialist(k).bunMuri
                                mei2.syMara = FS30edurialist(k).bunMara
                                mei2.syRuri = FS30edurialist(k).bunRuri
                                mei2.syRara = FS30edurialist(k).bunRara
                                FS30ArrayList.Add(mei2)
                            End If
                            sMsg = IWKDATA(i).syBunCode
                        End If

                        '部門明細書き込み
                        '部門明細列挙
                        Dim mei As New FETCHCLS.Syohin
                        mei.syCode = IWKDATA(i).syCode
                        mei.syName = IWKDATA(i).syName
                        mei.syBunCode = IWKDATA(i).syBunCode
                        mei.syMsu = IWKDATA(i).syMsu
                        mei.syMuri = IWKDATA(i).syMuri
                        mei.syMara = IWKDATA(i).syMara
                        mei.syRsu = IWKDATA(i).syRsu
                        mei.syRuri = IWKDATA(i).syRuri
                        mei.syRara = IWKDATA(i).syRara
                        mei.syDataCnt = IWKDATA(i).syDataCnt
                        FS30ArrayList.Add(mei)
                    Next

                    ' Inside the loop a subtotal is only written when the code changes, so the
                    ' last department's subtotal is added here.
                    k = al_sy_code.IndexOf(sMsg)

                    '部門計書き込み
                    '部門計列挙
                    If k <> -1 Then
                        Dim mei2 As New FETCHCLS.Syohin
                        m = al_bun_code.IndexOf(sMsg)
                        mei2.syCode = Nothing
                        If m <> -1 Then
                            mei2.syName = "(" & sMsg.PadRight(3) & FS40ArrayList(m).FS40020R & ")"
                        End If
                        mei2.syMuri = FS30edurialist(k).bunMuri
                        mei2.syMara = FS30edurialist(k).bunMara
                        mei2.syRuri = FS30edurialist(k).bunRuri
                        mei2.syRara = FS30edurialist(k).bunRara
                        FS30ArrayList.Add(mei2)
                    End If

                Else
                    ' Other tab pages get the filtered details only, with no subtotal rows.
                    For i = 0 To IWKDATA.Count - 1
                        '商品計書き込み
                        '商品計列挙
                        Dim mei As New FETCHCLS.Syohin
                        mei.syCode = IWKDATA(i).syCode
                        mei.syName = IWKDATA(i).syName
                        mei.syBunCode = IWKDATA(i).syBunCode
                        mei.syMsu = IWKDATA(i).syMsu
                        mei.syMuri = IWKDATA(i).syMuri
                        mei.syMara = IWKDATA(i).syMara
                        mei.syRsu = IWKDATA(i).syRsu
                        mei.syRuri = IWKDATA(i).syRuri
                        mei.syRara = IWKDATA(i).syRara
                        mei.syDataCnt = IWKDATA(i).syDataCnt
                        FS30ArrayList.Add(mei)
                    Next
                End If
            End If

            ' An empty input list also returns True and is left unchanged.
            Return True
        Catch ex As Exception
            ' Exceptions propagate unchanged to the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 部門計をALに格納
    ''' </summary>
    ''' <param name="FS30ArrayList">FS30ArrayList</param>
    ''' <param name="bunKei">部門計AL</param>
    ''' <returns>TRUE:FETCH成功  FALSE:FETCH失敗</returns>
    Private Function bunKeiAdd(ByRef FS30ArrayList As ArrayList, _
                             ByRef bunKei As ArrayList, _
                             Optional ByVal blnKeiAdd As Boolean = False) As Boolean
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim sBuncode As String = Nothing
        ' These are two-element accumulators: index 0 sums syMuri/syMara and index 1 sums
        ' syRuri/syRara. totalMuri/totalMara run over all counted rows for the optional grand
        ' total.
        Dim Muri() As Long = New Long(1) {}
        Dim Mara() As Long = New Long(1) {}
        Dim totalMuri() As Long = New Long(1) {}
        Dim totalMara() As Long = New Long(1) {}

        Try
            For i = 0 To FS30ArrayList.Count - 1
                ' Rows without a syCode, such as subtotal rows, are not counted.
                If FS30ArrayList(i).syCode <> Nothing Then
                    If sBuncode = Nothing Then
                        sBuncode = FS30ArrayList(i).syBunCode
                    ElseIf FS30ArrayList(i).syBunCode <> sBuncode Then
                        '部門計保存
                        Dim boo2 As New FETCHCLS.bunKei
                        ' An entry is closed when the department code changes, so each contiguous
                        ' run yields one entry.
                        boo2.bunCd = sBuncode
                        boo2.bunMuri = Muri(0)
                        boo2.bunMara = Mara(0)
                        boo2.bunRuri = Muri(1)
                        boo2.bunRara = Mara(1)
                        bunKei.Add(boo2)


                        For j = 0 To 1
                            ' Assigning Nothing to a Long sets it to 0, which resets the
                            ' accumulators for the new department.
                            Muri(j) = Nothing
                            Mara(j) = Nothing
                        Next

                        sBuncode = FS30ArrayList(i).syBUnCode
                    End If

                    Muri(0) = Muri(0) + FS30ArrayList(i).syMuri
                    Muri(1) = Muri(1) + FS30ArrayList(i).syRuri
                    Mara(0) = Mara(0) + FS30ArrayList(i).syMara
                    Mara(1) = Mara(1) + FS30ArrayList(i).syRara
                    totalMuri(0) = totalMuri(0) + FS30ArrayList(i).syMuri
                    totalMuri(1) = totalMuri(1) + FS30ArrayList(i).syRuri
                    totalMara(0) = totalMara(0) + FS30ArrayList(i).syMara
                    totalMara(1) = totalMara(1) + FS30ArrayList(i).syRara
                End If
            Next

            ' The last run is stored after the loop. This entry is added even when no row had a
            ' syCode, in which case it has a Nothing code and zero sums.
            Dim boo As New FETCHCLS.bunKei
            boo.bunCd = sBuncode
            boo.bunMuri = Muri(0)
            boo.bunMara = Mara(0)
            boo.bunRuri = Muri(1)
            boo.bunRara = Mara(1)
            bunKei.Add(boo)

            ' With blnKeiAdd, a grand total entry with no bunCd is appended after all department
            ' entries; syUriEdit does not pass this flag.
            If blnKeiAdd = True Then
                Dim boo2 As New FETCHCLS.bunKei
                boo2.bunMuri = totalMuri(0)
                boo2.bunMara = totalMara(0)
                boo2.bunRuri = totalMuri(1)
                boo2.bunRara = totalMara(1)
                bunKei.Add(boo2)
            End If

            ' Returns True whenever no exception occurs.
            Return True

        Catch ex As Exception
            Throw

        End Try
    End Function

#End Region

End Class
