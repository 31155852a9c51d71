Imports System.IO

''' <summary>
''' データベースバックアップ(hk.mdbを指定フォルダへ日時付きの名前で複写する)
''' </summary>
Public Class frmDbBack

    Private Sub frmDbBack_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            ' Shows the source database path, and the backup target defaults to the autoBackup
            ' folder under the application path.
            lbDbPath.Text = FETCHCLS.DBNAME()
            'デフォルトの保存先は自動バックアップと同じフォルダ
            txtPath.Text = FETCHCLS.GetAppPath() & "\autoBackup"
        Catch ex As Exception
            errProc("frmDbBack_Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 参照:保存先フォルダ選択
    ''' </summary>
    Private Sub btnPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath.Click
        Dim folderDlg As New FolderBrowserDialog
        Try
            With folderDlg
                .Description = "バックアップを保存するフォルダを指定してください。"
                .RootFolder = Environment.SpecialFolder.Desktop
                ' Seeding SelectedPath from the text box makes the dialog open on the current
                ' target; cancelling leaves the text unchanged.
                .SelectedPath = txtPath.Text
                .ShowNewFolderButton = True
                If .ShowDialog(Me) = DialogResult.OK Then
                    txtPath.Text = .SelectedPath
                End If
            End With
        Catch ex As Exception
            errProc("frmDbBack-btnPath_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' バックアップ実行
    ''' </summary>
    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        Dim strPath As String = Nothing
        Try
            ' Comparing a string to Nothing treats an empty string as equal, so blank or
            ' whitespace-only input stops here.
            If Trim(txtPath.Text) = Nothing Then
                MsgBox("保存先フォルダを指定して下さい", MsgBoxStyle.Exclamation, "データベースバックアップ")
                Exit Sub
            End If
            ''バックアップフォルダの存在チェック
            If Not Directory.Exists(Trim(txtPath.Text)) Then MkDir(Trim(txtPath.Text))
            ' The file name carries the time only to the minute, so a second backup within the
            ' same minute yields the same name and reaches the overwrite prompt.
            strPath = filePathName(Trim(txtPath.Text), "hk_" & Format(Now, "yyyyMMdd_HHmm") & ".mdb")
            If File.Exists(strPath) Then
                ' Any answer other than Yes leaves the existing backup untouched and copies
                ' nothing.
                If MsgBox("【" & strPath & "】" & vbCrLf & "は既に存在します、上書きしますか", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "データベースバックアップ") <> MsgBoxResult.Yes Then Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            ' Overwrite is passed as True because by this point an existing file has already been
            ' confirmed by the user.
            File.Copy(FETCHCLS.DBNAME(), strPath, True)
            Cursor.Current = Cursors.Default
            MsgBox("バックアップが完了しました。" & vbCrLf & strPath, MsgBoxStyle.Information, "データベースバックアップ")
        Catch ex As Exception
            errProc("frmDbBack-btnBackup_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 閉じる
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            ' The form is disposed directly instead of going through Close.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmDbBack-btnEnd_Click", ex.ToString)
        End Try
    End Sub

End Class
