' Handles a small fixed-border print dialog form. When it closes it disposes itself and returns
' focus to frmSeikyu, and its cancel button simply closes it.
Imports System.Data.OleDb

Partial Public Class frmSeikyuPrint


    Private Sub frmSeikyuPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle

        Catch ex As System.Exception
            errProc("frmSeikyuPrint-Load", ex.ToString)

        End Try

    End Sub

    Private Sub frmkanriPrint_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Dim frmName As String = Nothing
        Try
            frmName = Me.Text

            ' Disposing here is followed by activating frmSeikyu so the calling form regains
            ' focus.
            Me.Dispose()
            frmSeikyu.Activate()

        Catch ex As Exception
            errProc("frmSeikyuPrint-FormClosed", ex.ToString)
        End Try
    End Sub

    Private Sub btnCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCan.Click
        '[閉じる]押下時処理：メイン画面の中に表示されているので、ボタンで閉じる
        Try
            Me.Close()
        Catch ex As Exception
            errProc("frmSeikyuPrint-btnCan_Click", ex.ToString)
        End Try
    End Sub

End Class
