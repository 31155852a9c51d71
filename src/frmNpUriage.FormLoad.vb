' Sets up the sales form on load and keeps its two year/month/day date pickers consistent. The
' Load handler fixes the window style, configures the toolbar and list view, then fills the start
' and end date combos in order. Each fill step reports to COMMONMDL.errProc when it returns False.
' After the combos are filled, a change of year or month in either date triplet calls cmbDaySet,
' which rebuilds that triplet's day list.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms


Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

    'フォームロード時
    Private Sub frmNpUriage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any exception in the setup steps is reported through errProc under the same
        ' "frmNpUriage-Load" label, with the full exception text in place of a fixed message.
        Try
            'フォームのスタイル
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            'ツールバー設定
            toolStripMenuSet(Me.ToolStrip)

            'リストビュー設定
            If viewInt() = True Then

                '前期コンボボックス設定
                If COMMONMDL.setNen(Me.cmbNen, Nothing, False, False) = True Then
                    ' Each setter returns True on success, so the nested Ifs stop at the first
                    ' failure. The combos after that point stay unfilled, and every date failure
                    ' shows the same message.
                    If COMMONMDL.setMdate(Me.cmbMonth, Nothing, False) = True Then
                        If COMMONMDL.setDay(Me.cmbDay, Nothing) = True Then
                            '後期コンボボックス設定
                            If COMMONMDL.setNen(Me.cmbToNen, Nothing, False, False) = True Then
                                If COMMONMDL.setMdate(Me.cmbToMonth, Nothing, False) = True Then
                                    If COMMONMDL.setDay(Me.cmbtoDay, Nothing) = True Then
                                        ' Only the start-date combos remain editable once Load
                                        ' finishes; the end-date triplet is filled but disabled.
                                        Me.cmbToNen.Enabled = False
                                        Me.cmbToMonth.Enabled = False
                                        Me.cmbtoDay.Enabled = False

                                        ' A change of a year rebuilds its day list in the same way as a month change.
                                        AddHandler Me.cmbNen.SelectedIndexChanged, AddressOf cmbMonth_SelectedIndexChanged
                                        ' These handlers are attached only after both year combos
                                        ' are filled, so filling them does not trigger a day-list
                                        ' rebuild before the month combos hold values.
                                        AddHandler Me.cmbToNen.SelectedIndexChanged, AddressOf cmbToMonth_SelectedIndexChanged

                                        '期間日付、当期処理日付設定中に帳票出力関係抑止
                                        toolStripDropDownPrint.Enabled = False
                                        toolStripItemExcel.Enabled = False
                                    Else
                                        '終了メッセージ
                                        COMMONMDL.errProc("frmNpUriage-Load", "処理日付設定に失敗しました。")
                                    End If
                                Else
                                    '終了メッセージ
                                    COMMONMDL.errProc("frmNpUriage-Load", "処理日付設定に失敗しました。")
                                End If
                            Else
                                '終了メッセージ
                                COMMONMDL.errProc("frmNpUriage-Load", "処理日付設定に失敗しました。")
                            End If
                        Else
                            '終了メッセージ
                            COMMONMDL.errProc("frmNpUriage-Load", "処理日付設定に失敗しました。")
                        End If
                    Else
                        '終了メッセージ
                        COMMONMDL.errProc("frmNpUriage-Load", "処理日付設定に失敗しました。")
                    End If
                Else
                    '終了メッセージ
                    COMMONMDL.errProc("frmNpUriage-Load", "処理日付設定に失敗しました。")
                End If
            Else
                '終了メッセージ
                COMMONMDL.errProc("frmNpUriage-Load", "リストビュー設定に失敗しました。")
            End If

        Catch ex As Exception
            COMMONMDL.errProc("frmNpUriage-Load", ex.ToString)
        End Try
    End Sub

    '月選択時
    Private Sub cmbMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMonth.SelectedIndexChanged

        Try
            ' The year, month and day combos are passed as one triplet, so the same routine serves
            ' both the start and end dates.
            If Me.cmbDaySet(Me.cmbNen, Me.cmbMonth, Me.cmbDay) = False Then
                '終了メッセージ
                COMMONMDL.errProc("frmNpUriage-cmbMonth_SelectedIndexChanged", "処理日付設定に失敗しました。")
            End If

        Catch ex As Exception
            COMMONMDL.errProc("frmNpUriage-cmbMonth_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    '月選択時
    Private Sub cmbToMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbToMonth.SelectedIndexChanged

        Try
            ' This is the end-date triplet, which is disabled after Load, so the user cannot
            ' change it here.
            If Me.cmbDaySet(Me.cmbToNen, Me.cmbToMonth, Me.cmbtoDay) = False Then
                '終了メッセージ
                COMMONMDL.errProc("frmNpUriage-cmbToMonth_SelectedIndexChanged", "処理日付設定に失敗しました。")
            End If

        Catch ex As Exception
            ' Unlike the False return handled above, an exception shows its own text rather than
            ' the date-setting message.
            COMMONMDL.errProc("frmNpUriage-cmbTobMonth_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

End Class
