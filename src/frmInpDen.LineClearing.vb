' Clears one detail row on whichever tab is selected, and fetches and displays a transaction.
' gyoDel uses DenTab.SelectedIndex to pick a tab page, then finds that row's controls by a name
' prefix plus the row number and blanks them. DispMain gets the header and lists from
' FETCHCLS.fetchTran and passes them to DispSub. Both methods rethrow any exception to their
' caller.
Imports VB = Microsoft.VisualBasic
Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    '行クリア
    Private Function gyoDel(ByVal intGyoNo As Integer) As Boolean

        ' A name with no matching control makes the Controls lookup return Nothing, so setting
        ' .Text throws, and that exception is rethrown below.
        Try
            With Me
                ' Indexes 0 and 2 clear item rows, and index 1 clears an amount row. Any other
                ' index, including 3, falls to the final Else.
                If .DenTab.SelectedIndex = 0 Then '売上（見出し）
                    '明細部
                    Me.uriPage.Controls("uriSyCode" & intGyoNo).Text = vbNullString
                    Me.uriPage.Controls("uriSyName" & intGyoNo).Text = vbNullString
                    Me.uriPage.Controls("uriKikaku" & intGyoNo).Text = vbNullString
                    Me.uriPage.Controls("uriSu" & intGyoNo).Text = vbNullString
                    Me.uriPage.Controls("uriTan" & intGyoNo).Text = vbNullString
                    Me.uriPage.Controls("uriTanka" & intGyoNo).Text = vbNullString
                    Me.uriPage.Controls("uriGenka" & intGyoNo).Text = vbNullString
                    Me.uriPage.Controls("uriKin" & intGyoNo).Text = vbNullString
                    Me.uriPage.Controls("uriZei" & intGyoNo).Text = vbNullString
                    Me.uriPage.Controls("uriTana" & intGyoNo).Text = vbNullString

                ElseIf .DenTab.SelectedIndex = 1 Then '入金
                    '明細小計
                    Me.nyuPage.Controls("nyuBikoh" & intGyoNo).Text = vbNullString
                    ' The amount is reset to 0, which implicit conversion turns into "0", instead
                    ' of being left empty like the note.
                    Me.nyuPage.Controls("nyuKin" & intGyoNo).Text = 0

                    ' Only clearing row 5 also empties the three fields in nyuGp that sit outside
                    ' the detail rows.
                    If intGyoNo = 5 Then
                        '明細小計外
                        Me.nyuGp.Controls("nyuTgDate").Text = vbNullString
                        Me.nyuGp.Controls("nyuTgNo").Text = vbNullString
                        Me.nyuGp.Controls("nyuTgBkName").Text = vbNullString
                    End If

                ElseIf .DenTab.SelectedIndex = 2 Then '仕入（見出し）
                    '明細部
                    Me.shiPage.Controls("shiSyCode" & intGyoNo).Text = vbNullString
                    Me.shiPage.Controls("shiSyName" & intGyoNo).Text = vbNullString
                    Me.shiPage.Controls("shiKikaku" & intGyoNo).Text = vbNullString
                    Me.shiPage.Controls("shiSu" & intGyoNo).Text = vbNullString
                    Me.shiPage.Controls("shiTan" & intGyoNo).Text = vbNullString
                    Me.shiPage.Controls("shiTanka" & intGyoNo).Text = vbNullString
                    Me.shiPage.Controls("shiKin" & intGyoNo).Text = vbNullString
                    Me.shiPage.Controls("shiZei" & intGyoNo).Text = vbNullString
                    Me.shiPage.Controls("shiTana" & intGyoNo).Text = vbNullString

                Else '払出
                    '明細小計
                    Me.harPage.Controls("harBikoh" & intGyoNo).Text = vbNullString
                    ' As on the deposit tab, the amount becomes "0" and row 5 also clears the
                    ' fields in harGp.
                    Me.harPage.Controls("harKin" & intGyoNo).Text = 0

                    If intGyoNo = 5 Then
                        '明細小計外
                        Me.harGp.Controls("harTgDate").Text = vbNullString
                        Me.harGp.Controls("harTgNo").Text = vbNullString
                        Me.harGp.Controls("harTgBkName").Text = vbNullString
                    End If

                End If

            End With

            ' True is returned on every path that does not throw.
            gyoDel = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '**********************************
    '*  データ表示及び計算            *
    '**********************************
    Private Function DispMain(ByVal strSQL As String, ByVal intdenSw As Integer) As Boolean

        Dim lstAccessor As New ArrayList
        Dim denHed As New FETCHCLS.hedType
        Dim lstM As New ArrayList
        Dim lstD As New ArrayList
        Dim i As Integer = 0

        Try
            ' fetchTran fills all four collections by reference. If it fails, errProc is called
            ' and DispSub is skipped.
            If FETCHCLS.fetchTran(strSQL, intdenSw, lstAccessor, lstM, denHed, lstD) = False Then
                errProc("frmInpDen-DispMain", "トランザクション取得に失敗しました。")

            'データ表示
            ElseIf Me.DispSub(denHed, lstM, lstD, intdenSw) = False Then
                errProc("frmInpDen-DispMain", "データ表示に失敗しました。")
            End If

            ' This is set whichever branch ran above, so a reported failure still returns True.
            DispMain = True

        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
