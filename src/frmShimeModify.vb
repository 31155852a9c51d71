''' <summary>
''' Lets the user move a customer's closing day and record the balance carried over into the new
''' billing cycle. On load, the customer list is filled from FT10 and the shimeZan table is created
''' if it is missing. Clicking a customer loads its current closing day into txtShime and offers the
''' alternatives in cmbShime. Choosing a different day calls shimeFromTo, which fills the period,
''' current year/month and balance boxes and enables OK. OK then writes shimeZan and FT10 using
''' those box values, so it relies on the combo step having run first.
''' </summary>
Public Class frmShimeModify

    'データ作成----------------------------------------------------------------------------------------------------
    Private Sub frmShimeModify_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' shimeDate later receives the year/month text from txtNow, and shimeZan receives the
        ' whole-number balance parsed from txtZan.
        Dim sqlStr As String = "create table shimeZan(shimeCode text(13) not null," & _
            "shimeDay text(2) not null," & _
            "shimeDate text(10) not null," & _
            "shimeZan long not null);"
        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Me.btnOk.Enabled = False
            ' intSet either returns True or rethrows, so the table check runs once the list has
            ' loaded without error.
            If intSet() = True Then
                If tbExist("shimeZan") = False Then
                    If exeSQL(sqlStr, Nothing, Nothing) = False Then errProc("frmShimeModify_Load", "締日残高テーブル初期作成に失敗しました") : Exit Sub
                End If
            Else
                errProc("frmShimeModify_Load", "初期作成に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmShimeModify_Load", ex.ToString)
        End Try
    End Sub

    'listSel設定
    Private Function intSet() As Boolean
        Dim sqlStr As String = Nothing
        Dim arrayData As New ArrayList
        Dim cnt As Long = 0
        Try
            sqlStr = "select * from FT10"
            ' Only customers whose closing-day column is not blank are listed.
            sqlStr = sqlStr & " where FT10140 <> ' '"
            sqlStr = sqlStr & " order by FT10010"
            If fetchFT10(sqlStr, arrayData) = True Then
                With listSel
                    .Items.Clear()
                    For cnt = 0 To arrayData.Count - 1
                        ' The code is padded to 13 characters so that btnOk_Click can recover it
                        ' with Left(…, 13), and splitting on a space yields it as the first
                        ' element.
                        .Items.Add(arrayData(cnt).FT10010R.PadRight(13) & " " & arrayData(cnt).FT10060R)
                    Next
                    ' With an empty result this assignment throws, and the Load handler's Catch
                    ' reports it.
                    .SelectedIndex = 0
                End With
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    'データ作成----------------------------------------------------------------------------------------------------

    Private Sub listSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listSel.Click
        Dim sqlStr As String = Nothing
        Dim arrayData As New ArrayList
        Dim cnt As Integer = 0
        Dim splStr As String() = {}
        Try
            If listSel.SelectedIndex <> -1 Then
                sqlStr = "select * from FS42 order by FS42010"
                ' Every FS42010 value is a candidate closing day for the combo below.
                fetchFS42(sqlStr, arrayData)
                sqlStr = Nothing
                splStr = Split(listSel.Text, " ")
                'splStr(0)→コード、splStr(1)→得意先
                sqlStr = "select FT10140 as itemName from FT10"
                sqlStr = sqlStr & " where FT10010 = '" & Replace(splStr(0), "'", "''") & "'"
                ' NameSet runs the aliased itemName query, so txtShime shows the customer's
                ' current closing day.
                Me.txtShime.Text = NameSet(sqlStr)
                With Me.cmbShime
                    .Items.Clear()
                    ' The current day is always the first item, so selecting index 0 raises
                    ' SelectedIndexChanged with an unchanged day and OK stays disabled.
                    .Items.Add(Me.txtShime.Text)
                    For cnt = 0 To arrayData.Count - 1
                        If Me.txtShime.Text <> arrayData(cnt).FS42010R Then
                            .Items.Add(arrayData(cnt).FS42010R)
                        End If
                    Next
                    .SelectedIndex = 0
                End With
            End If
        Catch ex As Exception
            errProc("frmShimeModify-listSel_Click", ex.ToString)
        End Try
    End Sub

    Private Sub cmbShime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbShime.SelectedIndexChanged
        Dim sqlStr As String = Nothing
        Dim shimeDate As fromToDate = New fromToDate
        Dim mizan As Long = 0
        Dim splStr() As String = {}
        Try
            ' The new day differs from the current one only when the user has picked another
            ' entry.
            If Me.txtShime.Text <> Me.cmbShime.Text Then
                If shimeFromTo(sqlStr, shimeDate, mizan) = True Then
                    Me.txtNow.Text = sqlStr
                    Me.txtFrom.Text = shimeDate.startDay
                    splStr = Split(shimeDate.endDay, sMark)
                    ' shimeFromTo computes the period from the current closing day. Here only the
                    ' day part of the end date is replaced with shimeChar of the chosen day,
                    ' keeping the year and month.
                    shimeDate.endDay = splStr(0) & sMark & splStr(1) & sMark & shimeChar(Me.cmbShime.Text)
                    Me.txtTo.Text = shimeDate.endDay
                    Me.txtZan.Text = Format(mizan, "#,##0")
                    With Me.btnOk
                        .Enabled = True
                        .Focus()
                    End With
                Else
                    errProc("frmShimeModify-cmbShime_Click", "変更後データ取得に失敗しました")
                End If
            Else
                Me.btnOk.Enabled = False
            End If
        Catch ex As Exception
            errProc("frmShimeModify-cmbShime_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim sqlStr As String = Nothing
        Dim msgRtn As String = Nothing
        Try
            ' The delete, the insert and the FT10 update are joined into one string and sent
            ' together through a single exeSQL call. Any earlier shimeZan row for the customer is
            ' replaced.
            sqlStr = "delete from shimeZan where shimeCode = '" & Replace(Trim(Strings.Left(listSel.Text, 13)), "'", "''") & "';"
            sqlStr = sqlStr & "insert into shimeZan(shimeCode,shimeDay,shimeDate,shimeZan) values("
            sqlStr = sqlStr & "'" & Replace(Trim(Strings.Left(Me.listSel.Text, 13)), "'", "''") & "',"
            sqlStr = sqlStr & "'" & Replace(Me.cmbShime.Text, "'", "''") & "',"
            sqlStr = sqlStr & "'" & Replace(Me.txtNow.Text, "'", "''") & "',"
            ' CLng reads back the comma-grouped text written by Format in the combo handler.
            sqlStr = sqlStr & CLng(Me.txtZan.Text) & ");"
            sqlStr = sqlStr & "update FT10 set FT10140 = '" & Replace(Me.cmbShime.Text, "'", "''") & "'"
            sqlStr = sqlStr & " where FT10010 = '" & Replace(Trim(Strings.Left(Me.listSel.Text, 13)), "'", "''") & "';"
            msgRtn = MsgBox("表示内容に基づいて締日変更を実行します" & vbNewLine & _
                "前回請求額が以降変更されます、よろしいですか", _
                MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, _
                "請求締日更新")
            ' Nothing is written unless the user answers Yes.
            If msgRtn = vbYes Then
                If exeSQL(sqlStr, Nothing, Nothing) = False Then
                    errProc("frmShimeModfiy-btnOk_Click", "締日更新に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmShimeModify-btnOk_Click", ex.ToString)
        End Try
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmShimeModify-btnEndClick", ex.ToString)
        End Try
    End Sub

    '締日算出
    Private Function shimeFromTo(ByRef 現在進行日付 As String, _
                                 ByRef 変更後請求期間 As fromToDate, _
                                 ByRef 変更後前回請求 As Long) As Boolean
        Dim splStr() As String = {}
        Dim splDate() As String
        Dim shime As String
        Dim sqlStr As String = Nothing
        Dim arr As New ArrayList
        Dim arrCal As New ArrayList
        Dim cnt As Long = 0
        Dim splArr() As String = {}
        Try
            splStr = Split(Me.listSel.Text, " ")
            ' Rows for this customer are read in FS50040 order, excluding those with FS50060 equal
            ' to 99.
            sqlStr = "select * from FS50 where FS50010 <= '2'"
            sqlStr = sqlStr & " and FS50070 = '" & Replace(splStr(0), "'", "''") & "'"
            sqlStr = sqlStr & " and FS50060 <> " & 99
            sqlStr = sqlStr & " order by FS50070,FS50040"
            If fetchMei(sqlStr, arr) = True Then
                ' The last row holds the latest FS50040 date. If no row matches, this index throws
                ' and the exception is rethrown to the caller.
                splDate = Split(arr(arr.Count - 1).FS50040R, sMark)
                '一番新しい請求日
                shime = splDate(0) & sMark
                shime = shime & splDate(1) & sMark
                shime = shime & Me.txtShime.Text
                ' A closing day of 31 stays in the same month. Otherwise, if the latest date's day
                ' is later than the closing day (for example 25 against 20), the closing date
                ' moves one month ahead.
                If Me.txtShime.Text <> "31" Then
                    If splDate(2) > Me.txtShime.Text Then
                        shime = DateAdd("m", 1, shime)
                    End If
                End If
                ' fromToShime fills the billing period ending at that closing date. Its end year
                ' and month become the current progress date returned in txtNow.
                If fromToShime(shime, 変更後請求期間) = True Then
                    splDate = Split(変更後請求期間.endDay, sMark)
                    現在進行日付 = splDate(0) & sMark & splDate(1)
                    sqlStr = Nothing
                    sqlStr = "select * from FT10 where FT10010 = '" & Replace(splStr(0), "'", "''") & "'"
                    If uriShiemSet(sqlStr, arrCal, False) = True Then
                        ' shimeUriDataSyu combines the FT10 data in arrCal with the FS50 rows for
                        ' the period. The balance is then taken from arrCal's first element.
                        If shimeUriDataSyu(Me.txtShime.Text, 変更後請求期間, arrCal, arr) = True Then
                            '新締日の残高を取得
                            変更後前回請求 = arrCal(0).urizZan
                            Return True
                        Else
                            errProc("frmShimeModify-shimeFromTo", "請求残高取得に失敗しました")
                        End If
                    End If
                Else
                    errProc("frmShimeModify-shimeFromTo", "締日範囲取得に失敗しました")
                End If
            End If
            ' Reached whenever any fetch or calculation step fails, so the caller reports the
            ' error and leaves OK unchanged.
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
