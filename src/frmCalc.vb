''' <summary>
''' Runs a four-function calculator on this form. Digit and point buttons build the number in
''' txtAns, operator buttons apply the pending operator to a Single register, and = completes the
''' chain. All handlers share state through properties that wrap the private fields: regData is the
''' running result, strSelMark is the pending operator, and flags record a fresh entry, a digit
''' entered, percent, C and =. Digits flow numSet → txtClear → regDisp, while operators and % flow
''' cmpClick → regDisp. regDisp applies the previous pending operator before it records the new one,
''' so evaluation runs strictly left to right with no precedence. Every handler rethrows exceptions
''' unchanged.
''' </summary>
Public Class frmCalc
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' 機能　：計算処理計算用フォーム
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    Private sngSwap As Single       'データ計算用
    ''' <summary>
    ''' Backing field of blnClick; True means the next digit replaces the display instead of being
    ''' appended to it.
    ''' </summary>
    Private blnClrSw As Boolean
    ''' <summary>
    ''' Backing field of blnNumClick; True once a digit or point has been entered since the last
    ''' evaluation, which is what lets the next operator or = compute.
    ''' </summary>
    Private blnNum As Boolean
    ''' <summary>
    ''' Backing field of blnPerClick; set by % so the next regDisp call divides the entry by 100.
    ''' </summary>
    Private blnPer As Boolean
    ''' <summary>
    ''' Backing field of blnClrClick; set by C.
    ''' </summary>
    Private blnClear As Boolean
    ''' <summary>
    ''' Backing field of strSelMark, the pending operator symbol taken from a button caption.
    ''' </summary>
    Private strMark As String
    ''' <summary>
    ''' blnEq is set by = and makes the next digit start a new calculation.
    ''' </summary>
    Private blnEq As Boolean


    ''' <summary>
    ''' Disposing the form while it closes releases it; any exception is rethrown to the caller.
    ''' </summary>
    Private Sub frmCalc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            Me.Dispose()

        Catch ex As Exception

            Throw

        End Try


    End Sub

    ''' <summary>
    ''' A fixed single border keeps the form from being resized; intProc then shows "0" and clears
    ''' the operator label.
    ''' </summary>
    Private Sub frmCalc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormBorderStyle = FormBorderStyle.FixedSingle

            Call intProc()

        Catch ex As Exception

            Throw
        End Try
    End Sub
   
    ''' <summary>
    ''' Copies the display exactly as shown, including any leading padding and grouping commas, then
    ''' confirms with a message box.
    ''' </summary>
    Private Sub toolstripCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolstripCopy.Click
        Try
            Clipboard.SetText(Me.txtAns.Text)

            MsgBox("クリップボードにコピーしました", vbInformation, "ARTeMiS")

        Catch ex As Exception

            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Closes the calculator by disposing the form.
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolstripEnd.Click
        Try

            Me.Dispose()

        Catch ex As Exception

            Throw

        End Try

    End Sub

    '◆◆数字ボタンが押された時の処理◆◆
    Private Sub cmd0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd0.Click
        ' Each digit button passes its own caption, so the captions must be the digits themselves;
        ' numSet appends the caption to the entry.
        Try
            If numSet(Me.cmd0.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmd00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd00.Click
        Try

            ' The "00" caption appends two zeros at once; from "0" it gives "000", which formats
            ' back to 0.
            If numSet(Me.cmd00.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd1.Click
        Try

            If numSet(Me.cmd1.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd2.Click
        Try

            If numSet(Me.cmd2.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmd3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd3.Click
        Try
            If numSet(Me.cmd3.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmd4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd4.Click
        Try
            If numSet(Me.cmd4.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd5.Click
        Try
            If numSet(Me.cmd5.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmd6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd6.Click
        Try
            If numSet(Me.cmd6.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmd7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd7.Click
        Try
            If numSet(Me.cmd7.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmd8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd8.Click
        Try
            If numSet(Me.cmd8.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmd9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd9.Click
        Try
            If numSet(Me.cmd9.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmddot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmddot.Click
        Try
            ' A new entry starts from "0."; a second point in the entry is stopped.
            If blnClick = True Then
                ' Integer 0 becomes the text "0". txtClear never clears the display for a point,
                ' so this reset is what starts the new entry as "0.".
                Me.txtAns.Text = 0
            ElseIf Me.txtAns.Text.Contains(".") Then
                Exit Sub
            End If
            If numSet(Me.cmddot.Text) = False Then
                errSub()
            End If

        Catch ex As Exception

            Throw
        End Try
    End Sub

    '◆◆%ボタンが押された時の処理◆◆
    Private Sub cmdPer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPer.Click
        Try
            ' The flag makes the following regDisp divide the display by 100 before it applies the
            ' pending operator.
            blnPerClick = True      '%ボタンを押したことに対し、フラグを建てる

            ' No mark is passed, so the operator label is cleared and the pending operator stays
            ' in place; for example, 200 × 50 % sets the register to 200 × 0.5 = 100.
            If cmpClick() = False Then
                errSub()
            End If
        Catch ex As Exception

            Throw
        End Try
    End Sub

    '◆◆AC, Cボタンが押された時の処理◆◆
    Private Sub cmdAc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAc.Click
        Try
            ' Nothing assigned to a Single gives 0, which clears the register; the fresh-entry,
            ' digit-entered, percent and C flags keep their values.
            sngSwap = Nothing
            Me.txtAns.Text = 0
            Me.lbMark.Text = Nothing
            strSelMark = Nothing
            blnEq = False

        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Try
            ' C resets only the display; the register and pending operator stay, so the
            ' calculation continues with the next number.
            Me.txtAns.Text = 0
            blnClrClick = True

        Catch ex As Exception

            Throw
        End Try
    End Sub

    '◆◆処理（+-*/）ボタンが押された時の処理◆◆
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            ' The button caption becomes the operator, so the four captions must match the Case
            ' labels in regDisp: "+", "-", "×" and "÷".
            If cmpClick(Me.cmdAdd.Text) = False Then
                errSub()
            End If
        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmdSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSub.Click
        Try
            If cmpClick(Me.cmdSub.Text) = False Then
                errSub()
            End If
        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmdMul_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMul.Click
        Try
            If cmpClick(Me.cmdMul.Text) = False Then
                errSub()
            End If
        Catch ex As Exception

            Throw
        End Try
    End Sub
    Private Sub cmdDiv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiv.Click
        Try
            If cmpClick(Me.cmdDiv.Text) = False Then
                errSub()
            End If
        Catch ex As Exception

            Throw
        End Try
    End Sub
    '◆◆=ボタンが押された時の処理◆◆
    Private Sub cmdEq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEq.Click
        Try

            ' The pending operator is passed as the new mark, so it is applied to the register and
            ' then recorded again unchanged.
            If regDisp(Me.txtAns.Text, True, strSelMark) = False Then
                errSub()
            End If
            ' A digit pressed after = starts a new calculation.
            blnClick = True
            blnEq = True

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' 機能　：初期化処理
    '-------------------------------------------------------------------------------------------------------------------------------------
    Private Function intProc() As Boolean

        Dim i As Integer = Nothing
        Dim j As Integer = Nothing

        Try
            With Me

                ' Integer 0 is converted to the text "0", which is the starting entry that digits
                ' are appended to.
                .txtAns.Text = 0
                .lbMark.Text = Nothing

            End With


            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    '数字配置処理
    ' 機能　：数字群ボタンが押された時に実行する処理
    Private Function numSet(ByVal numData As String) As Boolean
        Try
            ' After =, a digit discards the result: the register, pending operator and label are
            ' reset so the digit begins a new calculation.
            If blnEq = True Then
                regData = 0
                strSelMark = Nothing
                Me.lbMark.Text = Nothing
                blnEq = False
            End If
            '◆文字初期化、演算フラグのクリア
            txtClear(numData)

            '◆数字を格納
            numSet = regDisp(numData, False)


            ' Every normal exit returns True, so callers see True whenever no exception
            ' propagates.
            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ' 機能　：演算ボタンが押された時に実行する処理
    Private Function cmpClick(Optional ByVal cmpMark As String = Nothing) As Boolean
        Try
            ' An operator pressed after = continues from the result, because with blnEq cleared
            ' the next digit does not reset the register; for example, 12 + 3 = gives 15, then × 2
            ' = gives 30.
            blnEq = False
            '比較フラグを表示
            Me.lbMark.Text = cmpMark


            'もし変数が初期値の時はtxtAnsの中を保存
            'かつ演算符号が"-"でない場合は
            If regData = 0 And strSelMark = Nothing And _
                IsNumeric(Me.txtAns.Text) = True AndAlso _
                strSelMark <> "-" Then
                '演算結果を一時保存
                regData = Me.txtAns.Text
            End If

            'すべてのフラグをたてる
            blnClick = True

            ' regDisp applies the old pending operator only if a digit was entered since the last
            ' evaluation, then records cmpMark. For example, "12 +" seeds the register with 12,
            ' finds no pending operator and records "+"; "3 +" then adds 3, giving 15.
            If regDisp(Me.txtAns.Text, True, cmpMark) = False Then
                errSub()
            End If

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    '◆◆文字初期化、演算フラグのクリア処理(*) 
    ' 機能　：0以外を押したときにtxtAns.Textをクリアする
    Private Sub txtClear(ByVal numData As String)


        With Me
            ' blnClick is set by cmpClick and by =, and it means the entry must start over.
            If blnClick = True Then
                '数字以外(.)はクリア無視
                If numData <> "." Then
                    ' A point is not cleared because cmddot has already set the display to "0".
                    .txtAns.Text = Nothing
                End If
                blnClick = False
            End If

            ' Marks that a number has been entered, which the next operator or = needs before it
            ' will compute.
            blnNumClick = True
        End With

    End Sub

    '機能　：txtAns.Textに表示するプロセス。
    Private Function regDisp(ByVal numCaption As String, _
                             Optional ByVal blnCmpStat As Boolean = False, _
                             Optional ByVal strCmpMark As String = Nothing) As Boolean
        Try

            Dim sngData As Single = 0
            Dim strFix As String = Nothing

            '初期値
            If blnCmpStat = True And blnNumClick = True Then
                '数値であり
                If IsNumeric(numCaption) = True Then


                    '比較情報がある場合（なった場合)
                    If strSelMark <> Nothing Then

                        '%がBの場合は
                        If blnPerClick = True Then
                            '演算情報に/100を行う
                            sngData = CSng(Me.txtAns.Text) / 100
                        Else
                            '計算を行う
                            sngData = Me.txtAns.Text

                        End If

                        ' Division by zero gives an infinity in Single arithmetic rather than an
                        ' exception; a symbol matching no Case leaves the register unchanged.
                        Select Case strSelMark

                               'レジの内容に足す
                            Case "+" : regData += sngData
                                'レジの内容から引く
                            Case "-" : regData -= sngData
                                'レジの内容に掛ける
                            Case "×" : regData *= sngData
                                'レジの内容で割る
                            Case "÷" : regData /= sngData

                        End Select

                        '数字が"."を含む場合はフォーマットをカット
                        If numCheck(sngSwap) = True Then
                            ' sngSwap is the register. A result with a decimal point is shown as
                            ' converted, such as 1234.5, while a whole result gets grouping, so
                            ' 12345 shows as 12,345.
                            Me.txtAns.Text = sngSwap
                        Else
                            Me.txtAns.Text = Format(sngSwap, "###,##0")
                        End If

                    End If

                    ' With the flag cleared, a second operator press without a new digit only
                    ' changes the pending operator; "12 + 3 + +" stays at 15.
                    blnNumClick = False
                End If
            ElseIf blnNumClick = True Then

                ' The new caption is appended to the display text as shown, padding and commas
                ' included.
                strFix = Me.txtAns.Text & numCaption

                If numCheck(strFix) = True Then
                    Me.txtAns.Text = strFix
                Else
                    ' Without a point, the text is parsed by CSng and right-aligned in 11
                    ' characters with grouping; "0" followed by 7 gives "07", which is shown as
                    ' ten spaces and "7".
                    Me.txtAns.Text = String.Format("{0,11:#,##0}", CSng(strFix))
                End If

            End If


            ' A new operator replaces the pending one only when the display is a number.
            ' "-" is always taken. After C, the next call copies strCmpMark if it has one and
            ' clears the C flag.
            If IsNumeric(numCaption) = True And _
                strCmpMark <> Nothing Then
                strSelMark = strCmpMark
            ElseIf strCmpMark = "-" Or _
                    blnClrClick = True Then
                If strCmpMark <> Nothing Then strSelMark = strCmpMark
                blnClrClick = False
            End If

            '%ステータスを落とす
            blnPerClick = False

            ' Returns True on every normal path; failures surface only as rethrown exceptions.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '文字が数値か違うか
    Private Function numCheck(ByVal numData As String) As Boolean

        ' Returns True when the text holds a literal point anywhere, which "[.]" matches; with no
        ' match, the function ends without Return and yields the default False.
        Try
            If System.Text.RegularExpressions.Regex.IsMatch(numData, "[.]") = True Then
                Return True
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function


    Private Sub errSub()
        ' While this text is shown, IsNumeric fails in cmpClick and regDisp, so nothing is
        ' computed. Until AC resets the display to 0, only "-" or a preceding C can set a new
        ' operator.
        Me.txtAns.Text = "err(ACボタンを押して下さい)"
    End Sub


    ''' <summary>
    ''' The running-result register, stored in sngSwap; cmdAc and regDisp also read or write sngSwap
    ''' directly.
    ''' </summary>
    Property regData() As Single
        Get
            regData = sngSwap
        End Get
        Set(value As Single)
            sngSwap = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps blnClrSw; set by operators and =, and cleared by txtClear when the next digit starts a
    ''' fresh entry.
    ''' </summary>
    Property blnClick() As Boolean
        Get
            blnClick = blnClrSw
        End Get
        Set(ByVal value As Boolean)
            blnClrSw = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps blnNum; set by txtClear and cleared by regDisp once an operator or = has evaluated.
    ''' </summary>
    Property blnNumClick() As Boolean
        Get
            blnNumClick = blnNum
        End Get
        Set(value As Boolean)
            blnNum = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps blnPer; only cmdPer sets it, and every regDisp call clears it at its end.
    ''' </summary>
    Property blnPerClick() As Boolean
        Get
            blnPerClick = blnPer
        End Get
        Set(value As Boolean)
            blnPer = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps blnClear; cleared only when regDisp takes the second branch of its operator-selection
    ''' step.
    ''' </summary>
    Property blnClrClick() As Boolean
        Get
            blnClrClick = blnClear
        End Get
        Set(value As Boolean)
            blnClear = value
        End Set
    End Property

    ''' <summary>
    ''' Wraps strMark; Nothing and an empty string both count as no pending operator, because VB
    ''' string comparison treats Nothing as "".
    ''' </summary>
    Property strSelMark() As String
        Get
            strSelMark = strMark
        End Get
        Set(value As String)
            strMark = value
        End Set
    End Property
End Class
