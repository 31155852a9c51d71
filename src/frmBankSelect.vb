''' <summary>
''' Shows the BANK table's banks in a list box so the user can pick one for the slip being entered
''' on frmInpDen. The load handler fills the list, and OK, double-click and Enter share one path:
''' they pull a value out of the selected item into selBank, call BankDataSet to write it into
''' frmInpDen, then BankFocusSet to move focus back there, and dispose this form only if both return
''' True. Cancel skips the data step and only returns focus. The frmInpDen tab selected at that
''' moment decides which text box receives the value.
''' </summary>
Public Class frmBankSelect
    Dim selBank As String


    Private Sub frmBankSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '銀行選択窓を表示する

        Dim strSQL As String = Nothing
        Dim i As Integer
        Dim ArrBank As New ArrayList

        Try
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            ' Rows come back sorted by BANKCODE, so the list shows banks in code order.
            strSQL = "select * from BANK order by BANKCODE"

            ' Each item is the code padded to 3 characters, a space, then the name. For example,
            ' code "5" becomes "5", two spaces, a separator space and the name.
            If FETCHCLS.fetchBANK(strSQL, ArrBank) Then
                For i = 0 To ArrBank.Count - 1
                    'リストボックスに銀行名を設定/表示する
                    bklist.Items.Add(ArrBank(i).BANKCODE_R.PadRight(3) & " " & ArrBank(i).BANKNAME_R)
                Next
                With bklist
                    ' Pre-selecting the first item lets Enter or OK work at once. If no rows were
                    ' added, setting index 0 raises an exception, which the Catch below hands to
                    ' errProc.
                    .SelectedIndex = 0
                    .Focus()
                End With
            End If

        Catch ex As Exception
            errProc("frmBankSelect_Load", ex.ToString)
        End Try

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        '[OK]押下時処理

        Dim arr() As String = {}
        Try
            If bklist.SelectedIndex <> -1 Then
                ' Splitting on single spaces turns the padding into empty entries. For example,
                ' "5", three spaces and "ABC" splits into {"5", "", "", "ABC"}.
                arr = Split(bklist.Text, " ")

                ' Only the last space-separated token is kept, so for the example above selBank is
                ' "ABC". The code part of the item is dropped.
                selBank = arr(UBound(arr, 1))

                ' The value has to be written before focus moves, and the form is disposed only
                ' after both steps report True.
                If BankDataSet() Then
                    If BankFocusSet() Then
                        Me.Dispose()
                    Else
                        errProc("frmBankSelect-btnOk_Click", "フォーカスセットに失敗しました")
                    End If
                Else
                    errProc("frmBankSelect-btnOk_Click", "データセットセットに失敗しました")
                End If
            Else
                MsgBox("銀行を選択してください", vbInformation, "銀行選択")

            End If
        Catch ex As Exception
            ' Throw with no operand rethrows the caught exception unchanged to whatever raised the
            ' event.
            Throw
        End Try

    End Sub

    Private Sub btnCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCan.Click
        '[閉じる]押下時処理

        Try
            ' Cancel leaves the target text box unchanged and only returns focus to it before
            ' closing.
            If BankFocusSet() Then
                Me.Dispose()
            Else
                errProc("frmBankSelect-btnCan_Click", "フォーカスセットに失敗しました")
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub bklist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles bklist.DoubleClick
        '銀行検索窓(リストボックス)をダブルクリックされた場合の処理

        Dim arr() As String = {}

        Try
            ' Same select, write, focus and dispose sequence as btnOk_Click, reached by
            ' double-clicking an item.
            If bklist.SelectedIndex <> -1 Then
                arr = Split(bklist.Text, " ")

                selBank = arr(UBound(arr, 1))
                If BankDataSet() Then
                    If BankFocusSet() Then
                        Me.Dispose()
                    Else
                        errProc("frmBankSelect-bklist_DoubleClick", "フォーカスセットに失敗しました")
                    End If
                Else
                    errProc("frmBankSelect-biklist_DoubleClick", "データセットセットに失敗しました")
                End If
            Else
                MsgBox("銀行を選択してください", vbInformation, "銀行選択")
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Sub bklist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles bklist.KeyDown
        'キーダウンイベント(銀行窓のリストボックスにフォーカスがある場合)

        'Enterキー押下時は検索を行う

        Dim arr() As String = {}

        Try
            ' Keys other than Enter fall through without any action, so arrow keys still move the
            ' selection.
            If e.KeyCode = Keys.Enter Then
                If bklist.SelectedIndex <> -1 Then
                    arr = Split(bklist.Text, " ")

                    selBank = arr(UBound(arr, 1))
                    If BankDataSet() Then
                        If BankFocusSet() Then
                            Me.Dispose()
                        Else
                            errProc("frmBankSelect-bklist_KeyDown", "フォーカスセットに失敗しました")
                        End If
                    Else
                        errProc("frmBankSelect-bklist_KeyDown", "データセットセットに失敗しました")
                    End If
                Else
                    MsgBox("銀行を選択してください", vbInformation, "銀行選択")
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns True on success and never returns False. Any failure, such as a missing control
    ''' name, is rethrown instead, so the False branches in the callers are reached only through the
    ''' return value.
    ''' </summary>
    Private Function BankDataSet() As Boolean
        '銀行窓で選択された銀行名を呼び出し元の伝票入力へセットする

        Try
            With frmInpDen
                '入力伝票
                If .DenTab.SelectedIndex = 1 Then
                    .nyuGp.Controls("nyuTgBkName").Text = selBank
                    '販売伝票
                Else
                    .harGp.Controls("harTgBkName").Text = selBank
                End If
            End With

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Uses the same tab test as BankDataSet, so focus lands on the box that was just filled.
    ''' </summary>
    Private Function BankFocusSet() As Boolean
        '銀行窓を閉じた後のフォーカスを編集する

        Try
            With frmInpDen
                '入力伝票
                If .DenTab.SelectedIndex = 1 Then
                    .nyuGp.Controls("nyuTgBkName").Focus()
                    '販売伝票
                Else
                    .harGp.Controls("harTgBkName").Focus()
                End If
            End With

            Return True

        Catch ex As Exception
            Throw
        End Try


    End Function

End Class
