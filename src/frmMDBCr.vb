''' <summary>
''' A form for choosing the folder that holds the hk.mdb database, either pointing the settings at
''' an existing database or creating a new one there. Load fills the help label. The path button
''' gets a folder from selDbName and uses ExistMDB to choose the confirmation text. After a Yes it
''' writes the settings to artemis_sys.ini in the application folder. If ExistINI then returns True,
''' it creates the database and tables when absent, loads the initial data set and shows frmMenu
''' inside MellaVex. Each button path that finishes disposes the form.
''' </summary>
Public Class frmMDBCr


    ' ///////////////////////////////////////////////////////////////////////////////
    '     機能:   起動
    '     返値:   
    '     引数:   なし
    ' ///////////////////////////////////////////////////////////////////////////////
    Private Sub frmMDBCr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sBuf As String = Nothing
        Try
            ' A fixed single border stops the user from resizing the form.
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle  'フォームの表示スタイル

            'ヘルプ表示用-------------------------------------------
            sBuf = "  新規でシステムを使用される際にデータベースを作成" & vbCrLf
            sBuf &= "する場所（パス）を指定して作成を行います。" & vbCrLf
            sBuf &= vbCrLf
            sBuf &= "デフォルトパスはプログラム起動フォルダです、" & vbCrLf
            sBuf &= "LAN構成などで使用される場合は接続先フォルダを" & vbCrLf
            sBuf &= "任意で指定して下さい。" & vbCrLf
            sBuf &= vbCrLf
            sBuf &= "■LAN構成で二台目以降のマシンで設定する際は" & vbCrLf
            sBuf &= "最初に設定したの場所(パス)を指定します、" & vbCrLf
            sBuf &= "又データベースを手動で移動された場合は移動先" & vbCrLf
            sBuf &= "（パス）を指定します。"
            lbHowToUse.Text = sBuf

        Catch ex As Exception
            ' Errors are reported through errProc, tagged with the method name, instead of
            ' propagating out of the Load event.
            Call errProc("frmMDBCr_Load", ex.ToString)
        End Try
    End Sub


    ' ///////////////////////////////////////////////////////////////////////////////
    '     機能:   パス設定ボタン
    '     返値:   
    '     引数:   なし
    ' ///////////////////////////////////////////////////////////////////////////////
    Private Sub btnPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath.Click
        Dim strWork As String = Nothing
        Dim sBuf As String = Nothing
        Dim iAns As String = Nothing

        Try
            'データベース名参照     
            strWork = selDbName()

            'キャンセル以外
            If strWork <> Nothing Then
                'データベースが存在するか
                If ExistMDB(strWork) Then
                    ' When hk.mdb already exists in the folder, the prompt offers a path change;
                    ' otherwise it offers to create a new database.
                    sBuf = "【" & strWork & "】" & vbCrLf & "にパスを設定（変更)します、よろしいですか" & vbCrLf & "＊＊　データベースパス変更　＊＊"
                Else
                    sBuf = "【" & strWork & "】" & vbCrLf & "にデータベースを新規作成します、よろしいですか" & vbCrLf & "＊＊　データベース新規作成　＊＊"

                End If
                iAns = MsgBox(sBuf, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "ARTeMiSデータベース初期作成")
                If iAns = vbYes Then
                    ' The settings are written before any database is created, so the INI already
                    ' points to the chosen folder even if creation below fails. The other three
                    ' keys are set to On regardless of their earlier values.
                    Call IniFileWrite("Artemis", "PATH", Trim(strWork), FETCHCLS.GetAppPath() + "\artemis_sys.ini")
                    Call IniFileWrite("Artemis", "Confirm", "On", FETCHCLS.GetAppPath() + "\artemis_sys.ini")
                    Call IniFileWrite("Artemis", "Save", "On", FETCHCLS.GetAppPath() + "\artemis_sys.ini")
                    Call IniFileWrite("Artemis", "NAVI", "On", FETCHCLS.GetAppPath() + "\artemis_sys.ini")
                    ' When ExistINI returns False, nothing else runs except the Dispose below, so
                    ' no menu is shown.
                    If ExistINI() Then

                        '選択したデータベースが存在しなかった場合
                        If ExistMDB(strWork) = False Then
                            '新規データベースを作成
                            If FETCHCLS.dbCreate() Then
                                'テーブル作成
                                If tbCheck() Then
                                    MsgBox("データベース作成が完了しました。", MsgBoxStyle.Information, "ARTeMiS")
                                Else
                                    Call errProc("frmMDBCr-btnPath_Click", "MDBテーブル作成に失敗しました。")
                                End If
                            Else
                                Call errProc("frmMDBCr-btnPath_Click", "MDB新規作成に失敗しました。")
                            End If

                        End If

                        ' The initial data set is loaded for both a new and an existing database.
                        If Not FETCHCLS.initDataSet() Then
                            Call errProc("frmMDBCr-btnPath_Click", "初期設定読み込みに失敗しました。")
                        End If
                        'メニュー表示
                        Call menuEnabled()
                        With frmMenu
                            .MdiParent = MellaVex
                            .Show()
                        End With
                    End If
                    ' After a Yes, the form closes whether or not the INI check passed. After a
                    ' No, it stays open so another folder can be picked.
                    Call Me.Dispose()
                End If
            End If

        Catch ex As Exception
            Call errProc("frmDMBCr-btnPath_Click", ex.ToString)
        End Try
    End Sub
    ' ///////////////////////////////////////////////////////////////////////////////
    '     機能:   キャンセルボタン
    '     返値:   
    '     引数:   なし
    ' ///////////////////////////////////////////////////////////////////////////////
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            ' Cancelling closes the form without writing any settings.
            Call Me.Dispose()

        Catch ex As Exception
            Call errProc("frmDMBCr-btnEnd_Click", ex.ToString)
        End Try

    End Sub


    ' /////////////////////////////////////////////////////////////////////////////////////
    '機能）  データベース作成フォルダ選択ダイアログ表示処理
    '  ＜宣言＞
    '入力（　）
    'パラメータ（　）
    '返値（文字列）
    '＜機能説明＞
    'データベースを作成するフォルダの選択ダイアログを表示する。
    ' 文字～　－　ダイアログで選んだパス
    ' 　　　　－　キャンセルが選ばれると Nothing が返される。
    Private Function selDbName() As String
        Dim folderDlg As New FolderBrowserDialog

        Try
            ' The result defaults to Nothing, so a cancelled dialog returns Nothing to the caller.
            selDbName = Nothing

            '上部に表示する説明テキストを指定する
            With folderDlg
                .Description = "データベースを作成するフォルダを指定してください。" & vbCrLf & _
                                "【既にデータベース作成済みの場合は既存データベースの" & vbCrLf & _
                                "パスを指定して下さい。】"

                'ルートフォルダを指定する
                .RootFolder = Environment.SpecialFolder.Desktop

                'デフォルトのフォルダを指定する
                .SelectedPath = FETCHCLS.GetAppPath()

                'ユーザーが新しいフォルダを作成できるようにする
                .ShowNewFolderButton = True

                'ダイアログを表示する
                If .ShowDialog(Me) = DialogResult.OK Then
                    selDbName = .SelectedPath
                    Return selDbName
                End If
            End With


        Catch ex As Exception

            ' The exception is rethrown so that the caller's Catch reports it through errProc.
            Throw
        End Try

    End Function
    ' ///////////////////////////////////////////////////////////////////////////////
    '     機能:    The existence check of the object
    '     返値:    
    '     引数:    ディスク上のデータベース存在チェック
    ' ///////////////////////////////////////////////////////////////////////////////
    Public Function ExistMDB(ByVal strPathName As String) As Boolean

        Dim strwork As String = Nothing

        Try
            '末尾に「\」があるか確認、無い場合追加
            If Microsoft.VisualBasic.Right(strPathName, 1) = "\" Then
                strwork = strPathName + "hk.mdb"
            Else
                strwork = strPathName + "\hk.mdb"
            End If


            '存在チェック
            If Dir(strwork) = Nothing Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
