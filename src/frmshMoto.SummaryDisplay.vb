' Runs the supplier ledger screen (仕入先元帳). It loads suppliers from FS10, totals their amounts over
' the chosen month or month range, lists them in shi_header, and starts preview or Excel output.
' dataDisp drives the load: startEndCheck, then GetDispData, which calls FETCHCLS.kaiSet, kaiData,
' blnKaiPrt and kaiDataEdit in turn, then kaiDispFunc. FS10ArrayList is the shared state. It is
' refilled and filtered in place, and its order must match the shi_header rows, because
' shi_header_Click reads it by row index. Most failures go to errProc, but dataDisp, GetDispData,
' kaiData, kaiDataEdit and kaiDispFunc rethrow exceptions to their caller.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmshMoto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for Yes/No confirmation first. Only on Yes does it pass the current FS10ArrayList to
    ''' shiMotoPrint with True, and a False result is reported through errProc.
    ''' </summary>
    Private Sub toolstripPrintPreView_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim intRino As String = Nothing

        Try
            ' The MsgBox result is turned into a string and then compared with vbYes. That
            ' comparison relies on the implicit conversions that Option Strict Off allows.
            intRino = CStr(MsgBox("仕入先元帳プレビューを開始します", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "仕入先元帳"))
            If intRino = vbYes Then
                If shiMotoPrint(FS10ArrayList, True) = False Then
                    Call errProc("frmshMoto-toolstripPrintPreVew_Click,", "仕入先元帳プレビューに失敗しました")
                End If
            End If

        Catch ex As Exception
            Call errProc("frmshMoto-toolstripPrintPreView_Click", ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-then-run pattern as the preview handler, but it hands FS10ArrayList to
    ''' shMeisaiExcel.
    ''' </summary>
    Private Sub toolstripExcel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim intRino As String = Nothing
        Try
            intRino = CStr(MsgBox("仕入先元帳エクセル出力を開始します", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "仕入先元帳"))
            If intRino = vbYes Then
                If shMeisaiExcel(FS10ArrayList) = False Then
                    Call errProc("frmshMoto-toolstripExcel_Click", "仕入先元帳作成に失敗しました")

                End If
            End If
        Catch ex As Exception
            Call errProc("frmshMoto-toolstripExcel_Click", ex.ToString)

        End Try
    End Sub

    Private Sub toolstripEnd_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try

            ' Disposing closes the form and releases its controls without any confirmation.
            Me.Dispose()
        Catch ex As Exception
            Call errProc("frmshMoto-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Reacts only when a row is selected, and it uses only the first selected row.
    ''' </summary>
    Private Sub shi_header_Click(ByVal sender As Object, ByVal e As EventArgs) Handles shi_header.Click
        Dim item As ListViewItem
        Try
            If shi_header.SelectedIndices.Count > 0 Then
                item = shi_header.SelectedItems.Item(0)

                ' Columns follow kaiDispFunc's layout: SubItems(3) is the payment and SubItems(5)
                ' is purchases. A row with zero payment and zero purchases still opens its details
                ' if its FS10ArrayList entry has a kaiDataCnt of 2. "And" does not short-circuit,
                ' so every operand is evaluated.
                If item.Text <> Nothing And (item.SubItems(3).Text <> 0 Or item.SubItems(5).Text <> 0 Or FS10ArrayList(item.Index).kaiDataCnt <> 0) Then
                    If motoMeisaiDispFunc() = False Then
                        Call errProc("frmshMoto-shi_header_Click", "仕入先元帳表示に失敗しました")
                    End If
                Else
                    ' With nothing to show, the detail list is emptied and reset to width 735
                    ' (1024 - 289).
                    With shi_meisai
                        .Items.Clear()
                        .Width = 1024 - 289
                    End With
                End If
            End If
        Catch ex As Exception
            Call errProc("frmshMoto-shi_header_Click", ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Returns True on every path that does not throw, even when an error was already reported
    ''' through errProc or MsgBox. Only exceptions reach the caller.
    ''' </summary>
    Private Function dataDisp() As Boolean
        Dim blnFlag As Boolean
        Dim errMsg As String = Nothing

        Try

            ' startEndCheck returns Nothing when the date choice is usable. Otherwise it returns a
            ' message, which is shown at the end of this method.
            errMsg = startEndCheck()
            If errMsg = Nothing Then

                If GetDispData(blnFlag) = True Then

                    ' blnFlag becomes True only when at least one supplier has detail rows. Only
                    ' then are output and the tax checkbox enabled, and the page option is enabled
                    ' only in range mode.
                    If blnFlag = True Then

                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True
                        chkDenZei.Enabled = True

                        If chkKikan.Checked = True Then
                            chkKaipage.Enabled = True
                        Else
                            With chkKaipage
                                .Checked = False
                                .Enabled = False
                            End With
                        End If

                    End If

                    ' Runs whenever GetDispData succeeded, whether or not any supplier had detail
                    ' rows.
                    If kaiDispFunc(FS10ArrayList) = True Then '//買掛情報表示

                        shi_header.Focus()
                        ' The detail list is cleared because no supplier row is selected after a
                        ' reload.
                        shi_meisai.Items.Clear()

                    Else

                        Call errProc("frmshMoto-dataDisp", "データ表示に失敗しました。")

                    End If
                Else

                    ' GetDispData returned False, so output is disabled and both lists are
                    ' emptied.
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False

                    shi_header.Items.Clear()
                    shi_meisai.Items.Clear()

                    chkDenZei.Enabled = False
                    chkKaipage.Enabled = False

                End If
            Else

                Call MsgBox(errMsg, MsgBoxStyle.Exclamation, "仕入先元帳")

            End If

            Return True
        Catch ex As Exception
            Throw


        End Try
    End Function


#Region "●日付文字列生成処理"
    ''' <summary>
    ''' Joins the start year, sMark and the start month in that order, and passes the result through
    ''' cnvSeireki. The value is returned by assigning to the function name.
    ''' </summary>
    Private Function selDate() As String


        selDate = cmbNen.Text & sMark
        selDate = selDate & cmbMonth.Text
        selDate = cnvSeireki(selDate)

    End Function
    ''' <summary>
    ''' Same as selDate but uses the end-year and end-month combos. The local variable hides the
    ''' function selDate inside this body.
    ''' </summary>
    Private Function selToDate() As String
        Dim selDate As String

        selDate = cmbtoNen.Text & sMark
        selDate = selDate & cmbtoMonth.Text
        selDate = cnvSeireki(selDate)
        Return selDate

    End Function

#End Region

#Region "●抽出データを配列に格納し、金額を集計する"
    ''' <summary>
    ''' Returns False only when kaiSet or blnKaiPrt fails. A False result from kaiData, or a failed
    ''' kaiDataEdit (reported via errProc), still returns True. blnFlag is only ever set to True, so
    ''' the caller must pass False in.
    ''' </summary>
    Private Function GetDispData(ByRef blnFlag As Boolean) As Boolean
        Dim sql As String = Nothing
        Dim kaiji As Integer = 0
        ' Indexes 0 to 4 receive the sums, over all suppliers, of kaizZan, kaiNyu, kaiUri, kaiZei
        ' and kaiTeg.
        Dim ZENKURI(4) As Long


        Try
            ' The wait cursor is set here but not reset here. kaiDispFunc's Finally block restores
            ' it.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            '//仕入先抽出SQL文設定
            sql = "select FS10010,"
            sql = sql & "FS10020,"
            sql = sql & "FS10040,"
            sql = sql & "FS10060,"
            sql = sql & "FS10080,"
            sql = sql & "FS10090,"
            sql = sql & "FS10100,"
            sql = sql & "FS10150,"
            sql = sql & "FS10160,"
            sql = sql & "FS10170 from FS10"

            If chkAll.Checked = False Then '//全仕入先チェックボックスがチェックされていない場合

                ' Only the first 13 characters of each combo text are kept and trimmed. Single
                ' quotes are doubled so the code sits safely inside an SQL string literal; for
                ' example, a 20-character entry becomes its first 13 characters.
                sql = sql & " where FS10010 between '" & Replace(Trim(VB.Left(cmbScode.Text, 13)), "'", "''") & "'"
                sql = sql & " and '" & Replace(Trim(VB.Left(cmbEcode.Text, 13)), "'", "''") & "'"
            End If

            ' Ordering by code fixes the row order that kaiDispFunc shows and shi_header_Click
            ' indexes into.
            sql = sql & " order by FS10010"

            If FETCHCLS.kaiSet(sql, FS10ArrayList) = True Then

                If kaiData(FS10ArrayList) = True Then

                    If blnKaiPrt(FS10ArrayList) = True Then

                        If kaiDataEdit(FS10ArrayList) = True Then

                            For kaiji = 0 To FS10ArrayList.Count - 1

                                ' Any supplier with at least one detail row sets the flag that
                                ' enables output.
                                If FS10ArrayList.Item(kaiji).kaiDataCnt <> 0 Then

                                    blnFlag = True
                                End If

                                ZENKURI(0) = ZENKURI(0) + FS10ArrayList.Item(kaiji).kaizZan
                                ZENKURI(1) = ZENKURI(1) + FS10ArrayList.Item(kaiji).kaiNyu
                                ZENKURI(2) = ZENKURI(2) + FS10ArrayList.Item(kaiji).kaiUri
                                ZENKURI(3) = ZENKURI(3) + FS10ArrayList.Item(kaiji).kaiZei
                                ZENKURI(4) = ZENKURI(4) + FS10ArrayList.Item(kaiji).kaiTeg
                            Next
                        Else

                            Call errProc("frmshMoto-GetDispData", "買掛管理データ編集に失敗しました")
                        End If
                    Else

                        Return False
                    End If
                End If

            Else

                Return False
            End If
            Return True


        Catch ex As Exception
            Throw

        End Try
    End Function
#End Region

#Region "●抽出データから集計部分の処理を実行"
    ''' <summary>
    ''' Works out the date range, then builds the detail query with shMeiSQL and fetches it into
    ''' FS50ArrayList. kaiDataSyu then adds those rows into FS10ArrayList. Returns True unless an
    ''' exception is thrown.
    ''' </summary>
    Private Function kaiData(ByRef FS10ArrayList As ArrayList) As Boolean
        Dim blnFLG As Boolean
        Dim FTD As COMMONMDL.fromToDate

        Dim sql As String = Nothing

        Try
            ' Range mode passes both year/month pairs to 元帳startEnd. Otherwise fromToSet derives
            ' the range from the single month built by selDate.
            If chkKikan.Checked = True Then

                blnFLG = 元帳startEnd(cmbNen.Text, cmbMonth.Text, cmbtoNen.Text, cmbtoMonth.Text, FTD)

            Else


                blnFLG = fromToSet(selDate(), FTD)

            End If


            If blnFLG = True Then


                sql = shMeiSQL(FTD, False, Nothing) '//売上明細データ取得SQL文生成

                With MellaVex

                    .ToolStripStatusLabelInfo.Text = "データを読込んでいます…"
                    ' Refresh repaints the status text before the blocking fetch, so the message
                    ' is visible while it runs.
                    .Refresh()

                End With

                If FETCHCLS.fetchMei(sql, FS50ArrayList) = True Then

                    If kaiDataSyu(FTD, FS10ArrayList, FS50ArrayList) = False Then

                        Call errProc("frmshMoto-kaiData", "買掛管理データ集計に失敗しました")

                    End If
                End If

            Else

                Call errProc("frmshMoto-kaiData", "日付範囲取得に失敗しました")

            End If
            ' The status text is cleared on every path that does not throw, including a failed
            ' date range.
            With MellaVex
                .ToolStripStatusLabelInfo.Text = Nothing
                .Refresh()

            End With

            kaiData = True

        Catch ex As Exception
            Throw

        End Try
    End Function
#End Region

#Region "●０データを編集する"

    ''' <summary>
    ''' Drops suppliers whose kaizZan, kaiNyu, kaiUri, kaiZei and kaiDataCnt are all zero, then
    ''' refills FS10ArrayList with fresh copies of the rows kept. The order of the kept rows is
    ''' preserved.
    ''' </summary>
    Private Function kaiDataEdit(ByRef FS10ArrayList As ArrayList) As Boolean

        Dim lngCnt As Integer
        Dim lngCnt2 As Integer = 0

        Dim tmpLst As New ArrayList

        Dim HdDy As FETCHCLS.kaiData
        Dim NaHdDy As FETCHCLS.kaiData

        Dim beforeCode As String = Nothing

        Try

            ' When blnKaiPrt returns False, the list is left unfiltered and the method still
            ' returns True.
            If blnKaiPrt(FS10ArrayList) = True Then
                For lngCnt = 0 To FS10ArrayList.Count - 1

                    ' kaiUri is tested without "<> 0". Under Option Strict Off it joins the Or
                    ' chain as a number, and any nonzero value makes the condition true. kaiUriZei
                    ' is not tested, so a row with only kaiUriZei set is dropped.
                    If FS10ArrayList.Item(lngCnt).kaizZan <> 0 Or FS10ArrayList.Item(lngCnt).kaiNyu <> 0 Or FS10ArrayList.Item(lngCnt).kaiUri Or FS10ArrayList.Item(lngCnt).kaiZei <> 0 Or FS10ArrayList.Item(lngCnt).kaiDataCnt <> 0 Then
                        HdDy = New FETCHCLS.kaiData

                        HdDy.kaiCode = FS10ArrayList.Item(lngCnt).kaiCode
                        HdDy.kaiTanCode = FS10ArrayList.Item(lngCnt).kaiTanCode
                        HdDy.kaiName = FS10ArrayList.Item(lngCnt).kaiName
                        HdDy.kaizZan = FS10ArrayList.Item(lngCnt).kaizZan
                        HdDy.kaiNyu = FS10ArrayList.Item(lngCnt).kaiNyu
                        HdDy.kaiUri = FS10ArrayList.Item(lngCnt).kaiUri
                        HdDy.kaiUriZei = FS10ArrayList.Item(lngCnt).kaiUriZei
                        HdDy.kaiZei = FS10ArrayList.Item(lngCnt).kaiZei
                        HdDy.kaiZeikub = FS10ArrayList.Item(lngCnt).kaiZeiKub
                        HdDy.kaiYaku = FS10ArrayList.Item(lngCnt).kaiYaku
                        HdDy.kaiDataCnt = FS10ArrayList.Item(lngCnt).kaiDataCnt
                        tmpLst.Add(HdDy)

                    End If

                Next
                ' The copies are taken into tmpLst before this clear, because the caller's list
                ' itself is refilled. Row N of shi_header then matches item N of FS10ArrayList.
                FS10ArrayList.Clear() '//買掛管理情報配列クリア

                ' Each kept row is copied again into a new object before being added back to
                ' FS10ArrayList.
                For lngCnt = 0 To tmpLst.Count - 1

                    NaHdDy = New FETCHCLS.kaiData

                    NaHdDy.kaiCode = tmpLst.Item(lngCnt).kaiCode
                    NaHdDy.kaiTanCode = tmpLst.Item(lngCnt).kaiTanCode
                    NaHdDy.kaiName = tmpLst.Item(lngCnt).kaiName
                    NaHdDy.kaizZan = tmpLst.Item(lngCnt).kaizZan
                    NaHdDy.kaiNyu = tmpLst.Item(lngCnt).kaiNyu
                    NaHdDy.kaiUri = tmpLst.Item(lngCnt).kaiUri
                    NaHdDy.kaiUriZei = tmpLst.Item(lngCnt).kaiUriZei
                    NaHdDy.kaiZei = tmpLst.Item(lngCnt).kaiZei
                    NaHdDy.kaiZeikub = tmpLst.Item(lngCnt).kaiZeikub
                    NaHdDy.kaiYaku = tmpLst.Item(lngCnt).kaiYaku
                    NaHdDy.kaiDataCnt = tmpLst.Item(lngCnt).kaiDataCnt
                    FS10ArrayList.Add(NaHdDy)


                Next

            End If
            Return True


        Catch ex As Exception
            Throw

        End Try
    End Function
#End Region

#Region "●取引先マスター金額情報を表示する"
    ''' <summary>
    ''' Fills shi_header with one row per supplier in list order. On an empty list, the rows
    ''' are cleared.
    ''' </summary>
    Private Function kaiDispFunc(ByRef FS10ArrayList As ArrayList) As Boolean
        Dim lngCnt As Integer = 0
        Dim zanDaka As Long = 0

        Try

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If FS10ArrayList.Count <> 0 Then

                With shi_header
                    .Items.Clear()

                    For lngCnt = 0 To FS10ArrayList.Count - 1

                        .Items.Add(FS10ArrayList.Item(lngCnt).kaiCode, 0)
                        .Items(lngCnt).SubItems.Add(FS10ArrayList.Item(lngCnt).kaiName) '//仕入先名

                        .Items(lngCnt).SubItems.Add(VB.Format(FS10ArrayList.Item(lngCnt).kaizZan, "#,##0")) '//前残
                        .Items(lngCnt).SubItems.Add(VB.Format(FS10ArrayList.Item(lngCnt).kaiNyu, "#,##0")) '//入金

                        ' Carried amount = prior balance minus payment. For example, 100,000 -
                        ' 30,000 = 70,000.
                        .Items(lngCnt).SubItems.Add(VB.Format(FS10ArrayList.Item(lngCnt).kaizZan - FS10ArrayList.Item(lngCnt).kaiNyu, "#,##0")) '//着分

                        .Items(lngCnt).SubItems.Add(VB.Format(FS10ArrayList.Item(lngCnt).kaiUri, "#,##0")) '//売上
                        .Items(lngCnt).SubItems.Add(VB.Format(FS10ArrayList.Item(lngCnt).kaiZei, "#,##0")) '//税額
                        ' Balance = prior balance - payment + purchases + tax. For example,
                        ' 100,000 - 30,000 + 50,000 + 5,000 = 125,000.
                        zanDaka = FS10ArrayList.Item(lngCnt).kaizZan - FS10ArrayList.Item(lngCnt).kaiNyu + FS10ArrayList.Item(lngCnt).kaiUri + FS10ArrayList.Item(lngCnt).kaiZei
                        .Items(lngCnt).SubItems.Add(VB.Format(zanDaka, "#,##0")) '//残高

                        ' An empty kaiYaku becomes a single space, so every row has the same
                        ' number of columns and the tax letter always sits in the last column.
                        If FS10ArrayList.Item(lngCnt).kaiYaku <> Nothing Then

                            .Items(lngCnt).SubItems.Add(FS10ArrayList.Item(lngCnt).kaiYaku)
                        Else

                            .Items(lngCnt).SubItems.Add(" ")
                        End If
                        ' Only the first character of the name returned by zeiName is shown.
                        .Items(lngCnt).SubItems.Add(VB.Left(zeiName(CStr(FS10ArrayList.Item(lngCnt).kaiZeiKub), False), 1))
                    Next

                    ' With 5 or more rows the list is 759 pixels wide (936 - 177). Otherwise it is
                    ' 745 (922 - 177).
                    If FS10ArrayList.Count >= 5 Then

                        shi_header.Width = 936 - 177
                    Else

                        shi_header.Width = 922 - 177

                    End If
                End With
            Else
                shi_header.Items.Clear()
            End If

            Return True

        Catch ex As Exception
            Throw
        Finally
            ' Restores the default cursor on every exit, including a rethrow. It also ends the
            ' wait cursor that GetDispData set.
            Cursor.Current = System.Windows.Forms.Cursors.Default

        End Try
    End Function
#End Region

End Class
