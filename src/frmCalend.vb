''' <summary>
''' カレンダー。選んだ日付を伝票入力の伝票日付(年・月・日)へセットする。
''' </summary>
Public Class frmCalend

    Private Sub frmCalend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'カレンダーを伝票日付で表示する

        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            With frmInpDen
                ' The three combo texts are joined with sMark and used only when IsDate accepts
                ' the result; otherwise the picker keeps its own starting value.
                If IsDate(.cmbNen.Text & sMark & .cmbMonth.Text & sMark & .cmbDay.Text) Then
                    dtpDenDate.Value = CDate(.cmbNen.Text & sMark & .cmbMonth.Text & sMark & .cmbDay.Text)
                End If
            End With

        Catch ex As Exception
            errProc("frmCalend_Load", ex.ToString)
        End Try

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        '[OK]押下時処理：伝票日付へセット

        Dim strDate As String = Nothing

        Try
            ' The picked date goes as a yyyy/MM/dd string to setNen, setMdate and setDay in that
            ' order, each step running only if the one before returned True, and any failure
            ' reports the same message.
            strDate = Format(dtpDenDate.Value, "yyyy/MM/dd")

            With frmInpDen
                If setNen(.cmbNen, strDate, True, False) Then
                    If setMdate(.cmbMonth, strDate, True) Then
                        If setDay(.cmbDay, strDate) = False Then
                            errProc("frmCalend-btnOk_Click", "伝票日付設定に失敗しました。")
                        End If
                    Else
                        errProc("frmCalend-btnOk_Click", "伝票日付設定に失敗しました。")
                    End If
                Else
                    errProc("frmCalend-btnOk_Click", "伝票日付設定に失敗しました。")
                End If
            End With

            ' The form closes whether or not the date was set; only an exception skips this line
            ' and keeps it open.
            Me.Close()

        Catch ex As Exception
            errProc("frmCalend-btnOk_Click", ex.ToString)
        End Try

    End Sub

    Private Sub btnCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCan.Click
        '[閉じる]押下時処理

        Try
            ' Closes without touching frmInpDen, leaving the slip date as it was.
            Me.Close()

        Catch ex As Exception
            errProc("frmCalend-btnCan_Click", ex.ToString)
        End Try

    End Sub

End Class
