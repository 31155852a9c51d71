''' <summary>
''' Confirms with the user, then calls FETCHCLS.郵便番号データ生成 to build the postal-code data. On success
''' it reports completion and closes the form; on failure it reports through errProc. The end button
''' just closes.
''' </summary>
Public Class frmZipIns
    Inherits System.Windows.Forms.Form

    Private Sub frmZipIns_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.chkKill.Checked = True
        Catch ex As Exception
            errProc("frmZipIns_Load", ex.ToString)
        End Try
    End Sub
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim strButton As String = Nothing

        Try
            '確認
            strButton = MsgBox("郵便番号データを作成します、宜しいですか", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "郵便番号インポート")
            ' Only a Yes answer starts generation. No leaves the form open and does nothing.
            If strButton = vbYes Then
                ' A False result keeps the form open, so the user can try again after the error is
                ' shown.
                If FETCHCLS.郵便番号データ生成() Then
                    MsgBox("郵便番号データインポートが完了しました。", MsgBoxStyle.Information, "郵便番号インポート")
                    Me.Close()
                    Me.Dispose()
                Else
                    errProc("frmZipIns-cmdOk_Click", "郵便番号データ作成に失敗しました")
                End If
            End If

        Catch ex As Exception
            errProc("frmZipIns-cmdOk_Click", ex.ToString)
        End Try

    End Sub
    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Try
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            errProc("frmZipIns-cmdEnd_Click", ex.ToString)
        End Try
    End Sub
End Class
