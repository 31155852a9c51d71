''' <summary>
''' Looks up a postal code by narrowing a prefecture, a city and a town name from the ziptb table
''' through FETCHCLS.zipName, then copies the result into frmMT10. When the form is shown, initClr
''' fills cmbKen; setting each list's SelectedIndex to 0 raises the next SelectedIndexChanged
''' handler, so one choice cascades down to the town list. Clicking a town fetches its zip code and
''' enables cmdOk. cmdOk checks the selection with dataStat and then writes to either the tk or the
''' shi fields of frmMT10, chosen by its selTab tab.
''' </summary>
Public Class frmZipSearch

    Private Sub frmZipSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormBorderStyle = FormBorderStyle.FixedSingle

        Catch ex As Exception
            Call errProc("frmZipSearch_Load", ex.ToString)
        End Try

    End Sub

    Private Sub frmZipSearch_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' initClr runs on Shown rather than Load, so the cascade of list events fires on a
            ' form that is already visible.
            If initClr() = False Then
                Call errProc("frmZipSearch_Shown", "初期設定に失敗しました。")
            End If
        Catch ex As Exception
            Call errProc("frmZipSearch_Shown", ex.ToString)
        End Try

    End Sub

    Private Function initClr() As Boolean
        Dim result As Boolean
        Dim sql As String
        Dim dt As New ArrayList
        Dim i As Long

        sql = Nothing
        i = 0

        Try

            result = True
            Cursor.Current() = Cursors.WaitCursor()

            ' OK stays disabled until a town click has produced a zip code.
            Me.cmdOk.Enabled = False
            '都道府県を読み込む
            sql = "select distinct kenname as strName from ziptb"

            If FETCHCLS.zipName(sql, dt) = True Then
                With cmbKen
                    .Items.Clear()
                    .BeginUpdate()
                    For i = 0 To dt.Count - 1
                        .Items.Add(dt.Item(i).strName)
                    Next
                    ' Selecting the first prefecture fires cmbKen_SelectedIndexChanged, which
                    ' fills the city list in turn. If the query returns no rows, this assignment
                    ' throws, the Catch sets result to False, and the Shown handler reports the
                    ' failure.
                    .SelectedIndex = 0
                    .EndUpdate()
                End With
                Me.chkCopy.Checked = True
            Else
                result = False
            End If
            Cursor.Current() = Cursors.Default()


        Catch ex As Exception
            ' Any error, including one from the cascaded handlers, is reported as a False result.
            result = False
        End Try

        Return result

    End Function

    Private Sub cmbKen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKen.SelectedIndexChanged
        Dim i As Long
        Dim sql As String = Nothing
        Dim dy As New ArrayList

        i = 0

        Try
            Cursor.Current = Cursors.WaitCursor
            '市区町村を取得
            sql = "select shiname as strName from ziptb where kenname ='" & Replace(Trim(cmbKen.Text), "'", "''") & "'"
            ' Grouping by shiname lists each city only once.
            sql = sql & " group by shiname"
            If FETCHCLS.zipName(sql, dy) = True Then
                With cmbShi
                    .Items.Clear()
                    .BeginUpdate()
                    For i = 0 To dy.Count - 1
                        .Items.Add(dy.Item(i).strName)
                    Next
                    ' Selecting the first city fires cmbShi_SelectedIndexChanged, which loads that
                    ' city's towns.
                    .SelectedIndex = 0
                    .EndUpdate()
                End With
            End If
            Cursor.Current() = Cursors.Default()

        Catch ex As Exception
            Call errProc("frmZipSearch-cmbKen_Click", ex.ToString)
        End Try

    End Sub

    Private Sub cmbShi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbShi.SelectedIndexChanged
        Dim i As Long
        Dim sql As String = Nothing
        Dim da As New ArrayList

        i = 0

        Try
            Cursor.Current = Cursors.WaitCursor
            ' The zip code is cleared and OK is disabled, so a code from the previous city cannot
            ' be confirmed.
            txtZipNo.Text = Nothing
            cmdOk.Enabled = False
            '町名を取得
            sql = "select choname as strName from ziptb where kenname ='" & Replace(Trim(cmbKen.Text), "'", "''") & "'"
            sql = sql & " and shiname = '" & Replace(Trim(cmbShi.Text), "'", "''") & "'"
            If FETCHCLS.zipName(sql, da) = True Then
                With listCho
                    .Items.Clear()
                    .BeginUpdate()
                    For i = 0 To da.Count - 1
                        .Items.Add(da.Item(i).strName)
                    Next
                    ' Selecting the first town only highlights it. The zip code is not fetched
                    ' until listCho is clicked.
                    .SelectedIndex = 0
                    .EndUpdate()
                End With
                Me.listCho.Focus()
            End If
            Cursor.Current() = Cursors.Default()

        Catch ex As Exception
            Call errProc("frmZipSearch-cmbShi_Click", ex.ToString)
        End Try

    End Sub

    Private Sub listCho_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles listCho.Click
        Dim i As Long
        Dim sql As String = Nothing
        Dim zip As New ArrayList

        i = 0

        Try

            '郵便番号を拾う
            sql = "select zipcode as strName from ziptb where kenname ='" & Replace(Trim(cmbKen.Text), "'", "''") & "'"
            sql = sql & " and shiname = '" & Replace(Trim(cmbShi.Text), "'", "''") & "'"
            sql = sql & " and choname ='" & Replace(Trim(listCho.Text), "'", "''") & "'"
            If FETCHCLS.zipName(sql, zip) = True Then
                With txtZipNo
                    .Text = Nothing
                    ' Only the first returned row is used. An empty result makes Item(0) throw,
                    ' and errProc handles the error.
                    .Text = zip.Item(0).strName
                End With
                cmdOk.Enabled = True
            End If

        Catch ex As Exception
            Call errProc("frmZipSearch-listCho_Click", ex.ToString)
        End Try

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim sql As String = Nothing
        Dim err As String = Nothing

        Try
            '住所データの読み込み
            err = dataStat()

            ' dataStat returns Nothing when every level is chosen. In VB this comparison is also
            ' true for an empty string.
            If err = Nothing Then
                With Artemis.frmMT10
                    ' Tab 0 of frmMT10 takes the tk fields, and any other tab takes the shi
                    ' fields.
                    If .selTab.SelectedIndex = 0 Then
                        .tkzipNo.Text = txtZipNo.Text
                        ' The first address line joins the prefecture and the city with no
                        ' separator.
                        .tkAdr1.Text = cmbKen.Text & cmbShi.Text
                        .tkAdr2.Text = listCho.Text
                    Else
                        .shizipNo.Text = txtZipNo.Text
                        .shiAdr1.Text = cmbKen.Text & cmbShi.Text
                        .shiAdr2.Text = listCho.Text
                    End If
                End With
                ' The form is disposed before frmMT10 is activated, so each search opens a new
                ' instance.
                Me.Dispose()
                Artemis.frmMT10.Activate()
            Else
                MsgBox(err, MsgBoxStyle.Information, "郵便番号検索")

            End If

        Catch ex As Exception
            Call errProc("frmZipSearch-cmdOk_Click", ex.ToString)
        End Try

    End Sub

    Private Sub cmdEnd_Click(ByVal sebder As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Try
            Me.Dispose()
            Artemis.frmMT10.Activate()
        Catch ex As Exception
            Call errProc("frmZipSearch-cmdEnd_Click", ex.ToString)
        End Try

    End Sub

    Private Function dataStat() As String
        Try

            ' The levels are checked from top to bottom, and the message for the first unselected
            ' level is returned.
            If cmbKen.SelectedIndex <> -1 Then
                If cmbShi.SelectedIndex <> -1 Then
                    If listCho.SelectedIndex <> -1 Then
                        ' The check ignores spaces, so a zip box that holds only spaces counts as
                        ' empty.
                        If Len(Replace(txtZipNo.Text, " ", "")) <> 0 Then
                            Return Nothing
                        Else
                            Return "郵便番号が選択されていません。"
                        End If
                    Else
                        Return "町名が選択されていません"
                    End If
                Else
                    Return "市区名が選択されていません"
                End If
            Else
                Return "県名が選択されていません"
            End If
        Catch ex As Exception
            Throw

        End Try

    End Function

End Class
