' Handles a double-click on a line text box of the entry form by opening a selection dialog for
' that row. Once a partner code is entered, it gets the row number from the box and picks a dialog
' by the box's name prefix. Product code boxes build an index and then open frmSySelect. Remark
' boxes first check the input state and then open frmBikoSelect. Both dialogs are embedded in this
' form as child controls.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    Private Sub TextBox_DoubleClick(sender As Object, e As EventArgs)

        '***not used

        Dim tb As TextBox = TryCast(sender, TextBox)
        Dim tbc As New TextBox
        ' gn holds the row number given to the dialog's Show, so the dialog knows which line to
        ' fill.
        Dim gn As Integer = 0
        Dim dMsg() As String = {}
        Dim inpStatMsg As String = Nothing

        Try

            ' The entries line up with DenTab indexes 0 to 3, so each message uses the label for
            ' the active tab.
            dMsg = {"得意先", "得意先", "仕入先", "仕入先"}

            ' VB compares Nothing as an empty string, so this branch runs whenever the code box
            ' has any text.
            If txtTrCode.Text <> Nothing Then

                gn = getGyoNo(tb)

                ' The first nine characters identify product code boxes on either page, so for
                ' example "uriSyCode3" matches.
                If Microsoft.VisualBasic.Left(tb.Name, 9) = "uriSyCode" Or Microsoft.VisualBasic.Left(tb.Name, 9) = "shiSyCode" Then

                    If syDataExist = True Then

                        分類データIndex作成()

                        With frmSySelect
                            .Owner = Me
                            ' TopLevel must be False before the form is added to Controls, because
                            ' a top-level form cannot be a child control.
                            .TopLevel = False

                            ' The dialog is placed further left when the search form is showing.
                            If frmDenSearch.Visible = False Then
                                .Location = New Point(250, 150)
                            Else
                                .Location = New Point(150, 150)
                            End If

                            Me.Controls.Add(frmSySelect)
                            .Show(gn)
                            .BringToFront()
                        End With

                        Return
                    Else
                        MsgBox("商品が未登録です", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ARTeMiS")
                    End If

                ElseIf Microsoft.VisualBasic.Left(tb.Name, 8) = "nyuBikoh" Or _
                    Microsoft.VisualBasic.Left(tb.Name, 8) = "harBikoh" Or _
                    tb.Name = "uriBikoh" Or tb.Name = "shiBikoh" Then

                    ' Whitespace-only text passes the earlier check but is rejected here on tabs 1
                    ' and 3.
                    If DenTab.SelectedIndex = 1 Or DenTab.SelectedIndex = 3 Then

                        If Trim(txtTrCode.Text) = Nothing Then
                            MsgBox(dMsg(DenTab.SelectedIndex) & "が入力されていません", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ARTeMiS")

                            Exit Sub
                        End If

                    Else
                        ' On other tabs, a non-empty result from inpStat blocks the dialog and
                        ' moves focus to the first product code box.
                        inpStatMsg = inpStat()

                        If inpStatMsg <> Nothing Then
                            MsgBox(inpStatMsg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "ARTeMiS")

                            If DenTab.SelectedIndex = 0 Then
                                uriPage.Controls("uriSyCode" & 1).Focus()
                            Else
                                shiPage.Controls("shiSyCode" & 1).Focus()
                            End If

                            Exit Sub
                        End If

                    End If

                    If bkDataExist = True Then

                        With frmBikoSelect
                            .Owner = Me
                            .TopLevel = False

                            If frmDenSearch.Visible = False Then
                                .Location = New Point(250, 150)
                            Else
                                .Location = New Point(150, 150)
                            End If

                            Me.Controls.Add(frmBikoSelect)
                            .Show(gn)
                            .BringToFront()
                        End With
                    Else
                        MsgBox("備考が未登録です", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ARTeMiS")
                    End If

                End If

                Exit Sub

            Else
                MsgBox(dMsg(DenTab.SelectedIndex) & "が選択されていません", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ARTeMiS")
                txtTrCode.Focus()
            End If

        Catch ex As Exception
            ' Any exception, including a sender that is not a TextBox, is reported with this
            ' method's name.
            errProc("frmInpDen-TextBox_DoubleClick", ex.ToString)
        End Try

    End Sub

End Class
