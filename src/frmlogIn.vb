''' <summary>
''' ログイン(使用期限切れの後、登録ユーザーIDを確認する)
''' </summary>
Public Class frmlogIn

    Private Sub frmlogIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Catch ex As Exception
            errProc("frmlogIn_Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' ログイン:ユーザーIDを登録ユーザー一覧と照合する。一覧の取得先は持たないため一覧は空で、常に照合できない。
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim csvData() As String = New String() {}
        Try
            If Not loginDataCheck(txtUsrId.Text, csvData) Then
                MsgBox("ユーザーIDを確認できませんでした。", MsgBoxStyle.Exclamation, "ログイン")
            End If
        Catch ex As Exception
            errProc("frmlogIn-btnOk_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 閉じる
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmlogIn-btnEnd_Click", ex.ToString)
        End Try
    End Sub

End Class
