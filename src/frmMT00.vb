Option Explicit On

''' <summary>
''' 基本設定(FC00)。会社情報・消費税・締日などの処理設定を表示し、更新で FETCHCLS.FC00UPD により保存します。
''' 郵便番号データ作成(cmdZip)は KEN_ALL.CSV から郵便番号テーブルを作成する frmZipIns を開きます。
''' </summary>
Public Class frmMT00

    'ToolStripItems
    Private toolStripItemUpd As New ToolStripButton
    Private toolStripItemEnd As New ToolStripButton

    '端数処理(消費税・金額：1四捨五入 2切捨て 3切上げ、在庫：1四捨五入 2切上げ 3切捨て)
    Private ReadOnly lHosei() As String = {"四捨五入", "切捨て", "切上げ"}
    ''' <summary>
    ''' Inventory rounding lists its names in a different order from lHosei, so the stored code
    ''' still equals SelectedIndex + 1. For example, choosing 切上げ in cmbZaiHasu is index 1 and is
    ''' saved as '2', while 切上げ in cmbKinHasu is index 2 and is saved as '3'.
    ''' </summary>
    Private ReadOnly lZaiHosei() As String = {"四捨五入", "切上げ", "切捨て"}

    ''' <summary>
    ''' All combo lists must be filled before dataDisp runs, because dataDisp sets SelectedIndex and
    ''' an index past the item count would throw.
    ''' </summary>
    Private Sub frmMT00_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            ' ToolStripプロパティのアイテム読込み
            toolStripMenuSet(ToolStrip)

            'コンボボックス初期化
            cmbZeiKub.Items.AddRange(New String() {zeiName("1", True), zeiName("2", True)})
            ' Tax rounding and amount rounding share one list, so codes 1 to 3 map to positions 0
            ' to 2 in both combos.
            cmbZeiHasu.Items.AddRange(lHosei)
            cmbKinHasu.Items.AddRange(lHosei)
            cmbZaiHasu.Items.AddRange(lZaiHosei)
            cmbZaiHyo.Items.AddRange(New String() {"固定原価法", "移動平均法"})
            ' The chosen text is written as it stands to FC00320 and is also passed to FC00UPD.
            cmbSuryo.Items.AddRange(New String() {"0", "1", "2", "3"})
            cmbReki.Items.AddRange(New String() {"和暦", "西暦"})
            ' Months are added in order, so position n-1 holds month n. dataDisp relies on this
            ' through cmbIndex(.FC00240R, 12), while updSQL saves cmbKessan.Text.
            For i = 1 To 12
                cmbKessan.Items.Add(CStr(i))
            Next
            For i = 1 To 28
                cmbShime.Items.Add(CStr(i))
            Next
            ' The last-day entry goes after days 1 to 28. dataDisp shows the stored day through
            ' shimeChar, and updSQL turns the shown text back with shimeInt, so these two must
            ' stay inverse.
            cmbShime.Items.Add(shimeChar(lastDay))

            ' dataDisp returns False only when fetchFC00 fails. Exceptions inside it are rethrown
            ' and reach the Catch below instead.
            If Not dataDisp() Then
                errProc("frmMT00_Load", "基本設定の取得に失敗しました。")
            End If

            '郵便番号テーブル未作成かつKEN_ALL.CSVがある場合のみ作成可能
            cmdZip.Enabled = System.IO.File.Exists(GetAppPath() & "\KEN_ALL.CSV") And Not FETCHCLS.tbExist("ziptb")
        Catch ex As Exception
            errProc("frmMT00_Load", ex.ToString)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   名称：dataDisp()
    '   機能：基本設定を表示します
    '   戻値：成功=true
    '------------------------------------------------------------------------------------------------------------
    Private Function dataDisp() As Boolean
        ' fetchFC00 is given this record, and its fields are then read into the controls.
        Dim FC00 As New FETCHCLS.FC00TYPE
        Try
            If Not FETCHCLS.fetchFC00(FC00) Then Return False
            With FC00
                txtZip.Text = Trim(.FC00070R)
                txtName.Text = Trim(.FC00080R)
                txtAdr1.Text = Trim(.FC00090R)
                txtAdr2.Text = Trim(.FC00100R)
                txtTel.Text = Trim(.FC00110R)
                txtBank.Text = Trim(.FC00140R)
                txtShiten.Text = Trim(.FC00150R)
                txtKoza.Text = Trim(.FC00160R)
                ' Stored codes are 1-based and cmbIndex turns them into 0-based positions. For
                ' example, FC00180R "2" selects index 1.
                cmbZeiKub.SelectedIndex = cmbIndex(.FC00180R, 2)
                cmbZeiHasu.SelectedIndex = cmbIndex(.FC00200R, 3)
                txtOldDate.Text = Trim(.FC00210R)
                txtOldRate.Text = .FC00220R
                txtOldRate2.Text = .FC00230R
                txtNewDate.Text = Trim(.FC00250R)
                txtNewRate.Text = .FC00260R
                txtNewRate2.Text = .FC00270R
                cmbKessan.SelectedIndex = cmbIndex(.FC00240R, 12)
                ' These two combos are matched by text against the items filled in Load, not by
                ' index.
                cmbShime.Text = shimeChar(.FC00280R)
                cmbKinHasu.SelectedIndex = cmbIndex(.FC00290R, 3)
                cmbZaiHasu.SelectedIndex = cmbIndex(.FC00300R, 3)
                cmbZaiHyo.SelectedIndex = cmbIndex(.FC00310R, 2)
                cmbSuryo.Text = .FC00320R
                ' The cmbReki order gives code 1 for 和暦 and code 2 for 西暦.
                cmbReki.SelectedIndex = cmbIndex(.FC00040R, 2)
                txtGengo.Text = Trim(.FC00060R)
                txtRcnv.Text = Trim(.FC00050R)
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '区分コード(1～)からコンボの位置を返す(範囲外は先頭)
    Private Function cmbIndex(ByVal strKub As String, ByVal intMax As Integer) As Integer
        ' AndAlso keeps CInt away from non-numeric text. For example, "3" with intMax 3 gives 2,
        ' while "0", "4", a blank or letters give 0, so a bad stored code shows the first entry
        ' and is saved as '1' on the next update.
        If IsNumeric(strKub) AndAlso CInt(strKub) >= 1 AndAlso CInt(strKub) <= intMax Then
            Return CInt(strKub) - 1
        End If
        Return 0
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   名称：dataCheck()
    '   機能：ﾃﾞｰﾀﾁｪｯｸ
    '------------------------------------------------------------------------------------------------------------
    Private Function dataCheck() As String
        ' The checks run in order, and only the first failing message is returned. Blank dates and
        ' rates pass, but a blank 元号基準年 fails because IsNumeric rejects it.
        Dim errMsg As String = Nothing
        Try
            ' 入力ﾁｪｯｸ
            If Trim(txtName.Text) = Nothing Then
                errMsg = "会社名が入力されていません"
            ElseIf (Trim(txtOldDate.Text) <> Nothing And Not IsDate(txtOldDate.Text)) Or _
                   (Trim(txtNewDate.Text) <> Nothing And Not IsDate(txtNewDate.Text)) Then
                errMsg = "適用日は年/月/日で入力してください"
            ElseIf Not (rateCheck(txtOldRate.Text) And rateCheck(txtOldRate2.Text) And _
                        rateCheck(txtNewRate.Text) And rateCheck(txtNewRate2.Text)) Then
                errMsg = "税率は数値で入力してください"
            ElseIf Not IsNumeric(txtRcnv.Text) Then
                errMsg = "元号基準年は数値で入力してください"
            End If
            Return errMsg
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function rateCheck(ByVal strRate As String) As Boolean
        ' A blank rate is allowed here, and sqlNum later writes it as 0.
        Return Trim(strRate) = Nothing OrElse IsNumeric(strRate)
    End Function

    'SQL文字列(空白はスペース1文字)
    Private Function sqlText(ByVal strData As String) As String
        ' The text is trimmed and converted before quotes are doubled, so an embedded ' stays
        ' inside the SQL literal.
        Return "'" & Replace(spaceSet(cvInpData(Trim(strData))), "'", "''") & "'"
    End Function

    'SQL数値(空白は0)
    Private Function sqlNum(ByVal strData As String) As String
        ' Val reads only the leading number. For example, "8.5%" gives 8.5, and "" or "abc" gives
        ' 0.
        Return CStr(Val(strData))
    End Function

    '日付(年/月/日)
    Private Function sqlDate(ByVal strData As String) As String
        ' A blank date is stored as a quoted single space, like blank text. Otherwise CDate parses
        ' it, which relies on dataCheck having passed IsDate.
        If Trim(strData) = Nothing Then
            Return "' '"
        Else
            Return "'" & Format(CDate(strData), "yyyy/MM/dd") & "'"
        End If
    End Function

    '------------------------------------------------------------------------------------------------------------
    '   名称：updSQL()
    '   機能：基本設定の更新SQLを作成します(FC00UPD用に「;」で終わる)
    '------------------------------------------------------------------------------------------------------------
    Private Function updSQL() As String
        ' The statement updates the one FC00 row whose FC00010 is '1'. Every combo code is written
        ' as SelectedIndex + 1 in quotes.
        Dim sql As String = Nothing
        Try
            sql = "update FC00 set "
            ' For example, 西暦 is at index 1 and is stored as '2'.
            sql = sql & "FC00040 = '" & CStr(cmbReki.SelectedIndex + 1) & "',"
            sql = sql & "FC00050 = " & sqlText(txtRcnv.Text) & ","
            sql = sql & "FC00060 = " & sqlText(txtGengo.Text) & ","
            sql = sql & "FC00070 = " & sqlText(txtZip.Text) & ","
            sql = sql & "FC00080 = " & sqlText(txtName.Text) & ","
            sql = sql & "FC00090 = " & sqlText(txtAdr1.Text) & ","
            sql = sql & "FC00100 = " & sqlText(txtAdr2.Text) & ","
            sql = sql & "FC00110 = " & sqlText(txtTel.Text) & ","
            sql = sql & "FC00140 = " & sqlText(txtBank.Text) & ","
            sql = sql & "FC00150 = " & sqlText(txtShiten.Text) & ","
            sql = sql & "FC00160 = " & sqlText(txtKoza.Text) & ","
            sql = sql & "FC00180 = '" & CStr(cmbZeiKub.SelectedIndex + 1) & "',"
            sql = sql & "FC00200 = '" & CStr(cmbZeiHasu.SelectedIndex + 1) & "',"
            sql = sql & "FC00210 = " & sqlDate(txtOldDate.Text) & ","
            sql = sql & "FC00220 = " & sqlNum(txtOldRate.Text) & ","
            sql = sql & "FC00230 = " & sqlNum(txtOldRate2.Text) & ","
            ' The month is saved as its text, for example '3', not as a position.
            sql = sql & "FC00240 = '" & cmbKessan.Text & "',"
            sql = sql & "FC00250 = " & sqlDate(txtNewDate.Text) & ","
            sql = sql & "FC00260 = " & sqlNum(txtNewRate.Text) & ","
            sql = sql & "FC00270 = " & sqlNum(txtNewRate2.Text) & ","
            sql = sql & "FC00280 = '" & shimeInt(cmbShime.Text) & "',"
            sql = sql & "FC00290 = '" & CStr(cmbKinHasu.SelectedIndex + 1) & "',"
            sql = sql & "FC00300 = '" & CStr(cmbZaiHasu.SelectedIndex + 1) & "',"
            sql = sql & "FC00310 = '" & CStr(cmbZaiHyo.SelectedIndex + 1) & "',"
            sql = sql & "FC00320 = '" & cmbSuryo.Text & "'"
            sql = sql & " where FC00010 = '1';"
            Return sql
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub toolstripUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim chk As String = Nothing                'MsgBox戻り値
        '基本設定更新
        Try
            ' Validation runs before the confirmation box, so a bad date never reaches sqlDate,
            ' where CDate would throw.
            If dataCheck() <> Nothing Then
                MsgBox(dataCheck, MsgBoxStyle.Exclamation, "基本設定")
                Exit Sub
            End If
            chk = CStr(MsgBox("基本設定を更新します", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, "基本設定"))
            If chk <> vbYes Then Exit Sub
            '伝票がない場合のみ数量の型を小数桁に合わせる
            If FETCHCLS.FC00UPD("select * from FS50", updSQL(), cmbSuryo.Text) Then
                MsgBox("基本設定を更新しました", MsgBoxStyle.Information, "基本設定")
            End If
        Catch ex As Exception
            errProc("frmMT00-toolstripUpd_Click", ex.ToString)
        End Try
    End Sub

    Private Sub cmdZip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZip.Click
        '郵便番号データ作成
        Try
            ' The dialog is modal. cmdZip.Enabled is worked out only in Load, so it is not
            ' recomputed after the dialog closes.
            frmZipIns.ShowDialog()
        Catch ex As Exception
            errProc("frmMT00-cmdZip_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '基本設定終了
        Try
            ' Disposing the form closes it.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmMT00-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    'ツールストリップ設定用メソッド
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        ' One Try covers every step, so if an icon file fails to load, the items after it and both
        ' AddHandler calls are skipped.
        Try
            With toolStripItemUpd
                .Text = "更新(&U)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_refresh_blue.gif")
            End With
            toolStripName.Items.Add(toolStripItemUpd)

            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            ' These subs have no Handles clause, so they respond to clicks only after being
            ' attached here in Load.
            AddHandler toolStripItemUpd.Click, AddressOf toolstripUpd_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As Exception
            errProc("frmMT00-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class
