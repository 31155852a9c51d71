''' <summary>
''' 手形期日の選択。選んだ日付を伝票入力(入金・支払)の手形期日へセットする。
''' </summary>
Public Class frmTgDate

    ''' <summary>
    ''' Reads the date field of the calling form, so an existing entry opens the picker on that day;
    ''' otherwise the picker keeps its own initial value.
    ''' </summary>
    Private Sub frmTgDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '手形期日選択窓を表示する

        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            ' 入力済みの期日があればその日を表示する
            If IsDate(TgDateText().Text) Then
                dtpTgDate.Value = CDate(TgDateText().Text)
            End If
            dtpTgDate.Focus()

        Catch ex As Exception
            errProc("frmTgDate_Load", ex.ToString)
        End Try

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        '[OK]押下時処理

        Try
            ' TgDateSet either returns True or throws, so a failure normally reaches the Catch
            ' below with the exception text.
            If TgDateSet() Then
                Me.Dispose()
            Else
                errProc("frmTgDate-btnOk_Click", "データセットに失敗しました")
            End If

        Catch ex As Exception
            errProc("frmTgDate-btnOk_Click", ex.ToString)
        End Try

    End Sub

    Private Sub btnCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCan.Click
        '[閉じる]押下時処理

        Try
            ' Focus goes back to the calling form's date field before this window closes, so
            ' typing resumes where it left off.
            TgDateText().Focus()
            Me.Dispose()

        Catch ex As Exception
            errProc("frmTgDate-btnCan_Click", ex.ToString)
        End Try

    End Sub

    Private Sub dtpTgDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpTgDate.KeyDown
        'Enterで選択、Escで閉じる

        Try
            ' Enter and Escape go through the buttons' own Click handlers, so keyboard and mouse
            ' take the same path.
            If e.KeyCode = Keys.Enter Then
                btnOk.PerformClick()
            ElseIf e.KeyCode = Keys.Escape Then
                btnCan.PerformClick()
            End If

        Catch ex As Exception
            errProc("frmTgDate-dtpTgDate_KeyDown", ex.ToString)
        End Try

    End Sub

    Private Function TgDateSet() As Boolean
        '選択された日付を呼び出し元の手形期日へセットし、手形番号へフォーカスを移す

        Try
            ' The pattern gives a four-digit year with a zero-padded month and day, separated by
            ' slashes.
            TgDateText().Text = Format(dtpTgDate.Value, "yyyy/MM/dd")

            With frmInpDen
                ' This tab test must match the one in TgDateText, so that focus moves to the
                ' note-number field in the same group that received the date.
                If .DenTab.SelectedIndex = 1 Then
                    .nyuGp.Controls("nyuTgNo").Focus()
                Else
                    .harGp.Controls("harTgNo").Focus()
                End If
            End With

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Function TgDateText() As Control
        '入金伝票なら入金の手形期日、それ以外は支払の手形期日

        With frmInpDen
            If .DenTab.SelectedIndex = 1 Then
                Return .nyuGp.Controls("nyuTgDate")
            Else
                Return .harGp.Controls("harTgDate")
            End If
        End With

    End Function

End Class
