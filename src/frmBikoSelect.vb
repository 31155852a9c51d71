''' <summary>
''' Lists the FS48 entries whose FS48010 matches the current frmInpDen tab, so the user can pick one
''' and copy it into that tab's text box. The caller passes a row number through the Show overload,
''' and this form keeps it in r_intGyoNo. On the nyu and har tabs, that number picks which numbered
''' text box (for example nyuBikoh3) receives the text. OK, double-click and Enter copy the whole
''' selected item into selBikoh, then BkDataSet writes it, selects all of it and focuses the box
''' before the form is disposed. Cancel only restores focus and selection through BkFocusSet.
''' </summary>
Public Class frmBikoSelect
    Dim selBikoh As String
    ''' <summary>
    ''' Row number appended to the control names nyuBikoh and harBikoh. It must be set through
    ''' Show(intGyoNo) before any item is chosen.
    ''' </summary>
    Dim r_intGyoNo As Integer

    Private Sub frmBikoSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '備考選択窓を表示する

        Dim strSQL As String = Nothing
        Dim i As Integer
        Dim arr As New ArrayList

        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            strSQL = "select * from FS48 "
            ' The key is the tab index plus one. For example, tab index 2 queries FS48010 = '3'.
            strSQL = strSQL & " where FS48010 = '" & (frmInpDen.DenTab.SelectedIndex + 1) & "'"
            strSQL = strSQL & " order by FS48010,FS48020"
            If FETCHCLS.fetchFS48(strSQL, arr) Then
                For i = 0 To arr.Count - 1
                    ' Compares FS48010R numerically with the same key, so only rows for the
                    ' current tab are added even if the query returned others.
                    If CInt(arr(i).FS48010R) = frmInpDen.DenTab.SelectedIndex + 1 Then
                        biklist.Items.Add(arr(i).FS48020R)
                    End If
                Next
                With biklist
                    ' With no matching rows the list is empty, and setting index 0 throws into the
                    ' Catch below.
                    .SelectedIndex = 0
                    .Focus()
                End With
            End If

        Catch ex As Exception
            errProc("frmBikohSelect_Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the row number first and then calls the base parameterless Show, so r_intGyoNo is
    ''' already set when Load and the selection handlers run.
    ''' </summary>
    Public Overloads Sub Show(ByVal intGyoNo As Integer)
        '[備考選択]画面の表示

        Try
            r_intGyoNo = intGyoNo
            Show()
        Catch ex As Exception
            errProc("frmBikoSelect_Show", ex.ToString)
        End Try
    End Sub

    Public Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        '[OK]押下時処理

        Try
            If biklist.SelectedIndex <> -1 Then
                ' Unlike the bank form, the full item text is taken without splitting.
                selBikoh = biklist.Text
                If BkDataSet() Then
                    Me.Dispose()
                Else
                    errProc("frmBikoSelect-btnOk_Click", "備考セットに失敗しました")
                End If
            Else
                MsgBox("備考を選択してください", vbInformation, "備考選択")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub btnCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCan.Click
        '[閉じる]押下時処理

        Try
            ' BkFocusSet returns True or throws, so the form is disposed whenever focus was
            ' restored.
            If BkFocusSet() Then
                Me.Dispose()
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub biklist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles biklist.DoubleClick
        '備考検索窓(リストボックス)をダブルクリックされた場合の処理

        Try
            If biklist.SelectedIndex <> -1 Then
                selBikoh = biklist.Text
                If BkDataSet() Then
                    Me.Dispose()
                Else
                    errProc("frmBikoSelect-biklist_DoubleClick", "備考セットに失敗しました")
                End If
            Else
                MsgBox("備考を選択してください", vbInformation, "備考選択")
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub biklist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles biklist.KeyDown
        'キーダウンイベント(備考窓のリストボックスにフォーカスがある場合)

        Try
            If e.KeyCode = Keys.Enter Then
                If biklist.SelectedIndex <> -1 Then
                    selBikoh = biklist.Text
                    If BkDataSet() Then
                        Me.Dispose()
                    Else
                        errProc("frmBikoSelect-biklist_KeyDown", "備考セットに失敗しました")
                    End If
                Else
                    MsgBox("備考を選択してください", vbInformation, "備考選択")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On DenTab, tab index 0 writes uriBikoh, 1 writes nyuBikoh plus the row number, 2 writes
    ''' shiBikoh, and any other index writes harBikoh plus the row number. Failures are rethrown
    ''' rather than returned as False.
    ''' </summary>
    Private Function BkDataSet() As Boolean
        '備考窓で選択された備考を呼び出し元の伝票入力へセットする

        Dim BkBox As New TextBox

        Try
            With frmInpDen
                '売上伝票
                If .DenTab.SelectedIndex = 0 Then
                    .uriPage.Controls("uriBikoh").Text = selBikoh
                    ' The control is read back into a TextBox variable. If the named control is
                    ' not a TextBox, the conversion fails and the exception is rethrown.
                    BkBox = .uriPage.Controls("uriBikoh")
                    With BkBox
                        ' Selecting from 0 through the text length highlights the whole entry, so
                        ' typing replaces it.
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Select()
                    End With
                    '入力伝票
                ElseIf .DenTab.SelectedIndex = 1 Then
                    ' The name is built by string concatenation. For example, r_intGyoNo = 3 gives
                    ' "nyuBikoh3", and a number with no matching control fails and is rethrown.
                    .nyuPage.Controls("nyuBikoh" & r_intGyoNo).Text = selBikoh
                    BkBox = .nyuPage.Controls("nyuBikoh" & r_intGyoNo)
                    With BkBox
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Select()
                    End With
                    '支払伝票
                ElseIf .DenTab.SelectedIndex = 2 Then
                    .shiPage.Controls("shiBikoh").Text = selBikoh
                    BkBox = .shiPage.Controls("shiBikoh")
                    With BkBox
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Select()
                    End With
                    '販売伝票
                Else
                    .harPage.Controls("harBikoh" & r_intGyoNo).Text = selBikoh
                    BkBox = .harPage.Controls("harBikoh" & r_intGyoNo)
                    With BkBox
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Select()
                    End With
                End If
            End With

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' For tabs 0 and 2 only focus is moved. For tab 1 and the remaining tabs the numbered box also
    ''' gets its whole text selected, the same way BkDataSet leaves it.
    ''' </summary>
    Private Function BkFocusSet() As Boolean
        '検索窓を閉じた後のフォーカスを編集する

        Dim BkBox As New TextBox

        Try
            With frmInpDen
                '売上伝票
                If .DenTab.SelectedIndex = 0 Then
                    .uriPage.Controls("uriBikoh").Focus()
                    '入力伝票
                ElseIf .DenTab.SelectedIndex = 1 Then
                    ' Uses the same row-numbered name as BkDataSet, so the box the form was opened
                    ' for gets focus back.
                    BkBox = .nyuPage.Controls("nyuBikoh" & r_intGyoNo)
                    With BkBox
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Select()
                    End With
                    '支払伝票
                ElseIf .DenTab.SelectedIndex = 2 Then
                    .shiPage.Controls("shiBikoh").Focus()
                    '販売伝票
                Else
                    BkBox = .harPage.Controls("harBikoh" & r_intGyoNo)
                    With BkBox
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Select()
                    End With
                End If
            End With

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
