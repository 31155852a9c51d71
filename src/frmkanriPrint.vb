''' <summary>
''' Shown as a print window whose caption names the report. When it closes, it disposes itself and
''' brings back the form matching that caption. Any exception in its event handlers goes to errProc
''' with a tag naming the handler.
''' </summary>
Public Class frmkanriPrint
    Private Sub frmkanriPrint_FormClosed(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim openWind As String = Nothing

        Try
            ' The caption is read before Dispose, so the title match below still has the text
            ' after the form's resources are released.
            openWind = Me.Text
            Me.Dispose()

            ' A caption whose first five characters equal this prefix reactivates frmZaikoMei and
            ' skips the exact-title match. Other captions must equal a title below exactly, and an
            ' unmatched caption activates nothing.
            If Strings.Left(openWind, 5) = "入出庫台帳" Then
                frmZaikoMei.Activate()
                Return
            End If

            Select Case openWind
                Case "請求明細書"
                    frmSeikyu.Activate()
                    Exit Select
                Case "売掛管理表"
                    frmUrikake.Activate()
                    Exit Select
                Case "得意先元帳"
                    frmtkMoto.Activate()
                    Exit Select
                Case "買掛管理表"
                    frmKaikake.Activate()
                    Exit Select
                Case "仕入先元帳"
                    frmshMoto.Activate()
                    Exit Select
                Case "在庫管理表"
                    frmZaiko.Activate()
                    Exit Select
            End Select

        Catch ex As Exception
            errProc("frmkanriPrint-FormClosed", ex.ToString)
        End Try
    End Sub

    Private Sub frmkanriPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' FixedSingle stops the user from resizing the window by dragging its border.
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        Catch ex As Exception
            errProc("frmkanriPrint-Load", ex.ToString)
        End Try
    End Sub

    Private Sub btnCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCan.Click
        '[閉じる]押下時処理：メイン画面の中に表示されているので、ボタンで閉じる
        Try
            ' Close raises FormClosed, whose handler disposes this form and reactivates the
            ' calling form.
            Me.Close()
        Catch ex As Exception
            errProc("frmkanriPrint-btnCan_Click", ex.ToString)
        End Try
    End Sub
End Class
