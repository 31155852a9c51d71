' Handles the range and detail logic of the form. StartEndSet fills the start and end code combo
' boxes from the FS10 query. startEndCheck validates the chosen date and code ranges, and
' motoPrint decides for each entry whether it is printed. shMeiSet loads one entry's detail rows
' into FS50ArrayList and appends tax rows. The shi_header rows, kaiData and FS10ArrayList are all
' read by the same index, so they must stay in the same order.
Partial Public Class frmshMoto
    Inherits System.Windows.Forms.Form

#Region "印刷処理"
    ''' <summary>
    ''' Returns True only for entries with a nonzero kaiDataCnt. When nothing is checked in
    ''' shi_header, chkAll or the combo range decides; otherwise the row's own check box decides.
    ''' Any other path leaves the default False.
    ''' </summary>
    Private Function motoPrint(ByRef kaiData As ArrayList, ByVal i As Integer) As Boolean
        Try
            '開始コード,終了コードの範囲内の場合=True----ﾃﾞｰﾀがｾｯﾄできた場合
            If shi_header.CheckedItems.Count = 0 Then   '何も選択されていない場合は全選択扱いとする
                If chkAll.Checked Then
                    If kaiData(i).kaiDataCnt <> 0 Then
                        motoPrint = True
                    End If
                Else    '個別選択の場合
                    ' Codes are compared as strings, so with a range from "1" to "2" an entry
                    ' coded "10" is included, because "10" sorts between them.
                    If kaiData(i).kaiCode >= Trim(Strings.Left(cmbScode.Text, 13)) And kaiData(i).kaiCode <= Trim(Strings.Left(cmbEcode.Text, 13)) And kaiData(i).kaiDataCnt <> 0 Then
                        motoPrint = True
                    End If
                End If
            Else    '選択されている場合はチェックがついている場合はTRUE 
                If shi_header.Items(i).Checked And kaiData(i).kaiDataCnt <> 0 Then
                    motoPrint = True
                End If
            End If
        Catch excp As Exception
            ' Rethrows unchanged, so the caller handles the error with its original stack trace.
            Throw
        End Try
    End Function
#End Region

    Private Function StartEndSet() As Boolean
        Dim strFS10 As String
        Dim i As Long
        strFS10 = Nothing
        i = 0
        Try
            ' Clearing first keeps repeated calls from adding duplicate entries.
            Call Me.cmbScode.Items.Clear()
            Call Me.cmbEcode.Items.Clear()
            strFS10 = strFS10 & "select * from FS10 order by FS10010"
            If fetchFS10(strFS10, FS10ArrayList) Then
                For i = 0 To FS10ArrayList.Count - 1
                    ' PadRight(13) starts the name at column 14, so Left(Text, 13) with Trim
                    ' recovers the code elsewhere; for example, code "A1" becomes "A1" plus eleven
                    ' spaces, followed by the name.
                    Call Me.cmbScode.Items.Add(FS10ArrayList(i).FS10010R.padRight(13) & Strings.Left(FS10ArrayList(i).FS10060R, 12))
                    Call Me.cmbEcode.Items.Add(FS10ArrayList(i).FS10010R.padRight(13) & Strings.Left(FS10ArrayList(i).FS10060R, 12))
                Next i
            End If
            ' A nonzero count converts to True; with no rows both combo boxes stay unselected.
            If Me.cmbScode.Items.Count Then
                Me.cmbScode.SelectedIndex = 0
                Me.cmbEcode.SelectedIndex = 0
            End If
            ' Starting with chkAll on means the combo range is ignored by motoPrint and
            ' startEndCheck until the user clears it.
            Me.chkAll.Checked = True
            StartEndSet = True
        Catch excp As Exception
            Throw
        End Try
    End Function

#Region "指定範囲のチェック"
    '------------------------------------------------------------------------------------------
    '処 理 名 : 指定範囲のチェック      
    '関 数 名 : startEndCheck() As String                             
    '処理説明 : 元帳日付範囲・開始終了コード範囲の指定値チェック
    '------------------------------------------------------------------------------------------
    Private Function startEndCheck() As String
        ' Returns Nothing when both ranges are valid. When both are wrong, the code-range message
        ' replaces the date message because it is assigned later.
        Dim strRet As String
        strRet = Nothing
        Try
            '入力開始日付＞入力終了日付の場合
            If chkKikan.Checked Then
                If selDate() > selToDate() Then strRet = "日付範囲指定に誤りがあります"
            End If
            '開始終了コードチェック
            If chkAll.Checked = False Then
                ' Uses the same trimmed 13-character code as motoPrint, compared as strings.
                If Trim(Strings.Left(cmbScode.Text, 13)) > Trim(Strings.Left(cmbEcode.Text, 13)) Then strRet = "開始・終了コード選択に誤りがあります"
            End If
            startEndCheck = strRet
        Catch excp As Exception
            Throw
        End Try
    End Function
#End Region

#Region "サブルーチン"
    Private Function shMeiSet(Optional ByVal blnMeifetch As Boolean = False, Optional ByVal intArrayIndex As Integer = -1) As Boolean
        Dim blnRet As Boolean
        Dim arDate As fromToDate
        Dim strSQL As String
        Dim shLine As Integer
        Dim gsNameZEIP As String
        Dim gsFS50170R As Single
        Dim shuuei As Integer
        Dim l As Long
        Dim FS50Data As FETCHCLS.FS50TYPE
        strSQL = Nothing
        shuuei = 0
        gsNameZEIP = Nothing
        shLine = 0
        gsFS50170R = 0
        Dim w_ShArrayVal As Long() = {}
        Dim ZeiArray As New ArrayList
        Try
            '日付入力範囲を配列へセット
            If chkKikan.Checked Then
                ' With the period option the range comes from the year and month boxes; otherwise
                ' fromToSet derives it from the single selected date.
                blnRet = 元帳startEnd(Me.cmbNen.Text, Me.cmbMonth.Text, Me.cmbtoNen.Text, Me.cmbtoMonth.Text, arDate)
            Else
                blnRet = fromToSet(selDate, arDate)
            End If
            If Not blnRet Then
                errProc("frmshMoto-shMeiSet", "日付範囲の取得に失敗しました。")
            Else
                If intArrayIndex = -1 Then
                    ' The default index of -1 takes the first selected list row, so a call without
                    ' an index needs a selection; that row index is then used against
                    ' FS10ArrayList.
                    shLine = Me.shi_header.SelectedItems(0).Index
                Else
                    shLine = intArrayIndex
                End If
                '消費税率設定
                gsFS50170R = syouhiZei(arDate.startDay) * 100
                ' The rate was scaled to percent above: a returned 0.1 becomes 10, so the label
                ' ends in ";10%".
                gsNameZEIP = zeiName(FS10ArrayList(shLine).kaiZeikub) & "形式;" & gsFS50170R & "%"

                strSQL = shMeiSQL(arDate, blnMeifetch, FS10ArrayList(shLine).kaiCode)
                ' A failed fetch is the only path that returns False.
                If fetchMei(strSQL, FS50ArrayList) Then
                    shMeiSet = True

                    ' Without the period option, one tax row is appended only when some fetched
                    ' row has FS50010R "3". Its amount and taxable base come from the entry's
                    ' kaiZei and kaiUriZei.
                    If Not chkKikan.Checked Then
                        l = 0
                        Dim blnSyatukeData As Boolean = False
                        For l = 0 To FS50ArrayList.Count - 1
                            If FS50ArrayList(l).FS50010R = "3" Then
                                blnSyatukeData = True
                                Exit For
                            End If
                        Next
                        If blnSyatukeData Then
                            shuuei = FS50ArrayList.Count + 1

                            FS50Data = New FETCHCLS.FS50TYPE
                            FS50Data.FS50010R = "3"
                            FS50Data.FS50020R = "1"
                            FS50Data.FS50060R = 98
                            FS50Data.FS50120R = "【消費税】"
                            ' The "#,##0" format turns 1234567 into "1,234,567".
                            FS50Data.FS50140R = gsNameZEIP & "(課税対象" & Format(FS10ArrayList(shLine).kaiUriZei, "#,##0") & ")"
                            FS50Data.FS50200R = FS10ArrayList(shLine).kaiZei
                            FS50ArrayList.Add(FS50Data)
                        End If
                    Else
                        '２．消費税計算・データの追加
                        If afterTax(FC00280Z, arDate, FS10ArrayList(shLine).kaiCode, ZeiArray) Then
                            '消費税の計算
                            If mZeiCmp(FS10ArrayList(shLine).kaiCode, FS50ArrayList, ZeiArray, w_ShArrayVal) Then
                                ' With the period option, afterTax fills ZeiArray, mZeiCmp
                                ' computes values into w_ShArrayVal from it and the fetched rows,
                                ' and FS50Edit inserts them. A failure in either step is reported
                                ' through errProc and does not stop the method.
                                If Not FS50Edit(ZeiArray, FS10ArrayList(shLine).kaiZeiKub, w_ShArrayVal) Then
                                    errProc("frmshMOto-shMeiSet", "月毎、消費税ｲﾝｻｰﾄに失敗しました")
                                End If
                            Else
                                errProc("frmshMoto-shMeiSet", "月毎、消費税計算に失敗しました")
                            End If
                        End If
                    End If
                Else
                    Return False
                End If
            End If
            ' Every path that neither throws nor stops at the failed fetch ends here with True.
            Return True
        Catch excp As Exception
            Throw
        End Try
    End Function
#End Region
End Class
