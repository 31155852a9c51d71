' Provides shared helpers for the print progress display on MellaVex's status bar, CSV reading and
' checking through Scripting.FileSystemObject, Shift-JIS byte counting and cutting, billing-period
' date arithmetic, and line-amount and consumption-tax rounding. Each CSV helper opens its own
' TextStream and releases the FileSystemObject in Finally. csvDataGet first calls csvDataCnt to
' size its array, so that file is read twice. reCmp sends each filled row of frmInpDen's current
' tab through kingakuCmp, which takes its rounding code from the tab's text box or, for the
' slip-class code, from 金額端数. barDisp keeps its bar state in Static variables, so a run begins
' with a call whose count is 0 and ends with a call whose message is empty; every routine rethrows
' any exception to its caller.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Module COMMONMDL

    ''' <summary>進捗表示</summary>
    ''' <param name="strMsg">進捗メッセージ</param>
    ''' <param name="lngCnt">進捗カウントステータス(印刷結果VTで必須)</param>
    ''' <param name="lngMax">進捗カウントMAX(印刷結果VTで必須)</param>
    ''' <param name="strEndMsg">終了時のメッセージ(押下ボタン名)(印刷項目VBで必須)</param>
    ''' <remarks>印刷処理終了時に進捗表示を消す場合は引数strMsgにブランクをおくる</remarks>
    Public Sub barDisp(Optional ByVal strMsg As String = Nothing, Optional ByVal lngCnt As Long = 0, Optional ByVal lngMax As Long = 0, Optional ByVal strEndMsg As String = Nothing)
        ' lngTemp is the 1-based item number (lngCnt + 1), used for both the bar and the
        ' percentage.
        Dim lngTemp As Long = 0
        ' barCnt and barTemp are Static, so they keep their values between calls; when lngCnt
        ' equals lngMax the bar is not rebuilt and the text from the previous call is shown again.
        Static barCnt As Integer = 0
        Static barTemp As String = 0
        Dim barPer As Single = 0
        ' The two 10-character strings are the empty and filled parts of the bar; each filled
        ' character stands for one tenth of lngMax.
        Dim vbBAR1 As String = "□□□□□□□□□□"
        Dim vbBAR2 As String = "■■■■■■■■■■"

        Dim strDispMsg As String = Nothing

        Try
            ' In VB a string compared with Nothing by = also equals "", so an empty message clears
            ' all three labels.
            If strMsg = Nothing Then
                MellaVex.ToolStripStatusLabelInfo.Text = Nothing
                MellaVex.ToolStripStatusLabelCnt.Text = Nothing
                MellaVex.ToolStripStatusLabelBar.Text = Nothing
                Exit Sub
            End If

            lngTemp = lngCnt + 1
            ' A count of 0 marks the first item and resets the bar.
            If lngCnt = 0 Then
                barCnt = 0
            End If
            ' lngMax = Nothing is the same test as lngMax = 0: only the message is shown, with no
            ' bar or percentage.
            If lngMax = Nothing Then
                MellaVex.ToolStripStatusLabelInfo.Text = _
                strMsg & "を印刷しています"
                Exit Sub
            End If
            If lngCnt <> lngMax Then
                ' Int truncates, so lngCnt 4 of lngMax 10 gives lngTemp 5 and barCnt 5, which is
                ' five filled and five empty characters. barCnt stays within 0 to 10, as the
                ' Substring calls need, only while lngCnt is below lngMax.
                barCnt = Int(lngTemp * 10 / lngMax)

                barTemp = vbBAR2.Substring(0, barCnt) _
                 & vbBAR1.Substring(0, 10 - barCnt)

            End If

            ' lngCnt 4 with lngMax 10 gives barPer 50, shown as "(50%)"; lngCnt equal to lngMax -
            ' 1 gives 100.
            If lngTemp <> 0 And lngMax <> 0 Then
                barPer = lngTemp / lngMax * 100
            End If

            With MellaVex
                .ToolStripStatusLabelInfo.Text = _
                strMsg & "を印刷しています;"
                .ToolStripStatusLabelBar.Text = barTemp
                .ToolStripStatusLabelCnt.Text = "(" & CInt(barPer) & "%)"
            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the message label; the bar and percentage labels keep their text, unlike barDisp
    ''' with an empty message.
    ''' </summary>
    Public Sub barClr()
        Try
            MellaVex.ToolStripStatusLabelInfo.Text = Nothing
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>CSVチェック</summary>
    ''' <param name="csvFilePath">選択したFILE PATH</param>
    ''' <returns>Nothingでなければエラーメッセージを返す</returns>
    Public Function csvErrCheck(ByVal csvFilePath As String) As String
        Dim fso As New Scripting.FileSystemObject
        Dim tFile As Scripting.TextStream
        Dim buffer As String = Nothing
        Dim UBoundCnt As Integer = 0
        csvErrCheck = Nothing

        Try
            ' A missing file returns a message instead of raising.
            If fso.FileExists(csvFilePath) Then
                tFile = fso.OpenTextFile(csvFilePath)
                ' AtEndOfLine is true at the end of the file and also when the next line is empty,
                ' so checking stops at the first blank line.
                Do Until tFile.AtEndOfLine
                    buffer = tFile.ReadLine
                    ' Quotes are removed before splitting, so a comma inside a quoted field still
                    ' counts as a separator.
                    buffer = Replace(buffer, """", "")
                    Dim csvArray() As String = Split(buffer, ",")
                    ' The first line's field count becomes the reference: "a,b,c" sets UBoundCnt
                    ' to 2, and a later "d,e" (UBound 1) fails. A line with a single field (UBound
                    ' 0) fails wherever it appears.
                    If UBoundCnt = 0 Then UBoundCnt = UBound(csvArray)
                    If UBoundCnt <> UBound(csvArray) Or UBound(csvArray) <= 0 Then
                        csvErrCheck = "csvファイルの構造が不正です。"
                        Exit Do
                    End If
                Loop
                tFile.Close()
                tFile = Nothing
            Else
                csvErrCheck = "指定されたcsvファイルが存在しません。"
            End If
            ' Nothing here means every line read had the same field count, of at least two.
            Return csvErrCheck
        Catch ex As Exception
            Throw
        Finally
            ' The FileSystemObject is released here whether the check succeeds or throws.
            If System.Runtime.InteropServices.Marshal.IsComObject(fso) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(fso)
            fso = Nothing
        End Try
    End Function

    ''' <summary>CSV1行読み込み</summary>
    ''' <param name="csvFilePath">選択したFILE PATH</param>
    ''' <param name="csvArray">戻り値配列</param>
    ''' <returns>データがあればTrue</returns>
    Public Function csvDataSet(ByVal csvFilePath As String, ByRef csvArray() As String) As Boolean
        Dim fso As New Scripting.FileSystemObject
        Dim tFile As Scripting.TextStream
        Dim buffer As String = Nothing
        Dim i As Integer = 0
        Dim arry() As String

        Try
            ' Only the first line is read; there is no existence check, so a missing file raises
            ' from OpenTextFile and is rethrown.
            tFile = fso.OpenTextFile(csvFilePath)
            ' An empty first line or an empty file returns False and leaves csvArray untouched.
            If Not tFile.AtEndOfLine Then
                csvDataSet = True
                buffer = tFile.ReadLine
                buffer = Replace(buffer, """", "")
                arry = Split(buffer, ",")
                ' csvArray is resized to match the line's fields, so "x,y,z" gives elements 0 to
                ' 2.
                ReDim csvArray(UBound(arry))
                For i = LBound(arry) To UBound(arry)
                    csvArray(i) = arry(i)
                Next
            Else
                csvDataSet = False
            End If
            tFile.Close()
            tFile = Nothing
        Catch ex As Exception
            Throw
        Finally
            If System.Runtime.InteropServices.Marshal.IsComObject(fso) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(fso)
            fso = Nothing
        End Try
    End Function

    ''' <summary>CSV複数行読み込み</summary>
    ''' <param name="csvFilePath">選択したFILE PATH</param>
    ''' <param name="csvArray">戻り値配列</param>
    ''' <returns>データがあればTrue</returns>
    Public Function csvDataGet(ByVal csvFilePath As String, ByVal blnSkip As Boolean, ByRef csvArray(,) As String) As Boolean
        Dim fso As New Scripting.FileSystemObject
        Dim tFile As Scripting.TextStream
        Dim lngCnt As Long = 0
        Dim buffer As String = Nothing
        Dim i As Integer = 0
        Dim i2 As Integer = 0
        Dim lngCnt2 As Integer = 0
        Dim arry() As String

        Try
            ' csvDataCnt counts only non-empty lines, and that count sizes the array below, so the
            ' file should hold no blank lines for the rows to match the lines read here.
            lngCnt = csvDataCnt(csvFilePath)
            tFile = fso.OpenTextFile(csvFilePath)
            ' If the file is empty the loop never runs and the function keeps its default of
            ' False.
            Do Until tFile.AtEndOfStream
                csvDataGet = True
                buffer = tFile.ReadLine
                lngCnt2 += 1
                ' With blnSkip the first line is treated as a header and is not stored.
                If blnSkip Then
                    If lngCnt2 > 1 Then
                        arry = Split(buffer, ",")
                        ' The array is sized once, from the first stored row: one array row per
                        ' counted data line, and as many columns as that row has fields. Four
                        ' non-empty lines with a header give rows 0 to 2. Later rows must have no
                        ' more fields than the first.
                        If i = 0 Then ReDim csvArray(lngCnt - 2, UBound(arry))
                        For i2 = LBound(arry) To UBound(arry)
                            ' Here quotes are stripped from each field after splitting.
                            csvArray(i, i2) = Replace(arry(i2), """", "")
                        Next
                        i += 1
                    End If
                Else
                    arry = Split(buffer, ",")
                    If i = 0 Then ReDim csvArray(lngCnt - 1, UBound(arry))
                    For i2 = LBound(arry) To UBound(arry)
                        csvArray(i, i2) = Replace(arry(i2), """", "")
                    Next
                    i += 1
                End If
            Loop
            tFile.Close()
            tFile = Nothing
        Catch ex As Exception
            Throw
        Finally
            If System.Runtime.InteropServices.Marshal.IsComObject(fso) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(fso)
            fso = Nothing
        End Try
    End Function

    ''' <summary>CSVデータ数取得</summary>
    ''' <param name="csvFilePath">選択したFILE PATH</param>
    ''' <returns>空行以外の行数</returns>
    Public Function csvDataCnt(ByVal csvFilePath As String) As Long
        Dim fso As New Scripting.FileSystemObject
        Dim tFile As Scripting.TextStream
        Dim buffer As String = Nothing
        Dim lngCnt As Long = 0

        Try
            tFile = fso.OpenTextFile(csvFilePath)
            Do Until tFile.AtEndOfStream
                buffer = tFile.ReadLine
                ' Empty lines equal Nothing under VB string comparison and are not counted; a line
                ' of spaces is counted.
                If buffer <> Nothing Then
                    lngCnt += 1
                End If
            Loop
            tFile.Close()
            tFile = Nothing
            Return lngCnt
        Catch ex As Exception
            Throw
        Finally
            If System.Runtime.InteropServices.Marshal.IsComObject(fso) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(fso)
            fso = Nothing
        End Try
    End Function

    ''' <summary>コンボボックスの作成</summary>
    ''' <param name="cmbName">コンボボックスコントロール名</param>
    ''' <param name="csvArray">csvデータ格納配列</param>
    ''' <returns>処理結果</returns>
    ''' <remarks>listItem=Nothingは固定Itemなし</remarks>
    Public Function cmbSet(ByVal cmbName As ComboBox, ByRef csvArray() As String, Optional ByVal listItem As String = Nothing) As Boolean
        Dim i As Integer = 0
        Try
            With cmbName
            ' The list is rebuilt from scratch on each call.
            .Items.Clear()
            If listItem <> Nothing Then
                ' When a fixed item is given it becomes index 0 ahead of the CSV values, so
                ' SelectedIndex 0 selects it; otherwise the first array element is selected.
                .Items.Add(listItem)
            End If
                For i = LBound(csvArray) To UBound(csvArray)
                    .Items.Add(csvArray(i))
                Next
            ' Setting index 0 needs at least one item in the list.
            .SelectedIndex = 0
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>受領票レコード数をカウントする</summary>
    ''' <param name="FZ60ArrayList">集計対象arraylist</param>
    ''' <returns>network tab分の件数</returns>
    Public Function FZ60CNT(ByRef FZ60ArrayList As ArrayList) As Long
        FZ60CNT = 0
        Dim i As Long = 0
        Try
            For i = 0 To FZ60ArrayList.Count - 1 'oFZ60CNTの数だけ繰り返し
                ' Items are late-bound under Option Strict Off, so each element must expose
                ' FZ60050R; an empty list returns 0.
                FZ60CNT += FZ60ArrayList.Item(CInt(i)).FZ60050R '各FZ60のレコードの件数を足し合わせる。但し0件のときは考慮されない。
            Next
            FZ60CNT = FZ60CNT 'FZ60CNTそのもの
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>文字列のバイト数をカウントする</summary>
    ''' <param name="strChar">文字列</param>
    ''' <returns>byte数</returns>
    Public Function ByteCnt(ByVal strChar As String) As Integer
        Dim strByte() As Byte
        ByteCnt = 0
        Try
            If strChar <> Nothing Then
                ' Code page 932 counts a full-width character as two bytes and ASCII as one, so
                ' "アA" gives 3. Nothing or "" returns 0.
                strByte = System.Text.Encoding.GetEncoding(932).GetBytes(strChar)
                ByteCnt = strByte.Length
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 文字列を指定バイト数で切り出して返す
    ''' </summary>
    ''' <param name="strChar">変換文字列</param>
    ''' <param name="intStart">開始位置(バイト位置)</param>
    ''' <param name="intLength">開始位置からの長さ(0の場合最後まで)</param>
    ''' <returns>編集後文字列</returns>
    Public Function cvCharByte(ByVal strChar As String, ByVal intStart As Integer _
     , Optional ByVal intLength As Integer = 0) As String
        Dim byteChank() As Byte
        Dim encShiftJIS As System.Text.Encoding
        Dim str As String
        Dim rsltLength As Integer 'ｶｯﾄされた後の全長
        Dim rsltStart As Integer
        Dim readLength As Integer
        Try
            If strChar = Nothing Then
                cvCharByte = Nothing
                Exit Function
            End If
            '文字列長を求める
            rsltLength = Encoding.GetEncoding("Shift_JIS").GetByteCount(strChar) - intStart + 1
            ' A length of zero, or one past the end, is clamped to the remainder. "ABCDE" with
            ' intStart 2 and intLength 0 or 9 returns "BCDE"; with intLength 2 it returns "BC".
            If intLength = 0 OrElse intLength > rsltLength Then
                intLength = rsltLength
            End If
            'Shift-JISのEncodingオブジェクトを取得
            encShiftJIS = Encoding.GetEncoding("Shift-JIS")

            'バイト型配列に格納
            byteChank = CType(System.Array.CreateInstance(GetType(System.Byte), intLength), Byte())
            ' intStart - 1 turns the 1-based byte position into a 0-based array offset.
            Array.Copy(encShiftJIS.GetBytes(strChar), intStart - 1, byteChank, 0, intLength)
            ''ﾊﾞｲﾄ配列から文字列に変換する
            str = encShiftJIS.GetString(byteChank)
            ''ｶｯﾄした後の長さ
            rsltStart = Encoding.GetEncoding("Shift_JIS").GetByteCount(str)
            ' A trailing character with code 0 in the decoded text is dropped, and the function
            ' returns at once.
            If Asc(Right(str, 1)) = 0 Then
                '全角文字の途中で切ってしまったため一文字多くなってしまったとき
                '最後の一文字をカット
                cvCharByte = str.Substring(0, str.Length - 1)
                Exit Function
            End If
            ' '全角文字の終端がカットされる場合
            If intLength = rsltStart - 1 Then
                cvCharByte = str.Substring(0, str.Length - 1)
            Else
                cvCharByte = str
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>計算書開始日算出</summary>
    ''' <param name="nowDate">選択している日付</param>
    ''' <returns>前月の翌日</returns>
    Public Function startDate(ByVal nowDate As String) As String
        Dim wDate As String = Nothing
        Try
            ' Month arithmetic clamps to the month end. "2015/03/31" becomes 2015/02/28 and then
            ' 2015/03/01, while "2015/03/20" gives 2015/02/21. The text returned comes from VB's
            ' Date-to-String conversion.
            wDate = DateAdd("m", -1, nowDate)
            startDate = DateAdd("d", 1, wDate)
            Return startDate
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary> 項目追加計算書計算書集計範囲算出関数</summary>
    ''' <param name="strShime">締日(31日締の場合は末日を返す)</param>
    ''' <param name="ftoDateStart">開始年月日yyyy/mm/dd</param>
    ''' <param name="endDate">終了年月日yyyy/mm/dd</param>
    ''' <returns>集計終了日付</returns>
    Public Function calAdd(ByVal strShime As String, ByVal ftoDateStart As String, ByVal endDate As String) As String
        Dim sEndDate(), sFtoDate() As String
        sEndDate = New String() {}
        sFtoDate = New String() {}
        calAdd = Nothing
        Try
            ' Both dates are split on sMark. Element 1 is the month, compared as two-digit text
            ' such as "04", and element 0 is the year, so the dates must be zero-padded.
            sEndDate = Split(endDate, sMark)
            sFtoDate = Split(ftoDateStart, sMark)
            ' Days are added only when strShime equals lastDay. With a June start and a July end,
            ' endDate moves on one day.
            If sFtoDate(1) <> "02" Then
                '開始月が2月以外の場合
                If sFtoDate(1) = "04" _
                  Or sFtoDate(1) = "06" _
                  Or sFtoDate(1) = "09" _
                  Or sFtoDate(1) = "11" Then
                    '開始月が30日で終わる月の場合
                    If (sEndDate(1) = "01" _
                      Or sEndDate(1) = "03" _
                      Or sEndDate(1) = "05" _
                      Or sEndDate(1) = "07" _
                      Or sEndDate(1) = "08" _
                      Or sEndDate(1) = "10" _
                      Or sEndDate(1) = "12") _
                      And strShime = lastDay Then
                        '1日追加
                        calAdd = DateAdd("d", 1, endDate)
                    Else
                        calAdd = endDate
                    End If
                Else
                    calAdd = endDate
                End If
            ElseIf (sEndDate(1) = "01" _
              Or sEndDate(1) = "03" _
              Or sEndDate(1) = "05" _
              Or sEndDate(1) = "07" _
              Or sEndDate(1) = "08" _
              Or sEndDate(1) = "10" _
              Or sEndDate(1) = "12") _
              And strShime = lastDay Then
                '開始月が2月の場合
                If leapyear(CInt(sFtoDate(0))) = 29 Then
                    '閏年の場合は2日追加
                    calAdd = DateAdd("d", 2, endDate)
                Else
                    '閏年ではない場合は3日追加
                    calAdd = DateAdd("d", 3, endDate)
                End If
            ElseIf sEndDate(1) <> "02" Then
                ' This branch is reached for a February start and an end month that is neither
                ' February nor a 31-day month, which is 04, 06, 09 or 11. It adds one day in a
                ' leap start year and two days otherwise.
                If strShime = lastDay Then
                    If leapyear(CInt(sFtoDate(0))) = 29 Then
                        calAdd = DateAdd("d", 1, endDate)
                    Else
                        calAdd = DateAdd("d", 2, endDate)
                    End If
                Else
                    calAdd = endDate
                End If
            Else
                ' When both months are February the end date is returned unchanged, whatever
                ' strShime is.
                If strShime = lastDay Then
                    calAdd = endDate
                Else
                    calAdd = endDate
                End If
            End If
            ' Dates moved by DateAdd come back through VB's Date-to-String conversion; unchanged
            ' ones are returned exactly as passed.
            Return calAdd
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' 納品書、発注with伝票、請求書共通の金額計算
    ''' </summary>
    ''' <param name="Suryo">数量</param>
    ''' <param name="Tanka">単価</param>
    ''' <returns>金額</returns>
    '''<param name="str端数処理">0:伝区端数優先  1:四捨五入  2:切り捨て  3:切り上げ</param>
    Public Function kingakuCmp(ByVal Suryo As Single, ByVal Tanka As String, ByVal str端数処理 As String) As String
        Dim wKin, str端数 As String
        wKin = Nothing
        str端数 = Nothing
        Try
            ' Suryo is a Single, so only Tanka's check can fail; a non-numeric Tanka returns "0".
            If IsNumeric(Suryo) And IsNumeric(Tanka) Then
                ' The slip-class code from 金額端数 is read on every call, even when str端数処理 then
                ' overrides it.
                str端数 = 金額端数()
                ' " " and "000" defer to the slip-class code; any other value is used directly.
                If str端数処理 = " " Or str端数処理 = "000" Then '伝票区分優先の場合
                    If str端数 = "1" Then '四捨五入の場合(paraはセットされてくる値)VBではこちらが四捨五入となる。(四捨五入をFix(n+0.5)としてるため）
                        ' Format with "###,##0" rounds to whole units and adds thousands
                        ' separators, so 1234.4 gives "1,234".
                        wKin = Format(Suryo * CDbl(Tanka), "###,##0")
                    ElseIf str端数 = "2" Then '切り捨ての場合
                        ' Fix drops the fraction toward zero: 3 × "33.5" = 100.5 gives "100", and
                        ' -100.5 gives "-100".
                        wKin = Format(Fix(Suryo * CDbl(Tanka)), "###,##0")
                    ElseIf str端数 = "3" Then '端数処理が切り上げの場合
                        ' Adding 0.99 before Fix (subtracting it from a negative amount) raises only
                        ' fractions of 0.01 or more, so 10.005 becomes 10, not 11, and -4 stays -4.
                        ' The tax ceiling below works the same way.
                        wKin = Format(Fix(Suryo * CDbl(Tanka) + Math.Sign(Suryo * CDbl(Tanka)) * 0.99), "###,##0")
                    End If
                Else '伝票区分優先でない場合
                    If str端数処理 = "1" Then '四捨五入の場合(paraはセットされてくる値)VBではこちらが四捨五入となる。(四捨五入をFix(n+0.5)としてるため）
                        wKin = Format(Suryo * CDbl(Tanka), "###,##0")
                    ElseIf str端数処理 = "2" Then '切り捨ての場合
                        wKin = Format(Fix(Suryo * CDbl(Tanka)), "###,##0")
                    ElseIf str端数処理 = "3" Then '端数処理が切り上げの場合
                        wKin = Format(Fix(Suryo * CDbl(Tanka) + Math.Sign(Suryo * CDbl(Tanka)) * 0.99), "###,##0")
                    End If
                End If
            Else
                wKin = 0
            End If
            ' A rounding code other than 1, 2 or 3 in the chosen source leaves wKin as Nothing,
            ' and Nothing is returned.
            Return (wKin)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    '''再計算処理
    ''' </summary>
    ''' <returns>結果</returns>
    ''' <remarks>全ての売上、仕入金額で再計算</remarks>
    Public Function reCmp() As Boolean
        Dim intCnt As Integer = 0
        Dim strTemp As String = Nothing
        Try
            '検索するPageを取得
            If frmInpDen.DenTab.SelectedIndex = 0 Then '売上
                ' SelectedIndex 0 is the sales tab and any other index is treated as purchases.
                ' The tab's rounding text box supplies str端数処理 for every row.
                strTemp = frmInpDen.txt売上金額端数.Text
                intCnt = 1
                ' slipRowMax (10) is the row count. Rows 1 to 10 are found by control
                ' names such as "uriSu1" and "uriKin1", so every such name must exist on the page.
                Do Until intCnt > slipRowMax
                    ' Rows whose quantity or unit price is not numeric keep their old amount text.
                    ' The quantity text becomes a Single through the implicit conversion Option
                    ' Strict Off allows.
                    If IsNumeric(frmInpDen.uriPage.Controls("uriSu" & intCnt).Text) And _
                    IsNumeric(frmInpDen.uriPage.Controls("uriTanka" & intCnt).Text) Then
                        frmInpDen.uriPage.Controls("uriKin" & intCnt).Text _
                                = kingakuCmp(frmInpDen.uriPage.Controls("uriSu" & intCnt).Text, _
                                 frmInpDen.uriPage.Controls("uriTanka" & intCnt).Text, strTemp)
                    End If
                    intCnt += 1
                Loop
            Else
                '仕入
                strTemp = frmInpDen.txt仕入金額端数.Text
                ' The purchase rows follow the same rule with the shiSu, shiTanka and shiKin names
                ' on shiPage.
                intCnt = 1
                Do Until intCnt > slipRowMax
                    If IsNumeric(frmInpDen.shiPage.Controls("shiSu" & intCnt).Text) And _
                    IsNumeric(frmInpDen.shiPage.Controls("shiTanka" & intCnt).Text) Then
                        frmInpDen.shiPage.Controls("shiKin" & intCnt).Text _
                                = kingakuCmp(frmInpDen.shiPage.Controls("shiSu" & intCnt).Text, _
                                 frmInpDen.shiPage.Controls("shiTanka" & intCnt).Text, strTemp)
                    End If
                    intCnt += 1
                Loop
            End If
            ' True is returned whenever no exception is raised.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>消費税計算処理</summary>
    Public Function zeiKin(ByVal str税通知 As String, ByVal strDenDate As String, ByVal str税端数区分 As String, ByVal intPageNo As Integer _
                           , ByVal denDate As String) As Long
        ' lngZeibetu holds two taxable bases and is passed to kazeiKin; dblZeiritu holds the two
        ' matching rates. Both start at 0.
        Dim lngZeibetu(1) As Long
        Dim dblZeiritu(1) As Double  '消費税率:500 と入る　実質は5%処理と同じで5%になる　256で割ると2%になる 　単一税率では消費税率が入り配列は0のところのみ使われる。
        'FC00180Z 消費税通知方法 
        '       Z  ： 納品伝票と併用
        '       " "： 消費税行を使用
        '       1  ： 消費税行を使用
        'FC00200Z 消費税端数区分
        '       1  ： 四捨五入
        '       2  ： 切捨
        '       3  ： 切上
        ' denDate = 伝票の日付
        'FC00210Z 旧消費税適用開始日
        'FC00220Z 旧消費税率
        'FC00230Z 旧消費税率２
        'FC00250Z 現在消費税適用開始日
        'FC00260Z 現在消費税率
        'FC00270Z 現在消費税率2

        Try
            '消費税処理
            If kazeiKin(lngZeibetu, intPageNo, denDate) Then
                '消費税率処理
                If IsDate(FC00250Z) And FC00260Z <> 0 And strDenDate >= FC00250Z Then '上記以外で、消費税適用開始日????/??/?? 　　消費税率0.?? のみ入ってない場合
                    ' Rates are set only when kazeiKin returns True; otherwise both stay 0 and
                    ' every branch below yields 0 tax. Start dates are compared with strDenDate as
                    ' text, so both need the same yyyy/mm/dd form. The current rate is tried
                    ' before the old one.
                    dblZeiritu(0) = FC00260Z / 100   '     現在消費税率（500) 　→　　消費税率()
                    dblZeiritu(1) = FC00270Z / 100   '     現在消費税率2 →　　消費税率2()    
                ElseIf IsDate(FC00210Z) And FC00220Z <> 0 And strDenDate >= FC00210Z Then '上記以外で、旧消費税適用開始日????/??/?? 　旧消費税率0.?? のみ入ってない場合
                    dblZeiritu(0) = FC00220Z / 100   '     　旧消費税率（500) 　→　　消費税率()
                    dblZeiritu(1) = FC00230Z / 100   '     　旧消費税率2 →　　消費税率2()    
                Else
                    ' The fixed fallback sets only the first rate; the second stays 0, so the
                    ' second base adds no tax in that case.
                    If strDenDate >= "2014/04/01" Then
                        dblZeiritu(0) = 0.08
                    Else
                        dblZeiritu(0) = 0.05
                    End If
                End If
            End If
            '消費税合計に代入
            If (str税通知 = "1" Or (str税通知 = " " And FC00180Z = "1")) Then
                ' Tax is worked out only when str税通知 is "1", or " " with FC00180Z equal to "1";
                ' otherwise zeiKin returns its default 0.
                If str税端数区分 = " " Or str税端数区分 = "000" Then '伝区指定
                    If FC00200Z = "1" Then 'VB6では・・・で　1＝四捨五入 2＝切捨 3＝切上げ
                        ' Each base is rounded on its own and the two results are summed. A base
                        ' of 1001 at 0.08 is 80.08, which gives 80 here, 80 when truncated and 81
                        ' when raised.
                        zeiKin = CLng(Fix(lngZeibetu(0) * dblZeiritu(0) + 0.5) + Fix(lngZeibetu(1) * dblZeiritu(1) + 0.5))
                    ElseIf FC00200Z = "2" Then
                        zeiKin = CLng(Fix(lngZeibetu(0) * dblZeiritu(0)) + Fix(lngZeibetu(1) * dblZeiritu(1)))
                    ElseIf FC00200Z = "3" Then
                        zeiKin = CLng(Fix(lngZeibetu(0) * dblZeiritu(0) + Math.Sign(lngZeibetu(0)) * 0.99) + Fix(lngZeibetu(1) * dblZeiritu(1) + Math.Sign(lngZeibetu(1)) * 0.99))
                    End If
                Else
                    If str税端数区分 = "1" Then  'VB画面では1=伝区　2=四捨五入 3=切捨 4=切上げ で　VB6では・・・で　1＝四捨五入 2＝切捨 3＝切上げ
                        zeiKin = CLng(Fix(lngZeibetu(0) * dblZeiritu(0) + 0.5) + Fix(lngZeibetu(1) * dblZeiritu(1) + 0.5))
                    ElseIf str税端数区分 = "2" Then
                        zeiKin = CLng(Fix(lngZeibetu(0) * dblZeiritu(0)) + Fix(lngZeibetu(1) * dblZeiritu(1)))
                    ElseIf str税端数区分 = "3" Then
                        ' A rounding code not listed in either branch leaves zeiKin at 0.
                        zeiKin = CLng(Fix(lngZeibetu(0) * dblZeiritu(0) + Math.Sign(lngZeibetu(0)) * 0.99) + Fix(lngZeibetu(1) * dblZeiritu(1) + Math.Sign(lngZeibetu(1)) * 0.99))
                    End If
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

End Module
