' Loads one fetched slip into the slip-entry form frmInpDen and then shows that form. The integer
' switch picks one of four slip kinds: 0 sales, 1 receipt, 2 purchase, 3 payment. The code first
' clears the shared save arrays with clrSaveData and sets which controls are enabled for the
' chosen kind. It then fills the year, month and day combos and the header fields from hdTyP, and
' the detail rows from FS50ArrayList, while copying sales and purchase line values into the
' module-level Save arrays. Finally it selects the matching tab and opens the form inside
' MellaVex.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO
Imports VB = Microsoft.VisualBasic

Partial Module COMMONMDL

    ''
    ''伝票表示
    ''
    Private Function 伝票DispDetails(ByRef hdTyP As FETCHCLS.hedType, _
                                    ByRef FS41Array As ArrayList, _
                                    ByRef FS50ArrayList As ArrayList, _
                                    ByVal intdenSw As Integer) As Boolean

        Dim i As Integer
        Dim syName As String = Nothing
        Dim adrJo1 As String
        Dim strTitleNM() As String = {"FD00020", "FD00030", _
                                    "FD00040", "FD00050"}
        ' The titles are indexed by intdenSw at the end, so the switch must be 0 to 3; any other
        ' value raises an exception there, which the Catch turns into a False return.
        Dim strTitle() As String = {"売上伝票", "入金伝票", _
                                    "仕入伝票", "支払伝票"}

        ' Any exception in the body makes Exit Function return the Boolean default, False, and the
        ' form is not shown; failures reported through errProc do not stop the flow.
        Try
            ' Nothing is loaded unless clrSaveData returns True, so the Save arrays are reset
            ' before the detail loops write into them.
            If clrSaveData() Then

                ' Only sales keeps the staff combo and the print group enabled; sales and purchase
                ' enable the category group and relabel opUri for their kind.
                Select Case intdenSw
                    Case 0      '売上伝票
                        With frmInpDen
                            .kubGp.Enabled = True
                            With .cmbTanto
                                .Enabled = True
                                .TabStop = (True)
                            End With
                            With .opUri
                                .Text = "売上"
                                .Checked = (True)
                            End With
                            frmInpDen.gpPrint.Enabled = True
                        End With
                    Case 1      '入金伝票
                        frmInpDen.Text = "【入金伝票】"
                        frmInpDen.kubGp.Enabled = False
                        With frmInpDen.cmbTanto
                            .Enabled = False
                            .TabStop = (False)
                        End With
                        frmInpDen.gpPrint.Enabled = False
                    Case 2      '仕入伝票
                        With frmInpDen
                            .kubGp.Enabled = True
                            With .cmbTanto
                                .Enabled = False
                                .TabStop = (False)
                            End With
                            With .opUri
                                .Text = "仕入"
                                .Checked = (True)
                            End With
                        End With
                        frmInpDen.gpPrint.Enabled = False
                    Case 3      '支払伝票
                        frmInpDen.kubGp.Enabled = False
                        With frmInpDen.cmbTanto
                            .Enabled = False
                            .TabStop = (False)
                        End With
                        frmInpDen.gpPrint.Enabled = False
                End Select

                ' The year, month and day setters run in that order on the same header date, each
                ' only if the one before succeeded; any failure skips all header and detail
                ' filling.
                If setNen(frmInpDen.cmbNen, hdTyP.typeDate, True, False) Then
                    If setMdate(frmInpDen.cmbMonth, hdTyP.typeDate, True) Then
                        If setDay(frmInpDen.cmbDay, hdTyP.typeDate) Then
                            ' Slot 1 of the shared SaveDenDate array keeps the date being shown.
                            SaveDenDate(1) = hdTyP.typeDate
                            ' D10 pads to ten digits when typeDenNo is an integer type, e.g. 123
                            ' shows as 0000000123.
                            frmInpDen.txtDenNo.Text = String.Format("{0:D10}", hdTyP.typeDenNo)
                            frmInpDen.txtTrCode.Text = hdTyP.typeToriNo
                            frmInpDen.txtTrName.Text = hdTyP.typeToriName
                            ' The two address parts are joined with no separator before being
                            ' handed to tkAdrEdit.
                            adrJo1 = hdTyP.typeToriJyu1 + hdTyP.typeToriJyu2
                            tkAdrEdit(adrJo1)
                            frmInpDen.txtTrShime.Text = shimeChar(hdTyP.typeToriShime)
                            frmInpDen.txtTrYaku.Text = strYaku(hdTyP.typeToriKaisyu)
                            frmInpDen.txtTrZei.Text = zeiName(hdTyP.typeToriZei, False)

                            ' A staff code is applied only for sales and receipt; if tanSet fails,
                            ' the error is reported and loading continues.
                            If intdenSw <= 1 Then
                                If Not tanSet(frmInpDen.cmbTanto, FS41Array, hdTyP.typeTanCode) Then
                                    errProc("COMMONMDL-伝票DispDetails", "担当者設定に失敗しました")
                                End If
                            Else
                                frmInpDen.cmbTanto.Enabled = (False)
                            End If

                            ' Only sales and purchase carry a category taken from the header.
                            If intdenSw = 0 Or intdenSw = 2 Then
                                Call trKubSet(hdTyP.typeKub)        '取得した区分を画面に設定
                            Else
                                frmInpDen.kubGp.Enabled = False
                            End If

                            '-----------------------------------------------------------
                            '   売上/入金/仕入/支払伝票用共通処理
                            '-----------------------------------------------------------
                            If intdenSw = 0 Then                '売上伝票
                                ' Detail index i fills controls with suffix i+1, so row 0 goes to
                                ' uriSyCode1 and so on. The page must have a control set for every
                                ' row in the list. Rows whose FS50010R equals Nothing keep their
                                ' position but leave their controls and Save slots untouched.
                                For i = 0 To FS50ArrayList.Count - 1
                                    With frmInpDen.uriPage
                                        If FS50ArrayList(i).FS50010R <> Nothing Then
                                            .Controls("uriSyCode" & i + 1).Text = FS50ArrayList(i).FS50120R
                                            .Controls("uriSyName" & i + 1).Text = FS50ArrayList(i).FS50140R
                                            .Controls("uriKikaku" & i + 1).Text = FS50ArrayList(i).FS50150R
                                            .Controls("uriSu" & i + 1).Text = Format(FS50ArrayList(i).FS50180R, editSu(0))
                                            .Controls("uriTan" & i + 1).Text = cvCharByte(FS50ArrayList(i).FS50160R, 1, 6)
                                            ' "#####0.00" shows 1234.5 as 1234.50; the "###,##0"
                                            ' used for the amount shows 1234567 as 1,234,567 and 0
                                            ' as 0.
                                            .Controls("uriTanka" & i + 1).Text = Format(FS50ArrayList(i).FS50190R, "#####0.00")
                                            .Controls("uriGenka" & i + 1).Text = Format(FS50ArrayList(i).FS50210R, "#####0.00")
                                            .Controls("uriKin" & i + 1).Text = Format(FS50ArrayList(i).FS50200R, "###,##0")
                                            ' Only the first character of SyzeiName's result is
                                            ' shown in the tax column.
                                            .Controls("uriZei" & i + 1).Text = VB.Left(SyzeiName(FS50ArrayList(i).FS50170R), 1)
                                            .Controls("uriTana" & i + 1).Text = cvCharByte(FS50ArrayList(i).FS50110R, 1, 6)

                                            ' The Save arrays use row 0 for sales and row 1 for
                                            ' purchase, with the column equal to the detail index,
                                            ' and keep the code, quantity, price and amount as
                                            ' loaded.
                                            SaveSyCode(0, i) = FS50ArrayList(i).FS50120R
                                            SaveSu(0, i) = FS50ArrayList(i).FS50180R
                                            SaveTanka(0, i) = FS50ArrayList(i).FS50190R
                                            SaveKin(0, i) = FS50ArrayList(i).FS50200R
                                        End If
                                    End With
                                Next

                                ' The header's two rounding settings are put on the form before
                                ' totalCmp computes the totals for this kind and date.
                                frmInpDen.txt売上税端数.Text = hdTyP.type税端数
                                frmInpDen.txt売上金額端数.Text = hdTyP.type金額端数
                                '--- 税端数処理表示の為の合計算出
                                If totalCmp(intdenSw, hdTyP.typeDate) Then
                                    ' The rate line appears only when zeiName produced "伝票" above.
                                    ' A rate of 0.08 gives "(税率;8.00%) " followed by the
                                    ' rounding-method text.
                                    If frmInpDen.txtTrZei.Text = "伝票" Then
                                        frmInpDen.txt売上税率.Text = "(税率;" & Format(syouhiZei(hdTyP.typeDate, False) * 100.0!, "###0.00") & "%) " & 取引先税端数処理(hdTyP.type税端数)
                                    Else
                                        frmInpDen.txt売上税率.Text = vbNullString
                                    End If
                                    ' The remark is read from the first detail row, so the list
                                    ' must hold at least one element here; an empty list raises an
                                    ' exception and ends in False.
                                    frmInpDen.uriPage.Controls.Item("uriBikoh").Text = FS50ArrayList(0).FS50230R
                                    frmInpDen.uriPage.Controls.Item("uriSyCode" & 1).Focus()
                                End If
                            ElseIf intdenSw = 1 Then            '入金伝票
                                ' Receipt rows are placed by their FS50020R value, not by
                                ' position. For example, "3" fills nyuBikoh3 and nyuKin3, and a
                                ' later row with the same value overwrites an earlier one.
                                For i = 0 To FS50ArrayList.Count - 1
                                    If FS50ArrayList(i).FS50010R <> Nothing Then
                                        frmInpDen.nyuPage.Controls.Item("nyuBikoh" & FS50ArrayList(i).FS50020R).Text = FS50ArrayList(i).FS50230R
                                        frmInpDen.nyuPage.Controls.Item("nyuKin" & FS50ArrayList(i).FS50020R).Text = Format(FS50ArrayList(i).FS50200R, "###,##0")

                                        '受取手形を取得した場合
                                        If FS50ArrayList(i).FS50020R = "5" Then
                                            ' For type "5" the same row's FS50240R, FS50120R and
                                            ' FS50140R also fill the bill date, number and bank
                                            ' name boxes.
                                            frmInpDen.nyuGp.Controls.Item("nyuTgDate").Text = FS50ArrayList(i).FS50240R
                                            frmInpDen.nyuGp.Controls.Item("nyuTgNo").Text = FS50ArrayList(i).FS50120R
                                            frmInpDen.nyuGp.Controls.Item("nyuTgBkName").Text = FS50ArrayList(i).FS50140R
                                        End If
                                    End If
                                Next
                                ' Focus goes to the first remark box whatever rows were loaded.
                                frmInpDen.nyuPage.Controls.Item("nyuBikoh" & 1).Focus()
                            ElseIf intdenSw = 2 Then            '仕入伝票
                                ' Works like the sales loop but has no cost column and writes row
                                ' 1 of the Save arrays.
                                For i = 0 To FS50ArrayList.Count - 1
                                    With frmInpDen.shiPage
                                        If FS50ArrayList(i).FS50010R <> Nothing Then
                                            .Controls("shiSyCode" & i + 1).Text = FS50ArrayList(i).FS50120R
                                            .Controls("shiSyName" & i + 1).Text = FS50ArrayList(i).FS50140R
                                            .Controls("shiKikaku" & i + 1).Text = FS50ArrayList(i).FS50150R
                                            .Controls("shiSu" & i + 1).Text = Format(FS50ArrayList(i).FS50180R, editSu(0))
                                            .Controls("shiTan" & i + 1).Text = cvCharByte(FS50ArrayList(i).FS50160R, 1, 6)
                                            .Controls("shiTanka" & i + 1).Text = Format(FS50ArrayList(i).FS50190R, "#####0.00")
                                            .Controls("shiKin" & i + 1).Text = Format(FS50ArrayList(i).FS50200R, "###,##0")
                                            .Controls("shiZei" & i + 1).Text = VB.Left(SyzeiName(FS50ArrayList(i).FS50170R), 1)
                                            .Controls("shiTana" & i + 1).Text = cvCharByte(FS50ArrayList(i).FS50110R, 1, 6)
                                            SaveSyCode(1, i) = FS50ArrayList(i).FS50120R
                                            SaveSu(1, i) = FS50ArrayList(i).FS50180R
                                            SaveTanka(1, i) = FS50ArrayList(i).FS50190R
                                            SaveKin(1, i) = FS50ArrayList(i).FS50200R
                                        End If

                                    End With
                                Next

                                ' The same rounding display and rate-line rules as sales apply,
                                ' using the purchase page's own text boxes.
                                frmInpDen.txt仕入税端数.Text = hdTyP.type税端数
                                frmInpDen.txt仕入金額端数.Text = hdTyP.type金額端数
                                '--- 税端数処理表示の為の合計算出
                                If totalCmp(intdenSw, hdTyP.typeDate) Then
                                    If frmInpDen.txtTrZei.Text = "伝票" Then
                                        frmInpDen.txt仕入税率.Text = "(税率;" & Format(syouhiZei(hdTyP.typeDate, False) * 100.0!, "###0.00") & "%) " & 取引先税端数処理(hdTyP.type税端数)
                                    Else
                                        frmInpDen.txt仕入税率.Text = vbNullString
                                    End If
                                    frmInpDen.shiPage.Controls.Item("shiBikoh").Text = FS50ArrayList(0).FS50230R
                                    frmInpDen.shiPage.Controls.Item("shiSyCode" & 1).Focus()
                                End If
                            Else                                '支払伝票
                                ' Works like the receipt loop on the har controls, also keyed by
                                ' FS50020R.
                                For i = 0 To FS50ArrayList.Count - 1
                                    If FS50ArrayList(i).FS50010R <> Nothing Then
                                        frmInpDen.harPage.Controls.Item("harBikoh" & FS50ArrayList(i).FS50020R).Text = FS50ArrayList(i).FS50230R
                                        frmInpDen.harPage.Controls.Item("harKin" & FS50ArrayList(i).FS50020R).Text = Format(FS50ArrayList(i).FS50200R, "###,##0")

                                        '手形を取得した場合
                                        If FS50ArrayList(i).FS50020R = "5" Then
                                            ' Type "5" reuses the FS50240R, FS50120R and FS50140R
                                            ' fields for the bill date, number and bank name.
                                            frmInpDen.harGp.Controls.Item("harTgDate").Text = FS50ArrayList(i).FS50240R
                                            frmInpDen.harGp.Controls.Item("harTgNo").Text = FS50ArrayList(i).FS50120R
                                            frmInpDen.harGp.Controls.Item("harTgBkName").Text = FS50ArrayList(i).FS50140R
                                        End If
                                    End If
                                Next
                                frmInpDen.harPage.Controls.Item("harBikoh" & 1).Focus()
                            End If
                        Else
                            ' All three date steps report the same text, so the message alone does
                            ' not tell which of year, month or day failed.
                            errProc("COMMONMDL-伝票DispDetails", "伝票日付表示に失敗しました")
                        End If
                    Else
                        errProc("COMMONMDL-伝票DispDetails", "伝票日付表示に失敗しました")
                    End If
                Else
                    errProc("COMMONMDL-伝票DispDetails", "伝票日付表示に失敗しました")
                End If
            Else
                ' When clearing fails, nothing is loaded, but the form is still opened below.
                errProc("COMMONMDL-伝票DispDetails", "メモリークリアに失敗しました。")
            End If

            With frmInpDen                          '---- 伝票入力フォームを開く
                ' The flag is set on every path that gets here, including after errors reported
                ' above.
                blnSearchFlag = True
                ' The tab index equals intdenSw, so DenTab's tab order must follow the same 0 to 3
                ' numbering.
                .DenTab.SelectedIndex = intdenSw         'タブを開く
                ' The form opens as an MDI child of MellaVex.
                .MdiParent = MellaVex                'ホームのメニューを表示
                .Text = strTitle(intdenSw)
                .Show()
            End With

            ' True is returned even after errProc reported a failure; only an exception gives
            ' False.
            Return True
        Catch ex As Exception
            Exit Function
        End Try
    End Function

End Module
