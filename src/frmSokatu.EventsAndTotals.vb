' Drives a summary-table form: loading prepares the list view and the year and month combo boxes,
' and the search button or the opMk and opZen options rerun the summary. dataDisp zeroes the
' totals in sokatuR, then soData loads target figures with sMokSet, works out the period for the
' chosen year and month, and passes a query on FS50 to soDataSyu, which accumulates net sales and
' gross profit. When that succeeds, the Excel button is enabled and soDispFunc shows the result.
' Export through soExcel runs only after the user confirms, and errors are reported through
' errProc under the calling method's name.
Imports Microsoft.VisualBasic
Imports FBR
Imports Scripting
Partial Public Class frmSokatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each setup step runs only if the one before it succeeded, and the first failure is reported
    ''' and ends the chain. Excel export stays disabled until dataDisp has produced totals.
    ''' </summary>
    Private Sub frmSokatu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With Me
                .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
                .opMk.Checked = True
            End With
            toolStripMenuSet(ToolStrip)
            If viewInt() = True Then
                If setNen(cmbNen, Nothing, False, False) = True Then
                    If setMdate(cmbMonth, Nothing, False) = True Then
                        Me.toolStripItemExcel.Enabled = False
                    Else
                        errProc("frmSokatu-Load", "処理日付設定に失敗しました。")
                    End If
                Else
                    errProc("frmSokatu-Load", "処理日付設定に失敗しました。")
                End If
            Else
                errProc("frmshSokatu-Load", "リストビュー設定に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmSokatu-Load", ex.ToString)
        End Try
    End Sub
    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            '表示
            Me.soView.Focus()
            If dataDisp() = False Then
                errProc("frmSokatu-toolstripSearchSearch_Click", "検索処理に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmSokatu-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub
    Private Sub toolstripExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msgRyt As String = Nothing
        Try
            ' The Yes/No answer is held as a string and compared with MsgBoxResult.Yes, so export
            ' runs only when the user answers Yes.
            msgRyt = CType(MsgBox("総括表をエクセルに出力します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "総括表"), String)
            If msgRyt = MsgBoxResult.Yes Then
                If soExcel() = False Then
                    errProc("frmSokatu-toolstripExcel_Click", "総括表作成に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmSokatu-toolstripExcel_Click", ex.ToString)
        End Try
    End Sub
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Disposing the form closes it without asking for confirmation.
            Dispose()
        Catch ex As Exception
            errProc("frmSokatu-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub
    Private Sub opMk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opMk.Click
        Try
            ' The list view is rebuilt by viewInt before the summary is rerun. If viewInt fails,
            ' no search runs.
            If viewInt() = True Then
                If dataDisp() = False Then
                    errProc("frmSokatu-opMk_Click", "検索処理に失敗しました。")
                End If
            Else
                errProc("frmSokatu-opMk_Click", "リストビュー初期化に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmSokatu-opMk_Click", ex.ToString)
        End Try
    End Sub
    Private Sub opZen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opZen.Click
        Try
            If viewInt() = True Then
                If dataDisp() = False Then
                    errProc("frmSokatu-opZen_Click", "検索処理に失敗しました。")
                End If
            Else
                errProc("frmSokatu-opZen_Click", "リストビュー初期化に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmSokatu-opZen_Click", ex.ToString)
        End Try
    End Sub
    Private Function dataDisp() As Boolean
        Dim errSTR As String = Nothing
        Try
            ' soDataSyu adds onto these totals rather than assigning them, so they are zeroed
            ' before every run; otherwise a second search would add its figures on top of the
            ' first.
            sokatuR.mkUri = 0
            sokatuR.mkAra = 0
            sokatuR.jsUri = 0
            sokatuR.jsAra = 0
            '集計
            If soData() = True Then
                Me.toolStripItemExcel.Enabled = True
                '表示
                If soDispFunc() = False Then
                    errProc("frmSokatu-dataDisp", "データ表示に失敗しました。")
                End If
            Else
                Me.toolStripItemExcel.Enabled = False
                Me.soView.Items.Clear()
            End If
            ' Exceptions are rethrown to the calling event handler, which reports them through
            ' errProc, so a normal return is always True.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function selDate() As String
        ' Joins the year and month combo texts with sMark and converts the result with cnvSeireki.
        ' soData calls this both for the target lookup and for the period.
        Dim strW As String = Me.cmbNen.Text + sMark
        strW = strW + Me.cmbMonth.Text
        selDate = cnvSeireki(strW)
    End Function
    Private Function soData() As Boolean
        Dim typFromTo As New fromToDate
        Dim strSQL As String = Nothing
        Try
            If sMokSet(selDate, sokatuR) = True Then
                If fromToEnd(selDate, typFromTo, False) = True Then
                    ' Selects rows with FS50010 = '1' whose FS50040 lies within the period,
                    ' inclusive at both ends, excluding FS50120 'zeicode' and FS50060 99. The
                    ' period bounds are concatenated into the text as quoted literals.
                    strSQL = "select * from FS50"
                    strSQL = strSQL + " where FS50010 = '1'"
                    strSQL = strSQL + " and FS50040 between " + "'" + typFromTo.startDay + "'"
                    strSQL = strSQL + " and " + "'" + typFromTo.endDay + "'"

                    strSQL = strSQL + " and FS50120 <> 'zeicode'"
                    strSQL = strSQL + " and FS50060 <> " + CType(99, String)
                    ' Month-by-month data is gathered only after the current-period totals
                    ' succeed. A failure at any step is reported, but the function still returns
                    ' True.
                    If soDataSyu(strSQL, sokatuR) = True Then
                        '前年データ
                        If 月別データSet() = False Then
                            errProc("frmSokatu-soData", "月別データ集計に失敗しました")
                        End If
                    Else
                        errProc("frmSokatu-soData", "ﾃﾞｰﾀ集計に失敗しました")
                    End If
                Else
                    errProc("frmSokatu", "集計期間取得に失敗しました")
                End If
            Else
                errProc("frmSokatu", "目標ﾃﾞｰﾀ取得に失敗しました")
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function soDataSyu(ByVal strSQL As String, ByRef sokatuR As Sokatu) As Boolean
        Dim reVal As New ArrayList
        Dim I As Long = Nothing
        Try
            ' The wait cursor and status message cover the fetch and the accumulation loop, and
            ' both are reset before returning.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            MellaVex.ToolStripStatusLabelInfo.Text = "当年データ集計中です..."
            ' If fetchMei reports failure, the totals keep their zeroed values and the function
            ' still returns True.
            If fetchMei(strSQL, reVal) = True Then
                ' Worked example: a type "1" row with FS50200R 1000 and a type "2" row with
                ' FS50200R 300 leave jsUri 700 higher than before the loop. FS50220R updates jsAra
                ' the same way.
                For I = 0 To reVal.Count - 1
                    ' Rows whose FS50020R is not "1" (returns, discounts) are subtracted.
                    Select Case reVal(I).FS50020R
                        Case Is = "1"
                            sokatuR.jsUri = sokatuR.jsUri + reVal(I).FS50200R '純売上
                            sokatuR.jsAra = sokatuR.jsAra + reVal(I).FS50220R '純売上粗利
                        Case Else
                            sokatuR.jsUri = sokatuR.jsUri - reVal(I).FS50200R '純売上
                            sokatuR.jsAra = sokatuR.jsAra - reVal(I).FS50220R '純売上粗利
                    End Select
                Next
            End If
            MellaVex.ToolStripStatusLabelInfo.Text = Nothing
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
