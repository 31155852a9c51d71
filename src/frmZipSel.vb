''' <summary>
''' Copies an address chosen from the cmbZip list into frmMT10. The selected text is split on
''' spaces: parts 1 and 2 are joined into the first address line, and part 3 becomes the second
''' line. The tk or shi fields are chosen by the selTab tab. The second line is then fully selected
''' and focused for editing, and the form is disposed; nothing happens when no entry is selected.
''' </summary>
Public Class frmZipSel

    Private Sub frmZipSel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormBorderStyle = FormBorderStyle.FixedSingle

        Catch ex As Exception
            Call errProc("frmZipSel_Load", ex.ToString)
        End Try

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim dataArry() As String
        Try

            If cmbZip.SelectedIndex <> -1 Then

                With Artemis.frmMT10
                    dataArry = Split(cmbZip.Text)
                    If .selTab.SelectedIndex = 0 Then
                        .tkAdr1.Text = dataArry(1) & dataArry(2)
                        With .tkAdr2
                            .Text = dataArry(3)
                            .SelectionStart = 0
                            ' Selecting the whole second line lets the user type over it straight
                            ' away.
                            .SelectionLength = Len(.Text)
                            .Focus()
                        End With
                    Else
                        .shiAdr1.Text = dataArry(1) & dataArry(2)
                        With .shiAdr2
                            .Text = dataArry(3)
                            .SelectionStart = 0
                            .SelectionLength = Len(.Text)
                            .Focus()
                        End With
                    End If
                End With
                ' The form is disposed only after a successful copy, and it stays open when no
                ' entry is selected.
                Me.Dispose()

            End If
        Catch ex As Exception
            Call errProc("frmZipSel-cmdOk_Click", ex.ToString)
        End Try

    End Sub

End Class
