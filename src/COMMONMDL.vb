' Shared helpers for the data-entry forms: INI access through the private-profile API, error
' reporting that logs and then ends the process, path joining, and a login check. For the login
' check, GetWebFile returns raw bytes, cvByteToString turns them into Shift_JIS lines, and
' loginDataCheck scans those lines for a user ID. The date helpers (cnvReki, cnvSeireki, reKi,
' rCnv, genGo) take their mode, year offset and prefix from the public fields FC00040Z, FC00050Z
' and FC00060Z, so those fields must be set before any conversion runs. The clear routines reset
' fixed, numbered control sets on the shared frmInpDen form. fromToShime works out a closing
' period from one date.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports Scripting
Imports System.Runtime.InteropServices
Imports System.IO
Imports adodbfunc.DBFDBOPN
Imports System.Net
Imports FBReportAx
Imports System.Text


Partial Module COMMONMDL
    '***************************************************************************************************************
    '   Module name     : COMMONMDL
    '   Purpose         : Module for Common Action of each Form
    '***************************************************************************************************************

    Public Const SC_CLOSE As Long = &HF060
    Public Const MF_BYCOMMAND As Long = &H0
    Public blnSearchFlag As Boolean 'MOD 2010.02.15

    ''' <summary>
    ''' These constants hold the numeric values of the Excel constants of the same names.
    ''' xlPageBreakManual and xlManual share -4135.
    ''' </summary>
    Public Const xlLandscape = 2
    Public Const xlCenter = -4108
    Public Const xlRight = -4152
    Public Const xlLeft = -4131
    Public Const xlPageBreakManual = -4135
    Public Const xlContinuous = 1
    Public Const xlThin = 2
    Public Const xlEdgeLeft = 7
    Public Const xlEdgeTop = 8
    Public Const xlEdgeBottom = 9
    Public Const xlManual = -4135
    Public Const xlPie = 5
    Public Const xlColumnClustered = 51
    Public Const xlConeBarClustered = 102
    Public Const xlLineMarkers = 65

    Public SaveDenDate(1) As String  '単価割戻•汎用元計表 2013.11.12
    ''' <summary>
    ''' Each Save array is sized 2 by 10, so indices run 0..1 by 0..9: two sets of ten entries, with
    ''' one date per set in SaveDenDate.
    ''' </summary>
    Public SaveSyCode(1, 9) As String
    Public SaveSu(1, 9) As Single
    Public SaveTanka(1, 9) As Single
    Public SaveGenka(1, 9) As Single
    Public SaveKin(1, 9) As Long
    ''' <summary>日付マーク</summary>
    ''' <remarks>コンマや/、-、マークを定数設定</remarks>
    Public sMark As String = "/"
    ''' <summary>
    ''' Index is the month number minus one, so setMonth(0) is "01" and setMonth(11) is "12".
    ''' </summary>
    Public setMonth() As String = New String() {"01", "02", "03", _
                                           "04", "05", "06", _
                                           "07", "08", "09", _
                                           "10", "11", "12"}

    Public 取引先Array As New ArrayList
    Public 担当者Data As New ArrayList
    Public 担当者ExistCheckData As New ArrayList
    Public 分類ExistCheckData As New ArrayList

    ''' <summary>
    ''' SC_CLOSE and MF_BYCOMMAND are the Win32 values that let RemoveMenu address the Close command
    ''' in the menu returned by GetSystemMenu by its command ID, not by its position.
    ''' </summary>
    Public Declare Function GetSystemMenu Lib "user32.dll" _
            (ByVal hwnd As IntPtr, _
            ByVal bRevert As Integer) As IntPtr

    Public Declare Function RemoveMenu Lib "user32.dll" _
            (ByVal hMenu As IntPtr, _
            ByVal nPosition As Integer, _
            ByVal wFlags As Integer) As Long

    ' WritePrivateProfileString / GetPrivateProfileString (kernel32) come from the managed
    ' replacement in stubs/ (PrivateProfile), which fills the returned buffer as the API does.
    ''' <summary>INIファイルの読込み</summary>
    ''' <param name="SecName">Section名</param>
    ''' <param name="KeyName">Key名</param>
    ''' <param name="DefValue">初期設定値</param>
    ''' <param name="Filename">対象ファイル</param>
    ''' <remarks>カスタムトリムを行っている</remarks>
    Public Function IniFileRead(ByVal SecName As String, _
                                ByVal KeyName As String, _
                                ByVal DefValue As String, _
                                ByVal Filename As String) As String
        Dim ret As Integer
        Dim tmp As String
        Dim retStr As String
        ' The 255-space buffer caps what can be read; a longer value comes back truncated to fit
        ' the buffer.
        tmp = Space(255)
        ret = GetPrivateProfileString(SecName, KeyName, DefValue, tmp, Len(tmp), Filename)
        ' The API writes the value followed by a null character, so the text up to the first
        ' vbNullChar is the result. For example, "ABC" gives the buffer "ABC" & vbNullChar &
        ' spaces; InStr returns 4, and Left takes 3 characters. When the key is missing, DefValue
        ' is what gets copied.
        retStr = Left(tmp, InStr(tmp, vbNullChar) - 1)
        Return retStr
    End Function
    ''' <summary>INIファイルの書込み</summary>
    ''' <param name="SecName">Section名</param>
    ''' <param name="KeyName">Key名</param>
    ''' <param name="Param">初期設定値</param>
    ''' <param name="Filename">対象ファイル</param>
    ''' <remarks>API(WritePrivateProfileString)説明</remarks>
    Public Sub IniFileWrite(ByVal SecName As String, _
                            ByVal KeyName As String, _
                            ByVal Param As String, _
                            ByVal Filename As String)
        Dim ret As Integer
        ' The API result is stored but not returned, so callers get no success indication.
        ret = WritePrivateProfileString(SecName, KeyName, Param, Filename)
    End Sub
    ''' <summary>Exception時の処理</summary>
    ''' <param name="errMsg">エラーメッセージ内容</param>
    ''' <param name="errDescription">詳細記述</param>
    ''' <remarks>Exception専用</remarks>
    Public Sub errProc(ByVal errMsg As String, ByVal errDescription As String)
        ' In VB an empty string compares equal to Nothing, so the dialog, the log entry and the
        ' shutdown happen only when at least one argument has text.
        If errMsg <> Nothing Or errDescription <> Nothing Then
            MsgBox(errDescription, MsgBoxStyle.Exclamation, errMsg)
            ' The log is written before End, because End stops the process at once; a caller never
            ' continues past errProc when it reports something.
            Call errLog_Write(errMsg, errDescription)
            End
        End If
    End Sub
    ''' <summary>エラーのログ書込み</summary>
    ''' <param name="errMsg">エラーメッセージ内容</param>
    ''' <param name="errDescription">詳細記述</param>
    ''' <remarks>システム内でエラーが発生した場合のログ記録</remarks>
    Private Sub errLog_Write(ByVal errMsg As String, ByVal errDescription As String)
        '2分岐してテキストファイルを検索する
        On Error Resume Next
        ' On Error Resume Next at the top of this routine means any failure while creating,
        ' opening or writing the log is skipped silently, so logging can never raise a second
        ' error inside errProc.
        Dim FSO1 As New FileSystemObject
        Dim f As TextStream
        If FSO1.FileExists(FETCHCLS.GetAppPath & "\err.Log") = False Then
            f = FSO1.CreateTextFile(FETCHCLS.GetAppPath & "\err.Log", True)
            f.Close()
        End If
        ' Mode 8 is FileSystemObject's ForAppending, so each call adds a line to err.Log in the
        ' application folder; the file is created empty first if absent.
        f = FSO1.OpenTextFile(FETCHCLS.GetAppPath & "\err.Log", 8) 'ForAppending = 8
        With f
            ' Each entry is "timestamp:errMsg:errDescription". The timestamp uses the current
            ' culture's date format.
            .WriteLine(System.DateTime.Now & ":" & errMsg & ":" & errDescription)
        End With
        f.Close()
        f = Nothing
        FSO1 = Nothing
    End Sub

    ''' <summary>パスとファイル名を連結する</summary>
    ''' <param name="strPath">フォルダパス</param>
    ''' <param name="strFileName">ファイル名</param>
    ''' <returns>連結したパス</returns>
    Public Function filePathName(ByVal strPath As String, ByVal strFileName As String) As String
        Dim retPath As String = Nothing
        Try
            ' A separator is added only when missing: "C:\data" and "a.csv" give "C:\data\a.csv",
            ' and "C:\data\" gives the same. An empty path yields "\a.csv".
            If Right(strPath, 1) = "\" Then
                retPath = strPath & strFileName
            Else
                retPath = strPath & "\" & strFileName
            End If
            Return retPath
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>ユーザーIDがCSVデータに存在するかの問い合わせ</summary>
    ''' <param name="usrId">ユーザーID</param>
    ''' <param name="csvData">CSVの各行</param>
    ''' <returns>if: 存在する : true</returns>
    Public Function loginDataCheck(ByVal usrId As String, ByVal csvData() As String) As Boolean
        Dim ret As Boolean
        Dim lineData As String
        Try
            For Each lineData In csvData
                ' Only usrId is trimmed; each line must equal it exactly, so a line with
                ' surrounding spaces or extra CSV columns does not match. A blank usrId matches an
                ' empty line, such as the empty element Split leaves after a final CRLF. A Nothing
                ' array throws, and the exception is rethrown.
                If lineData = Trim(usrId) Then
                    ret = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
        Return ret
    End Function

    ''' <summary>バイトデータを行単位の文字列配列に変換する</summary>
    ''' <param name="byteData">Shift_JISのバイトデータ</param>
    ''' <param name="csvData">行単位の文字列</param>
    Public Sub cvByteToString(ByVal byteData() As Byte, ByRef csvData() As String)
        Dim strData As String = Nothing
        Try
            ' Code page 932 is Shift_JIS, so the bytes must be in that encoding for Japanese text
            ' to decode correctly.
            strData = Encoding.GetEncoding(932).GetString(byteData)
            ' Only CRLF separates lines; LF-only data comes back as a single element. csvData is
            ' replaced through ByRef.
            csvData = Split(strData, vbCrLf)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>Web上のファイルを取得する</summary>
    ''' <param name="url">取得先URL</param>
    ''' <returns>取得したバイトデータ</returns>
    Public Function GetWebFile(ByVal url As String) As Byte()
        Dim res As WebResponse
        Dim st As Stream = Nothing
        res = Nothing
        Try
            Dim buf(), retData() As Byte
            Dim readSize As Integer
            Dim req As WebRequest
            Dim pos As Integer
            Dim reqUri As New Uri(url)
            retData = New Byte() {}
            ' The cast to HttpWebRequest throws for URL schemes that do not create an HTTP
            ' request, so only http or https URLs work here.
            req = CType(WebRequest.Create(url), HttpWebRequest)
            CType(req, HttpWebRequest).UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows XP)"
            CType(req, HttpWebRequest).Headers.Add("Accept-Language", "ja")
            res = req.GetResponse()
            st = res.GetResponseStream()
            pos = 0
            Do
                ' Data is read in chunks of up to 102400 bytes; Read may return fewer bytes at any
                ' point, and 0 marks the end of the stream.
                buf = New Byte(102399) {}
                readSize = st.Read(buf, 0, buf.Length)
                If readSize > 0 Then
                    ' retData grows to exactly pos + readSize. Because CopyTo copies the whole
                    ' source array, buf is first cut down to readSize. Trace for 150000 bytes read
                    ' as 102400 then 47600: retData grows to 102400 and is filled at 0; then it
                    ' grows to 150000, buf shrinks to 47600 and is copied at 102400; the next read
                    ' returns 0 and ends the loop.
                    ReDim Preserve retData(pos + readSize - 1)
                    If readSize <> buf.Length Then
                        ReDim Preserve buf(readSize - 1)
                    End If
                    buf.CopyTo(retData, pos)
                    pos += readSize
                End If
            Loop While readSize > 0
            Return retData
        Catch ex As Exception
            Throw ex
        Finally
            ' The stream and the response are closed on both success and failure.
            If Not st Is Nothing Then
                st.Close()
                st = Nothing
            End If
            If Not res Is Nothing Then
                res.Close()
                res = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' reKi treats "1" as the mode where dates pass through unchanged; any other value, Nothing
    ''' included, makes the conversion helpers apply the offset and prefix.
    ''' </summary>
    Public FC00040Z As String      '過去方式   '1:令和　2:西暦
    ''' <summary>
    ''' rCnv returns this text and the converters pass it to CInt or CDbl, so it must be numeric.
    ''' </summary>
    Public FC00050Z As String      '右へ移す個数
    ''' <summary>
    ''' genGo returns this as the prefix that cnvReki adds and both converters strip.
    ''' </summary>
    Public FC00060Z As String      '下へ移す文
    Public FC00070R As String      '売上 画面設定数
    Public FC00080R As String      '仕入 画面設定数
    Public FC00090R As String      '入金 画面設定数
    Public FC00100R As String      '支払 画面設定数
    Public FC00110R As String      '売上 File設定数
    Public FC00120R As String      '仕入 File設定数
    Public FC00130R As String      '入金 File設定数
    Public FC00140R As String      '支払 file設定数
    Public FC00150R As String      '出庫 File設定数
    Public FC00160R As String      '入庫 File設定数
    Public FC00170R As String      '登録 File設定数
    Public FC00180Z As String      '得意先 売上通知書 

    Public FC00190Z As Single      '得意先 売上通知書 
    Public FC00200Z As String      '下へ移す文 ''ADD 2011.03.15
    Public FC00210Z As String      '得意先 月次推移表
    Public FC00220Z As Single      '得意先 月次推移表  せんい部分
    Public FC00230Z As Single      '得意先 月次推移表  消費税
    Public FC00240K As String      '得意先 月次推移表  Exel関数用
    Public FC00250Z As String      '得意先 年間推移表
    Public FC00260Z As Single      '得意先 年間推移表  せんい部分
    Public FC00270Z As Single      '得意先 年間推移表  消費税
    Public FC00280Z As String      '仕入先 仕入通知書
    Public FC00290Z As String      '仕入先 仕入通知書
    Public FC00300Z As String      '仕入先　月次推移表
    Public FC00310Z As String      '仕入先　月次推移表  消費税
    Public FC00320Z As String      '得意先 年間推移表  Exel関数用

    Public chkTr As Boolean        '(印刷用)得意先用品名以外はスキップ※ 2010.05.02
    Public chkSy As Boolean        '(印刷用)得意先用品名以外はスキップ２ 2015.09.01
    Public selTr As Integer        '(印刷用)得意先キー用品名以外はスキップ　　　　 2015.09.01
    Public selSy As Integer        '(印刷用)仕入先キー用品名以外はスキップ         2015.10.01

    Public blnPassRet As Boolean 'リターンキーをタブキーにして移動させる為

    ''' <summary>1、または2の過去表現切分けする</summary>
    ''' <param name="accDate">Cmbの選択値</param>
    ''' <returns>if: 2:Seireki else .. : 1:reki></returns>
    ''' <remarks></remarks>
    Public Function cnvReki(ByVal accDate As String) As String
        Dim lamS() As String = New String() {}
        Dim retS As String = Nothing

        Try
            ' In mode "1" the input is returned as is. Otherwise the prefix is removed, the date
            ' is split on sMark, and the offset is subtracted from the first part only.
            If reKi() = True Then
                retS = accDate
            Else
                lamS = Split(Replace(accDate, genGo, ""), sMark)

                If UBound(lamS) = 2 Then
                    ' Example with prefix "G" and offset "2000": "2021/05/31" splits into 2021,
                    ' 05, 31; 2021-2000 gives "21", so the result is "G21/05/31". Because the year
                    ' passes through CDbl, leading zeros in it are dropped.
                    retS = genGo & _
                            CStr(CDbl(lamS(0)) - CInt(rCnv())) & sMark & _
                            lamS(1) & sMark & _
                            lamS(2)
                Else
                    ' A two-part value such as "2021/05" becomes "G21/05". An input without any
                    ' sMark has only one element, so lamS(1) throws, and the exception is
                    ' rethrown.
                    retS = genGo & _
                            CStr(CDbl(lamS(0)) - CInt(rCnv())) & sMark & _
                            lamS(1)
                End If

            End If
            Return retS
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>1、または2の過去表現切分けする</summary>
    ''' <param name="accDate">文字列</param>
    ''' <returns>if: 2000表記前提 このメソッドの前に1,2の分岐はしていること</returns>
    ''' <remarks>貸金等の利息計算に使用</remarks>
    Public Function cnvSeireki(ByVal accDate As String) As String
        Dim accD() As String = New String() {}
        Dim retS As String = Nothing
        Dim yearS As String
        Try
            ' Nothing and "" both count as empty here and return Nothing.
            If accDate = Nothing Then
                retS = Nothing
            Else
                If reKi() = True Then
                    retS = accDate
                Else
                    ' A value whose first four characters are numeric, such as "2021/05/31", is
                    ' taken as already in full-year form and returned unchanged, so calling this
                    ' twice gives the same result.
                    If IsNumeric(Left(accDate, 4)) = True Then
                        retS = accDate
                    Else
                        accD = Split(accDate, sMark)
                        yearS = Replace(accD(0), genGo, "")
                        If UBound(accD) = 2 Then
                            ' Reverse of cnvReki. With prefix "G" and offset "2000", "G21/05/31"
                            ' splits into G21, 05, 31; the prefix is stripped to "21", and 21+2000
                            ' gives "2021/05/31".
                            retS = CStr(CInt(yearS) + CInt(rCnv())) & _
                                                        sMark & accD(1) & _
                                                        sMark & accD(2)
                        Else
                            retS = CStr(CInt(yearS) + CInt(rCnv())) & sMark & accD(1)
                        End If

                    End If
                End If
            End If
            Return retS
        Catch ex As Exception
            Throw
        End Try
    End Function

    '1:Reki  2:Seireki
    ''' <summary>過去方式が1(Reki)かの問い合わせ</summary>
    ''' <returns>if: 1(Reki) else: 2(Seireki)</returns>
    ''' <remarks></remarks>
    Public Function reKi() As Boolean
        Try
            ' A value other than "1" or "2" reaches End Function, and the function then returns
            ' the Boolean default False, so callers treat it like "2".
            If FC00040Z = "1" Then '1:Reki  2:Seireki
                Return True
            ElseIf FC00040Z = "2" Then
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>高性能時の変換数を返す</summary>
    ''' <returns>iniファイルからの値を返す</returns>
    ''' <remarks>通常カズ_令和など</remarks>
    Public Function rCnv() As String
        Dim rStr As String = Nothing
        Try
            ' The value is returned as text; the callers convert it to a number.
            rStr = FC00050Z
            Return rStr
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>頭に付ける文字列を返す</summary>
    ''' <returns>ex: 令和</returns>
    Public Function genGo() As String
        Dim gStr As String = Nothing

        Try
            gStr = FC00060Z
            Return gStr
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>税区分のものかの問い合わせ</summary>
    ''' <param name="sycode">品名の頭文字を選択</param>
    ''' <returns>if: ZEICODEなら : true</returns>
    ''' <remarks></remarks>
    Public Function isZei(ByVal sycode As String) As Boolean
        Try
            ' The comparison is exact and case-sensitive with no trimming, so "ZEICODE" or "
            ' zeicode" return False.
            If sycode = "zeicode" Then '品目データの頭文字
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>当月から1年分をセット</summary>
    ''' <param name="mArray">１年分の月を返す</param>
    ''' <returns>if-Catch: T/F</returns>
    ''' <remarks></remarks>
    Public Function monthSet(ByRef mArray() As String) As Boolean
        Dim Q As Integer = 0

        Dim getMonth As Integer = 0
        Dim start, nowdate As Date
        Dim wStr(), wgStr() As String
        wStr = New String() {} : wgStr = New String() {}

        Try
            ' Today's date is turned into a string in the current culture and split on sMark, so
            ' the month is taken from wStr(1) only when that format puts the month second and uses
            ' sMark as its separator.
            wStr = Split(Date.Today, sMark)
            ' start moves back getMonth months from today. For example, a keiM result of 3 gives
            ' getMonth 2, so in May the sequence begins with March.
            getMonth = keiM(wStr(1)) - 1
            start = DateAdd("m", getMonth * -1, Date.Today)
            ' mArray must already hold at least 12 elements; each gets the month part of start
            ' plus Q months, for Q = 0 to 11.
            For Q = 0 To 11
                nowdate = DateAdd("m", Q, start)
                wgStr = Split(nowdate, sMark)
                mArray(Q) = wgStr(1)
            Next
            Return True
        Catch ex As Exception
            ' Unlike the other helpers, any exception, including a too-small array, is reported by
            ' returning False, not rethrown.
            Return False
        End Try
    End Function
    ''' <summary>NULL値なら""を代入</summary>
    ''' <param name="inpChar">検査文字列</param>
    ''' <returns>if-Catch: Null or 文字列</returns>
    Public Function setChar(ByVal inpChar As String) As String
        Dim chkStr As String = Nothing

        Try
            ' Nothing or "" becomes a single space, while text made only of spaces is not equal to
            ' Nothing and trims to "".
            If inpChar = Nothing Then
                chkStr = " "
            Else
                chkStr = Trim(inpChar)
            End If
            Return chkStr
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>プロパティクラスを削除し、Nothing値を代入</summary>
    ''' <param name="UnSetObj">オブジェクトクラス</param>
    Public Sub UnSetClass(UnSetObj As Object)
        If Not UnSetObj Is Nothing Then
            UnSetObj = Nothing
        End If
    End Sub
    ''' <summary>売上画面クリア</summary>
    ''' <param name="clrSw">オプショナル: True: 会社を拾い直す False: 0</param>
    ''' <returns>Bool</returns>
    Public Function urifrmClear(Optional clrSw As Boolean = False) As Boolean
        Dim Q As Integer = 0

        Try
            With frmInpDen
                ' The partner header fields and the staff combo are cleared only when clrSw is
                ' True; the ten detail rows and the totals below are always cleared.
                If clrSw = True Then
                    .txtTrCode.Text = Nothing
                    .txtTrName.Text = Nothing
                    .txtTrAdr.Text = Nothing
                    .txtTrShime.Text = Nothing
                    .txtTrYaku.Text = Nothing
                    .txtTrZei.Text = Nothing
                    .cmbTanto.SelectedIndex = -1

                End If

                ' Controls are found by name built from a prefix and row number 1 to 10, so
                ' uriPage must contain each named control; a missing name returns Nothing, and
                ' setting its Text throws.
                For Q = 1 To 10
                    With .uriPage
                        .Controls("uriSyCode" & Q).Text = Nothing
                        .Controls("uriSyName" & Q).Text = Nothing
                        .Controls("uriKikaku" & Q).Text = Nothing
                        .Controls("uriSu" & Q).Text = Nothing
                        .Controls("uriTan" & Q).Text = Nothing
                        .Controls("uriTanKa" & Q).Text = Nothing   '2010.06.07 ADD
                        .Controls("uriGenka" & Q).Text = Nothing
                        .Controls("uriKin" & Q).Text = Nothing
                        .Controls("uriZei" & Q).Text = Nothing
                        .Controls("uriTana" & Q).Text = Nothing
                    End With
                Next

                .uriBikoh.Text = Nothing
                .uriSkei.Text = Nothing
                .uriZei.Text = Nothing
                .uriGkei.Text = Nothing
                .txt売上税端数.Text = Nothing
                .txt売上税率.Text = Nothing
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>入金画面クリア</summary>
    ''' <param name="clrSw">オプショナル: True: 会社を拾い直す False: 0</param>
    ''' <returns>Bool</returns>
    Public Function nyufrmClear(Optional clrSw As Boolean = False) As Boolean
        Dim Q As Integer = 0

        Try
            With frmInpDen
                If clrSw = True Then
                    .txtTrCode.Text = Nothing
                    .txtTrName.Text = Nothing
                    .txtTrAdr.Text = Nothing
                    .txtTrShime.Text = Nothing
                    .txtTrYaku.Text = Nothing
                    .txtTrZei.Text = Nothing
                    .cmbTanto.SelectedIndex = -1
                End If

                ' Eight rows are reset; the amount boxes get 0, which shows as "0" under Option
                ' Strict Off, not an empty box.
                For Q = 1 To 8 'MOD 2010.05.02 6 -> 8
                    With .nyuPage
                        .Controls("nyuBikoh" & Q).Text = Nothing
                        .Controls("nyuKin" & Q).Text = 0
                    End With
                Next
                With .nyuGp
                    .Controls("nyuTgDate").Text = Nothing
                    .Controls("nyuTgNo").Text = Nothing
                    .Controls("nyuTgBkName").Text = Nothing
                End With
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>支払グループ画面クリア</summary>
    ''' <param name="clrSw">オプショナル: True: 会社を拾い直す False: 0</param>
    ''' <returns>Bool</returns>
    Public Function shifrmClear(Optional clrSw As Boolean = False) As Boolean
        Dim Q As Integer = 0
        Try
            With frmInpDen
                ' This header reset leaves cmbTanto unchanged; the detail loop below covers ten
                ' rows on shiPage.
                If clrSw = True Then
                    .txtTrCode.Text = Nothing
                    .txtTrName.Text = Nothing
                    .txtTrAdr.Text = Nothing
                    .txtTrShime.Text = Nothing
                    .txtTrYaku.Text = Nothing
                    .txtTrZei.Text = Nothing
                End If
                For Q = 1 To 10
                    With .shiPage
                        .Controls("shiSyCode" & Q).Text = Nothing
                        .Controls("shiSyName" & Q).Text = Nothing
                        .Controls("shiKikaku" & Q).Text = Nothing
                        .Controls("shiSu" & Q).Text = Nothing
                        .Controls("shiTan" & Q).Text = Nothing
                        .Controls("shiTanKa" & Q).Text = Nothing   '2010.06.07 ADD
                        .Controls("shiKin" & Q).Text = Nothing
                        .Controls("shiZei" & Q).Text = Nothing
                        .Controls("shiTana" & Q).Text = Nothing
                    End With
                Next
                .shiBikoh.Text = Nothing
                .shiSkei.Text = Nothing
                .shiZei.Text = Nothing
                .shiGkei.Text = Nothing
                .txt仕入税率.Text = Nothing '2015.10.01

            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>払い出し・受け入れグループ画面クリア</summary>
    ''' <param name="clrSw">オプショナル: True: 会社を拾い直す False: 0</param>
    ''' <returns>Bool</returns>
    Public Function harfrmClear(Optional ByVal clrSw As Object = False) As Boolean
        Dim Q As Integer = 0


        Try
            With frmInpDen

                ' clrSw is Object, so this comparison is late-bound under Option Strict Off;
                ' passing a Boolean keeps the behavior predictable.
                If clrSw = True Then
                    .txtTrCode.Text = Nothing
                    .txtTrName.Text = Nothing
                    .txtTrAdr.Text = Nothing
                    .txtTrShime.Text = Nothing
                    .txtTrYaku.Text = Nothing
                    .txtTrZei.Text = Nothing
                End If

                For Q = 1 To 8
                    With frmInpDen.harPage
                        .Controls("harBikoh" & Q).Text = Nothing
                        .Controls("harKin" & Q).Text = 0
                    End With
                Next
                With .harGp
                    .Controls("harTgDate").Text = Nothing
                    .Controls("harTgNo").Text = Nothing
                    .Controls("harTgBkName").Text = Nothing
                End With
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>売上日付カーソル時、伝票番号帯を設定する</summary>
    ''' <returns>if: 番号が-1の場合False</returns>
    Public Function denNoDisp() As Boolean
        Dim inpDenNo As Long
        ' GetDenNo is given the index of the selected DenTab page and returns -1 when there is no
        ' number to show.
        inpDenNo = FETCHCLS.GetDenNo(frmInpDen.DenTab.SelectedIndex)
        Try
            If inpDenNo <> -1 Then
                ' D10 pads with zeros to ten digits, so 123 is shown as "0000000123".
                frmInpDen.txtDenNo.Text = String.Format("{0:D10}", inpDenNo)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>値は月日繰り入れする構造体</summary>
    ''' <remarks></remarks>
    Public Structure fromToDate
        Dim tantouName As String
        Dim startDay As String
        Dim endDay As String
    End Structure
    ''' <summary>fromTo日付計算</summary>
    ''' <param name="inpDate">ex: 21/05/31など</param>
    ''' <param name="ftoDay">繰り入れする構造体</param>
    ''' <returns>if: Catch: T/F</returns>
    ''' <remarks>○月日-前月の末日</remarks>
    Public Function fromToShime(ByVal inpDate As String, ByRef ftoDay As fromToDate) As Boolean
        Dim lastDate() As String = New String() {} '2010.04.28 ADD
        Dim spDate() As String = New String() {}

        Try
            ' The table gives each month's last day, indexed by month minus one: "30" for April,
            ' June, September and November, and lastDay for the other months except February.
            lastDate = New String() {lastDay, "29", lastDay, "30", lastDay, "30", _
                                     lastDay, lastDay, "30", lastDay, "30", lastDay}
            spDate = Split(inpDate, sMark)

            ' The February slot is always overwritten with leapyear's result for the year part, so
            ' the "29" written above is never used.
            lastDate(1) = leapyear(spDate(0)) '2010.04.28 ADD

            ' When the day part equals lastDay, the period is that whole month. For example, April
            ' gives startDay year/04/01 and endDay year/04/30 from the table, with the input's
            ' year text kept as is.
            If Right(inpDate, 2) = lastDay Then
                ftoDay.startDay = spDate(0) & sMark
                ftoDay.startDay += spDate(1) & sMark
                ftoDay.startDay += "01"

                ftoDay.endDay = spDate(0) & sMark
                ftoDay.endDay += spDate(1) & sMark
                ftoDay.endDay += lastDate(CInt(spDate(1)) - 1)
            Else '2010.04.28 MOD '2010.04.05 ADD
                ' Otherwise the period runs from the day after the same day one month earlier up
                ' to the input. For example, 2021/05/20 gives 2021/04/21 to 2021/05/20. These
                ' dates are parsed and written back in the current culture's format, unlike the
                ' branch above, which keeps the input's own text.
                ftoDay.startDay = DateAdd("m", -1, inpDate)
                ftoDay.startDay = DateAdd("d", 1, ftoDay.startDay)
                ftoDay.endDay = inpDate
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

End Module
