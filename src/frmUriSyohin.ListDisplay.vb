' Fills four ListView controls (syView, tk_header, tk_meisai and sy_header) with one row per
' record, showing a code, a name and six quantity and amount columns. syDispFunc,
' tk_header_DispFunc and sy_header_DispFunc take their records as a parameter. tk_meisai_DispFunc
' reads the FT47ArrayList field and queries FS30 through FetchCls to find each row's name. Each
' method clears its control before adding rows. An empty record list leaves the control as it was
' but still returns True. After filling, each method sets the control to one of two widths
' depending on the row count, and any exception is rethrown to the caller.
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form
#Region "プロパティ定義"
#End Region
#Region "フィールド"
#End Region
#Region "関数リスト"
    ''' <summary>
    ''' Records are read late-bound, so each element must expose the sy members at run time or the
    ''' read fails and the exception is rethrown.
    ''' </summary>
    Private Function syDispFunc(ByRef FS30ArrayList As ArrayList) As Boolean
        'ﾃﾞｰﾀが存在する場合表示
        Dim i As Integer = 0
        Dim j As Long = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            ' With zero records nothing is cleared, so rows from an earlier call stay on screen.
            If Not FS30ArrayList.Count = 0 Then
                With syView
                    Dim syList As ListViewItem
                    .Items.Clear()
                    For i = 0 To FS30ArrayList.Count - 1
                        syList = New ListViewItem
                        syList.Text = FS30ArrayList(i).syCode
                        syList.SubItems.Add(FS30ArrayList(i).syName)
                        ' A record whose code is empty gets blank quantity cells, while its amount
                        ' cells are still formatted as numbers.
                        If FS30ArrayList(i).syCode <> vbNullString Then
                            syList.SubItems.Add(Format(FS30ArrayList(i).syMsu, editSu(0)))
                        Else
                            syList.SubItems.Add("")
                        End If
                        syList.SubItems.Add(Format(FS30ArrayList(i).syMuri, "#,##0"))
                        syList.SubItems.Add(Format(FS30ArrayList(i).syMara, "#,##0"))
                        If FS30ArrayList(i).syCode <> vbNullString Then
                            syList.SubItems.Add(Format(FS30ArrayList(i).syRsu, editSu(0)))
                        Else
                            syList.SubItems.Add("")
                        End If
                        syList.SubItems.Add(Format(FS30ArrayList(i).syRuri, "#,##0"))
                        syList.SubItems.Add(Format(FS30ArrayList(i).syRara, "#,##0"))
                        ' Rows without a code are tinted, except the last row. For example, with
                        ' five records and empty codes at indexes 2 and 4, only index 2 is tinted.
                        If (FS30ArrayList(i).syCode = Nothing And Not i = FS30ArrayList.Count - 1) Then
                            syList.BackColor = Color.AliceBlue
                        End If
                        j = j + 1
                        ' On every 300th row (j = 300, 600, ...) pending window messages are
                        ' processed so the form keeps repainting during long loads, and the wait
                        ' cursor is set again afterwards.
                        If j >= 300 Then
                            If j Mod 300 = 0 Then
                                Application.DoEvents()
                                Cursor.Current = Cursors.WaitCursor
                            End If
                        End If
                        .Items.Add(syList)
                    Next
                    ' With more than 20 rows the list is set to 749 wide instead of 735. For
                    ' example, 21 rows gives 749 and 20 rows gives 735.
                    If FS30ArrayList.Count > 20 Then
                        syView.Width = 749
                    Else
                        syView.Width = 735
                    End If
                End With
            End If
            syDispFunc = True
        Catch tmpEX As Exception
            ' Throw rethrows the exception with its original stack, and the Finally block still
            ' restores the default cursor.
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Each row is added with image index 0 and then reached through Items(i). This relies on the
    ''' Clear call, so that the new row's index equals i.
    ''' </summary>
    Private Function tk_header_DispFunc(ByRef FT10ArrayList As ArrayList) As Boolean
        'ﾃﾞｰﾀが存在する場合表示
        Dim i As Integer = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            If Not FT10ArrayList.Count = 0 Then
                With tk_header
                    .Items.Clear()
                    For i = 0 To FT10ArrayList.Count - 1
                        .Items.Add(FT10ArrayList(i).tkCode, 0)
                        .Items(i).SubItems.Add(FT10ArrayList(i).tkName)
                        .Items(i).SubItems.Add(Format(FT10ArrayList(i).tkMsu, editSu(0)))
                        .Items(i).SubItems.Add(Format(FT10ArrayList(i).tkMuri, "#,##0"))
                        .Items(i).SubItems.Add(Format(FT10ArrayList(i).tkMara, "#,##0"))
                        .Items(i).SubItems.Add(Format(FT10ArrayList(i).tkRsu, editSu(0)))
                        .Items(i).SubItems.Add(Format(FT10ArrayList(i).tkRuri, "#,##0"))
                        .Items(i).SubItems.Add(Format(FT10ArrayList(i).tkRara, "#,##0"))
                    Next
                    ' The threshold here is 5 rows or more, unlike the 20-row threshold used for
                    ' syView.
                    If FT10ArrayList.Count >= 5 Then
                        tk_header.Width = 749
                    Else
                        tk_header.Width = 735
                    End If
                End With
            End If
            tk_header_DispFunc = True
        Catch tmpEX As Exception
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Takes no parameter and uses the FT47ArrayList field. The list is filled only when
    ''' xyLafSet(-1) returns True. Unlike the other methods, it never changes the cursor.
    ''' </summary>
    Private Function tk_meisai_DispFunc() As Boolean
        'ﾃﾞｰﾀが存在する場合表示
        Dim k As Integer = 0
        Dim OrderNo As Long = 0
        Dim strSQL As String = Nothing
        Dim countArrayList As New ArrayList
        Dim FS30010List As New ArrayList
        Dim loc As Long = 0
        Try
            If xyLafSet(-1) Then
                ' FS30010List is built in step with countArrayList, so an IndexOf result is also
                ' the matching position in countArrayList. If the fetch returns False, both lists
                ' stay empty and every row gets the total label.
                strSQL = "select * from FS30 order by FS30010"
                If FetchCls.fetchFS30(strSQL, countArrayList) Then
                    For OrderNo = 0 To countArrayList.Count - 1
                        FS30010List.Add(countArrayList(OrderNo).FS30010R)
                    Next
                End If
                If Not FT47ArrayList.Count = 0 Then
                    With tk_meisai
                        .Items.Clear()
                        For k = 0 To FT47ArrayList.Count - 1
                            Dim xyList As ListViewItem = New ListViewItem
                            xyList.Text = FT47ArrayList(k).xySyCode
                            ' IndexOf compares with Equals, so the code value and the FS30010R
                            ' value must be of the same type to match.
                            loc = FS30010List.IndexOf(FT47ArrayList(k).xySyCode)
                            ' A code with no FS30 match is shown with the total label instead of a
                            ' name.
                            If loc <> -1 Then
                                xyList.SubItems.Add(countArrayList(loc).FS30030R)
                            Else
                                xyList.SubItems.Add("◆◇　合計　◇◆")
                            End If
                            If FT47ArrayList(k).xyCode <> vbNullString Then
                                xyList.SubItems.Add(Format(FT47ArrayList(k).xyMsu, editSu(0)))
                            Else
                                xyList.SubItems.Add("")
                            End If
                            xyList.SubItems.Add(Format(FT47ArrayList(k).xyMuri, "#,##0"))
                            xyList.SubItems.Add(Format(FT47ArrayList(k).xyMara, "#,##0"))
                            If FT47ArrayList(k).xyCode <> vbNullString Then
                                xyList.SubItems.Add(Format(FT47ArrayList(k).xyRsu, editSu(0)))
                            Else
                                xyList.SubItems.Add("")
                            End If
                            xyList.SubItems.Add(Format(FT47ArrayList(k).xyRuri, "#,##0"))
                            xyList.SubItems.Add(Format(FT47ArrayList(k).xyRara, "#,##0"))
                            ' The unit price gets two decimals and no thousands separator. For
                            ' example, 1234.5 becomes "1234.50". It is left blank when the code is
                            ' empty.
                            If FT47ArrayList(k).xyCode <> vbNullString Then
                                xyList.SubItems.Add(Format(FT47ArrayList(k).xyTanka, "#####0.00"))
                            Else
                                xyList.SubItems.Add("")
                            End If
                            ' Only the last row is tinted, whatever its code.
                            If k = FT47ArrayList.Count - 1 Then
                                xyList.BackColor = Color.AliceBlue
                            End If
                            .Items.Add(xyList)
                        Next
                        ' The threshold here is 12 rows or more.
                        If FT47ArrayList.Count >= 12 Then
                            tk_meisai.Width = 749
                        Else
                            tk_meisai.Width = 735
                        End If
                    End With
                End If
            End If
            tk_meisai_DispFunc = True
        Catch tmpEX As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Fills sy_header in the same way as tk_header_DispFunc, using the sy members of the FS30
    ''' records.
    ''' </summary>
    Private Function sy_header_DispFunc(ByRef FS30ArrayList As Collections.ArrayList) As Boolean
        'ﾃﾞｰﾀが存在する場合表示
        Dim i As Integer = 0
        Dim j As Long = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            If Not FS30ArrayList.Count = 0 Then
                With sy_header
                    .Items.Clear()
                    For i = 0 To FS30ArrayList.Count - 1
                        ' Quantity cells are formatted here even when the code is empty, unlike in
                        ' syDispFunc.
                        .Items.Add(FS30ArrayList(i).syCode, 0)
                        .Items(i).SubItems.Add(FS30ArrayList(i).syName)
                        .Items(i).SubItems.Add(Format(FS30ArrayList(i).syMsu, editSu(0)))
                        .Items(i).SubItems.Add(Format(FS30ArrayList(i).syMuri, "#,##0"))
                        .Items(i).SubItems.Add(Format(FS30ArrayList(i).syMara, "#,##0"))
                        .Items(i).SubItems.Add(Format(FS30ArrayList(i).syRsu, editSu(0)))
                        .Items(i).SubItems.Add(Format(FS30ArrayList(i).syRuri, "#,##0"))
                        .Items(i).SubItems.Add(Format(FS30ArrayList(i).syRara, "#,##0"))
                    Next
                    ' The threshold here is 5 rows or more.
                    If FS30ArrayList.Count >= 5 Then
                        sy_header.Width = 749
                    Else
                        sy_header.Width = 735
                    End If
                End With

            End If
            sy_header_DispFunc = True
        Catch tmpEX As Exception
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region
End Class
