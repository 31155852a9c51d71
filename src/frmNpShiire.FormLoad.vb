' Sets up the purchase form on load: the toolstrip, the list view and two year/month/day combo
' sets, one for the start date and one for the end date. Each setup helper returns False on
' failure, which is reported through errProc and ends the load early. Afterwards, changing a month
' or year rebuilds the matching day list through cmbDaySet.
Imports Artemis.COMMONMDL
Imports Artemis.URIMDL
Imports Artemis.JDBMDL
Imports System.Drawing.Printing

Partial Public Class frmNpShiire
    Inherits System.Windows.Forms.Form

#Region "フォーム処理"
    ''' <summary>
    ''' Setup runs in a fixed order. If any step fails, Exit Sub skips every later step, so a failed
    ''' list view setup also leaves the date combos unfilled and the print and Excel items
    ''' unchanged.
    ''' </summary>
    Private Sub frmNpShiire_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'フォームボーダー設定
            FormBorderStyle = FormBorderStyle.FixedSingle
            'ツールストリップ
            '初期化
            toolStripMenuSet(ToolStrip)

            'リストビュー設定
            If viewInt() = False Then
                errProc(
                    "frmNpShiire-Load",
                    "リストビュー設定に失敗しました。")
                Exit Sub
            End If
            '初期処理日付設定
            If setNen(cmbNen, Nothing, False, False) = False Then
                errProc(
                        "frmNpShiire-Load",
                        "処理日付設定に失敗しました。")
                Exit Sub
            End If

            ' The month list is filled after the year list and before the day list, in the same
            ' order as the date fields.
            If setMdate(cmbMonth, Nothing, False) = False Then
                errProc(
                        "frmNpShiire-Load",
                        "処理日付設定に失敗しました。")
                Exit Sub
            End If

            If setDay(cmbDay, Nothing) = False Then
                errProc(
                        "frmNpShiire-Load",
                        "処理日付設定に失敗しました。")
                Exit Sub
            End If
            ' The end date combos are filled with the same helpers and arguments as the start date
            ' combos.
            If setNen(cmbToNen, Nothing, False, False) = False Then
                errProc(
                        "frmNpShiire-Load",
                        "処理日付設定に失敗しました。")
                Exit Sub
            End If

            If setMdate(cmbToMonth, Nothing, False) = False Then
                errProc(
                        "frmNpShiire-Load",
                        "処理日付設定に失敗しました。")
                Exit Sub
            End If

            If setDay(cmbtoDay, Nothing) = False Then
                errProc(
                        "frmNpShiire-Load",
                        "処理日付設定に失敗しました。")
                Exit Sub
            End If

            ' The end date combos keep their filled values but cannot be changed, and nothing in
            ' this code enables them again.
            cmbToNen.Enabled = False
            cmbToMonth.Enabled = False
            cmbtoDay.Enabled = False

            ' A change of a year rebuilds its day list in the same way as a month change.
            AddHandler cmbNen.SelectedIndexChanged, AddressOf cmbMonth_SelectedIndexChanged
            ' These handlers are attached only after both year combos are filled, so loading the
            ' year values does not trigger a year-driven day rebuild.
            AddHandler cmbToNen.SelectedIndexChanged, AddressOf cmbToMonth_SelectedIndexChanged

            ' Print and Excel output start disabled, and nothing in this code enables them.
            toolStripDropDownPrint.Enabled = False
            toolStripItemExcel.Enabled = False
        Catch ex As Exception

            ' Any exception thrown during setup is reported with its full text, and the remaining
            ' steps are skipped.
            errProc("frmNpShiire-Load",
                    ex.ToString)

        End Try
    End Sub
#End Region

#Region "コンボボックスイベント"
    ''' <summary>
    ''' Rebuilds the start day list for the chosen year and month. A month change triggers
    ''' this, and so does a start year change once the form has loaded.
    ''' </summary>
    Private Sub cmbMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMonth.SelectedIndexChanged
        Try
            ' A False result is reported, but the handler then returns normally.
            If cmbDaySet(cmbNen, cmbMonth, cmbDay) = False Then
                errProc(
                    "frmNpShiire-cmbMonth_SelectedIndexChanged",
                    "処理日付設定に失敗しました。")
            End If
        Catch ex As Exception
            errProc(
                    "frmNpShiire-cmbMonth_SelectedIndexChanged",
                    ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' This handler does the same work as the start date handler for the end date combos, and it
    ''' also runs when the end year changes.
    ''' </summary>
    Private Sub cmbToMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbToMonth.SelectedIndexChanged
        Try
            If cmbDaySet(cmbToNen, cmbToMonth, cmbtoDay) = False Then
                errProc(
                    "frmNpShiire-cmbToMonth_SelectedIndexChanged",
                    "処理日付設定に失敗しました。")
            End If
        Catch ex As Exception
            errProc(
                    "frmNpShiire-cmTobMonth_SelectedIndexChanged",
                    ex.ToString)
        End Try
    End Sub
#End Region

End Class
