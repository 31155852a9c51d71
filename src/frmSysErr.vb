' Shows the text of err.Log from the application folder in a fixed-size window and lets the user
' copy it to the clipboard. Load reads the file into txtErrData and enables btnCopy only when some
' text was read. The copy handler checks the same length again. Each handler passes any exception
' to errProc with a tag naming the handler.
Imports System.Windows.Forms
Imports System.IO
''' <summary>
''' エラー画面　表示クラス
''' </summary>
''' <remarks></remarks>
Public Class frmSysErr

    Private Sub frmSysErr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Dispose()
        Catch oExcept As Exception
            errProc("frmSysErr-FormClosing", oExcept.ToString)
        End Try

    End Sub

    Private Sub frmSysErr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strPath As String = Nothing
        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            '===================================================================================================
            'ファイル名設定
            If Microsoft.VisualBasic.Right(FETCHCLS.GetAppPath(), 1) = "\" Then
                ' The file name is appended directly only when GetAppPath already ends in a
                ' backslash, so the path never gets a doubled separator; for example, "C:\App\"
                ' becomes "C:\App\err.Log".
                strPath = FETCHCLS.GetAppPath() & "err.Log"
            Else
                strPath = FETCHCLS.GetAppPath() & "\" & "err.Log"
            End If
            '読込
            Dim outputFileReader As New StreamReader(strPath, System.Text.Encoding.GetEncoding(932))
            ' Reads the whole log at once, decoded as code page 932.
            Me.txtErrData.Text = outputFileReader.ReadToEnd()



            outputFileReader.Close()
            'コピーボタン有効化
            If Len(Me.txtErrData.Text) Then
                Me.btnCopy.Enabled = True
            Else
                Me.btnCopy.Enabled = False
            End If


        Catch oExcept As Exception
            ' A missing log file makes the StreamReader throw, so control lands here before the
            ' copy button state is set.
            errProc("frmSysErr-Load", oExcept.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' コピーボタンイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Try
            ' With an empty text box, nothing is put on the clipboard and no completion message is
            ' shown.
            If Len(Me.txtErrData.Text) Then
                System.Windows.Forms.Clipboard.SetText(Me.txtErrData.Text)
                MsgBox("コピーが完了しました", MsgBoxStyle.Information, "ARTeMiS")
            End If

        Catch oExcept As Exception
            errProc("frmSysErr-btnCopy_Click", oExcept.ToString)

        End Try
    End Sub
End Class
