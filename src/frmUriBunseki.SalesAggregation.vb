' Builds the two sales analysis lists shown on this form: one per classification code from FS30,
' and one per customer code from FT10, depending on the selected tab. GetDispData loads the code
' and name master into bunSkData or bunSkDataTk. uriData then fetches the detail rows for the
' chosen year and month into FS50ArrayList and adds or subtracts their amounts into the matching
' entries. bunDataSort reorders the list by sales or gross profit before uriEdit and the display
' routines run. Every step reads uriBunPage.SelectedIndex again, so the tab must not change while
' one pass runs.
Imports DAO
Imports Artemis.COMMONMDL
Imports Artemis.FETCHCLS
Imports System.Collections
Imports System.Data.OleDb


Partial Public Class frmUriBunseki
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disposing the form closes it. An exception is passed to errProc with this method's tag and
    ''' is not rethrown.
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '----------------------------------------------------
        ' メニュー[終了]  Click
        '----------------------------------------------------
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmUriBunseki-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the full load for the active tab, then fills its list view. Print and Excel are enabled
    ''' only when both loading and display succeed.
    ''' </summary>
    Private Function dataDisp() As Boolean

        Try
            ' Tab 0 works on bunSkData and abcView, and tab 1 works on bunSkDataTk and jyuniView.
            ' Any other index does nothing and still returns True.
            If uriBunPage.SelectedIndex = 0 Then
                If GetDispData() = True Then
                    If abcDispFunc(bunSkData) = True Then
                        abcView.Focus()
                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True
                    Else
                        errProc("frmUriBunseki-dataDisp", "データ表示に失敗しました。")
                    End If
                Else
                    ' GetDispData returns False only when the master query fails, so the menus are
                    ' disabled and the stale rows cleared rather than left showing old results.
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                    abcView.Items.Clear()
                End If
            ElseIf uriBunPage.SelectedIndex = 1 Then
                If GetDispData() = True Then
                    If jyuniDispFunc(bunSkDataTk) = True Then
                        jyuniView.Focus()
                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True
                    Else
                        errProc("frmUriBunseki-dataDisp", "データ表示に失敗しました。")
                    End If
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                    jyuniView.Items.Clear()
                End If
            End If
            ' Returns True whenever no exception occurs. Display failures are reported through
            ' errProc only, and the menu state is left as it was.
            Return True
        Catch
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Builds the period key from the year and month combo boxes, joined by sMark, and converts it
    ''' with cnvSeireki. uriData passes the result to fromToEnd to get the date range.
    ''' </summary>
    Private Function selDate() As String
        '/**************************************************************************************/
        '/* 処理名　　　：　selDate		   	      		                                      */
        '/* 機能　　　　：　日締め日を返す                               　    　　           */
        '/* 返り値　　　：  ByVal str As String                 0:通常処理                    */
        '/*                                                                                    */
        '/* 機能説明　　：　　　　　　　　【コンボボックス内容】　　　　　　　　　　          */
        '/*                    確定日付(yyyymm)                                                */
        '/*                                                                                    */
        '/* 備考　　　　：　                                                                   */
        '/**************************************************************************************/
        Dim str As String

        str = cmbNen.Text & sMark
        str = str & cmbMonth.Text
        str = cnvSeireki(str)

        Return str
    End Function
    ''' <summary>
    ''' Chains master load, summing, sorting and editing for the active tab. It returns False only
    ''' when bunSkSet fails. Failures in uriData or uriEdit are reported through errProc but still
    ''' return True.
    ''' </summary>
    Private Function GetDispData() As Boolean
        '/**************************************************************************************/
        '/* 処理名　　　：　GetDispData		   	      		                                  */
        '/* 機能　　　　：　データ表示処理をする                               　              */
        '/* 返り値　　　：  ByVal str As String                 0:通常処理                    */
        '/*                                                                                    */
        '/* 機能説明　　：　　　　　　　　　                              　                   */
        '/*                                                                                    */
        '/*                                                                                    */
        '/* 備考　　　　：　                                                                   */
        '/**************************************************************************************/

        Dim RetSts As Boolean
        Dim i As Integer = 0
        Dim zerArr0(3) As Long
        Dim zerArr1(3) As Long
        Dim sql As String = Nothing

        Try

            ' The wait cursor is set here and not reset in this method.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Both queries alias their columns as code and name, so bunSkSet can read either
            ' master the same way into its target list.
            If uriBunPage.SelectedIndex = 0 Then

                'abc売上分析の場合
                sql = "select FS30010 as code,"
                sql = sql & "FS30030 as name from FS30"
                RetSts = bunSkSet(sql, bunSkData)
            Else
                sql = "select FT10010 as code,"
                sql = sql & "FT10060 as name from FT10"
                RetSts = bunSkSet(sql, bunSkDataTk)
            End If

            If RetSts = True Then
                If uriData() = True Then
                    ' When bunDataSort returns False, uriEdit is skipped without any message, and
                    ' the list is left unsorted.
                    If Not bunDataSort() = False Then
                        If uriBunPage.SelectedIndex = 0 Then
                            If Not uriEdit(bunSkData) = True Then
                                errProc("frmUriBunseki-GetDispData", "集計済みデータ編集に失敗しました")
                            End If
                        Else
                            If Not uriEdit(bunSkDataTk) = True Then
                                errProc("frmUriBunseki-GetDispData", "集計済みデータ編集に失敗しました")
                            End If
                        End If
                    End If
                Else
                    errProc("frmUriBunseki-GetDispData", "売上データ集計に失敗しました")

                End If
            Else
                ' Nothing is summed when the master list could not be built.
                Return False
            End If

            Return True

        Catch
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Fetches the detail rows for the selected month's date range and sums them into the active
    ''' tab's list. It returns True even when fromToEnd or fetchMei reports failure, in which case
    ''' the list keeps only its master entries.
    ''' </summary>
    Private Function uriData() As Boolean
        '/**************************************************************************************/
        '/* 処理名　　　：　uriData		   	      		                                      */
        '/* 機能　　　　：　入力された条件でデータを得る                 　    　　           */
        '/* 返り値　　　：  ByVal str As String                 0:通常処理                    */
        '/*                                                                                    */
        '/* 機能説明　　：　　　　　　　　【コンボボックス内容】　　　　　　　　　　          */
        '/*                    確定日付(yyyymm)                                                */
        '/*                                                                                    */
        '/* 備考　　　　：　                                                                   */
        '/**************************************************************************************/
        Dim DateRecode As fromToDate = New fromToDate
        Dim cnt As Integer = 0
        Dim sql As String = Nothing

        Try

            ' The False argument and the fill of DateRecode are handled inside fromToEnd. If it
            ' fails, no query runs.
            If fromToEnd(selDate(), DateRecode, False) = True Then

                sql = bunSkMeiSQL(DateRecode, Nothing)

                ' The status label on MellaVex is refreshed right away so the message shows during
                ' the blocking fetch.
                With MellaVex
                    .ToolStripStatusLabelInfo.Text = "データを読込んでいます…"
                    .Refresh()
                End With

                If fetchMei(sql, FS50ArrayList) = True Then
                    '合計値を集計する
                    If uriBunPage.SelectedIndex = 0 Then
                        If Not abcUriDataSum(bunSkData, FS50ArrayList) = True Then
                            errProc("frmUriTanto-uriData", "売上分析データ集計に失敗しました")
                        End If
                    Else
                        If Not 順位UriDataSum(bunSkDataTk, FS50ArrayList) = True Then
                            errProc("frmUriTanto-uriData", "得意先順位データ集計に失敗しました")
                        End If
                    End If

                End If

            End If


            ' The status text is cleared on every path that does not throw, including when the
            ' fetch was skipped.
            With MellaVex
                .ToolStripStatusLabelInfo.Text = Nothing
                .Refresh()
            End With

            Return True
        Catch
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds the detail rows into the classification list. posArr holds the codes in the same order
    ''' as bunSkData, so an index found in posArr is also the index of the entry to update.
    ''' </summary>
    Private Function abcUriDataSum(ByRef bunSkData As ArrayList, ByRef FS50ArrayList As ArrayList) As Boolean
        '/**************************************************************************************/
        '/* 処理名　　　：　uriDataSum		   	      		                                  */
        '/* 機能　　　　：　売上データを集計する                     	       　    　　       */
        '/* 返り値　　　：  ByVal str As String                 0:通常処理                    */
        '/*                                                                                    */
        '/* 機能説明　　：　　　　　　　　　        　　　　                                     */
        '/*                                                                                    */
        '/* 備考　　　　：　                                                                   */
        '/**************************************************************************************/
        Dim lCnt As Long
        Dim posArr As ArrayList
        Dim sql As String = Nothing
        Dim pos As Long

        posArr = New ArrayList
        pos = 0
        lCnt = 0

        Try

            ' When a code appears twice in bunSkData, IndexOf finds only its first position, so
            ' all of that code's rows go to the first entry.
            For lCnt = 0 To bunSkData.Count - 1

                posArr.Add(bunSkData(lCnt).buncode)


            Next

            ' IndexOf compares with Equals, so FS50120R must match buncode in both type and value.
            ' Rows with no matching code are skipped.
            For lCnt = 0 To FS50ArrayList.Count - 1
                '分類CD(数量・単位を修正しないため)
                pos = posArr.IndexOf(FS50ArrayList(lCnt).FS50120R)

                If pos <> -1 Then
                    ' A row with FS50020R = "1" adds, and every other value subtracts. For
                    ' example, code A with a type "1" row of amount 1000 and another row of 200
                    ' ends with bunUkin 800.
                    If FS50ArrayList(lCnt).FS50020R = "1" Then
                        '数量
                        bunSkData(pos).bunSu = bunSkData(pos).bunSu + FS50ArrayList(lCnt).FS50180R
                        '金額
                        bunSkData(pos).bunUkin = bunSkData(pos).bunUkin + FS50ArrayList(lCnt).FS50200R
                        bunSkData(pos).bunAkin = bunSkData(pos).bunAkin + FS50ArrayList(lCnt).FS50220R
                    Else
                        bunSkData(pos).bunSu = bunSkData(pos).bunSu - FS50ArrayList(lCnt).FS50180R
                        '金額
                        bunSkData(pos).bunUkin = bunSkData(pos).bunUkin - FS50ArrayList(lCnt).FS50200R
                        bunSkData(pos).bunAkin = bunSkData(pos).bunAkin - FS50ArrayList(lCnt).FS50220R
                    End If
                End If


            Next

            Return True
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same matching and sign rule as abcUriDataSum, but keyed on the customer code FS50070R. Only
    ''' the amount and gross profit totals are changed; bunSu is not touched.
    ''' </summary>
    Private Function 順位UriDataSum(ByRef bunSkDataTk As ArrayList, ByRef FS50ArrayList As ArrayList) As Boolean
        '/**************************************************************************************/
        '/* 処理名　　　：　uriDataSum		   	      		                                  */
        '/* 機能　　　　：　売上データを集計する                     	       　    　　       */
        '/* 返り値　　　：  ByVal str As String                 0:通常処理                    */
        '/*                                                                                    */
        '/* 機能説明　　：　　　　　　　　　        　　　　                                     */
        '/*                                                                                    */
        '/* 備考　　　　：　                                                                   */
        '/**************************************************************************************/
        Dim lCnt As Long
        Dim posArr As ArrayList
        Dim sql As String = Nothing
        Dim pos As Long

        posArr = New ArrayList
        pos = 0
        lCnt = 0

        Try

            For lCnt = 0 To bunSkDataTk.Count - 1

                posArr.Add(bunSkDataTk(lCnt).buncode)


            Next

            ' Unmatched customer codes are ignored, and duplicate codes resolve to the first
            ' position.
            For lCnt = 0 To FS50ArrayList.Count - 1
                '得意先
                pos = posArr.IndexOf(FS50ArrayList(lCnt).FS50070R)

                If pos <> -1 Then
                    If FS50ArrayList(lCnt).FS50020R = "1" Then
                        '金額
                        bunSkDataTk(pos).bunUkin = bunSkDataTk(pos).bunUkin + FS50ArrayList(lCnt).FS50200R
                        bunSkDataTk(pos).bunAkin = bunSkDataTk(pos).bunAkin + FS50ArrayList(lCnt).FS50220R
                    Else
                        bunSkDataTk(pos).bunUkin = bunSkDataTk(pos).bunUkin - FS50ArrayList(lCnt).FS50200R
                        bunSkDataTk(pos).bunAkin = bunSkDataTk(pos).bunAkin - FS50ArrayList(lCnt).FS50220R

                    End If
                End If


            Next

            Return True

        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reorders the active tab's list by the index order comSortDesc returns in unsedIdx. The key
    ''' is bunUkin when opUriage is checked and bunAkin otherwise, using the same option for both
    ''' tabs.
    ''' </summary>
    Private Function bunDataSort() As Boolean
        ' Both arrays start empty and grow one slot per entry, so an empty list reaches
        ' comSortDesc with zero elements.
        Dim mySortedData(-1) As Long
        Dim unsedIdx(-1) As Long
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim array As ArrayList = New ArrayList
        Dim tmpBunD As bunSkData
        Dim k As Long = 0
        Dim idx As Long = 0

        Try

            If uriBunPage.SelectedIndex = 0 Then
                '売上順
                If opUriage.Checked = True Then
                    For i = 0 To bunSkData.Count - 1
                        ReDim Preserve mySortedData(i)
                        ' Keys are stored as Long, so any fractional part of the totals is dropped
                        ' from the comparison.
                        mySortedData(i) = bunSkData(i).bunUkin
                    Next
                Else
                    '粗利益順
                    For i = 0 To bunSkData.Count - 1
                        ReDim Preserve mySortedData(i)
                        mySortedData(i) = bunSkData(i).bunAkin
                    Next
                End If

                ' unsedIdx(i) is taken as the list position of the entry that belongs at position
                ' i. A False return leaves the list in its original order.
                If comSortDesc(mySortedData, unsedIdx) = True Then

                    ' Entries are copied into a temporary list first, because bunSkData must stay
                    ' intact while it is read through unsedIdx, and it is cleared only afterwards.
                    For i = 0 To bunSkData.Count - 1
                        tmpBunD = New bunSkData
                        tmpBunD.buncode = bunSkData(unsedIdx(i)).buncode
                        tmpBunD.bunname = bunSkData(unsedIdx(i)).bunname
                        tmpBunD.bunSu = bunSkData(unsedIdx(i)).bunSu
                        tmpBunD.bunUkin = bunSkData(unsedIdx(i)).bunUkin
                        tmpBunD.bunAkin = bunSkData(unsedIdx(i)).bunAkin
                        array.Add(tmpBunD)
                    Next
                    bunSkData.Clear()

                    ' The second copy rebuilds bunSkData with new objects in sorted order, so the
                    ' list the caller holds is reordered in place.
                    For i = 0 To array.Count - 1
                        tmpBunD = New bunSkData
                        tmpBunD.buncode = array(i).buncode
                        tmpBunD.bunname = array(i).bunname
                        tmpBunD.bunSu = array(i).bunSu
                        tmpBunD.bunUkin = array(i).bunUkin
                        tmpBunD.bunAkin = array(i).bunAkin
                        bunSkData.Add(tmpBunD)
                    Next
                Else
                    Return False

                End If

            Else
                '売上順
                If opUriage.Checked = True Then
                    For i = 0 To bunSkDataTk.Count - 1
                        ReDim Preserve mySortedData(i)
                        mySortedData(i) = bunSkDataTk(i).bunUkin
                    Next
                Else
                    '粗利益順
                    For i = 0 To bunSkDataTk.Count - 1
                        ReDim Preserve mySortedData(i)
                        mySortedData(i) = bunSkDataTk(i).bunAkin
                    Next
                End If

                If comSortDesc(mySortedData, unsedIdx) = True Then

                    ' The customer path copies no bunSu, so that field keeps its default value in
                    ' the sorted entries.
                    For i = 0 To bunSkDataTk.Count - 1
                        tmpBunD = New bunSkData
                        tmpBunD.buncode = bunSkDataTk(unsedIdx(i)).buncode
                        tmpBunD.bunname = bunSkDataTk(unsedIdx(i)).bunname
                        tmpBunD.bunUkin = bunSkDataTk(unsedIdx(i)).bunUkin
                        tmpBunD.bunAkin = bunSkDataTk(unsedIdx(i)).bunAkin
                        array.Add(tmpBunD)
                    Next
                    bunSkDataTk.Clear()

                    ' Refills bunSkDataTk in the sorted order, as the classification path does.
                    For i = 0 To array.Count - 1
                        tmpBunD = New bunSkData
                        tmpBunD.buncode = array(i).buncode
                        tmpBunD.bunname = array(i).bunname
                        tmpBunD.bunUkin = array(i).bunUkin
                        tmpBunD.bunAkin = array(i).bunAkin
                        bunSkDataTk.Add(tmpBunD)
                    Next
                Else
                    Return False

                End If

            End If


            ' Returns True only when the sort completed, and False only when comSortDesc reports
            ' failure.
            Return True
        Catch
            Throw
        End Try


    End Function

End Class
