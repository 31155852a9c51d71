' Looks up customer, supplier and product master records by key and copies them into the row
' controls of the voucher tab selected in DenTab (0 sales, 1 receipt, 2 purchase, any other value
' payout). Controls are found by a name prefix joined to a row number, so "uriSyCode" with row 3
' means the control "uriSyCode3". fetchTkData and fetchSyData fill ByRef info structures from the
' first record FETCHCLS returns, and SyDataSet then writes a filled syInfo into one row.
' SaveSyCode and SaveSu are shared arrays: the first index is 0 for sales and 1 for purchase, and
' the second index is the row number minus one. Every method rethrows any exception unchanged to
' its caller.
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    '******************************************************************************
    '　処理概要：商品データのセットを行う
    '　関 数 名：SyDataSet(ByVal intGyoNo As Integer) As Boolean
    '　戻 り 値：入力成功=True,失敗=False
    '　引    数：intGyoNo As Integer：  （I)行No
    '　     　：ByRef sInfo As COMMONMDL.syInfo：商品情報
    '　     　：rightKey As Boolean        :(o)右キー（行削除）
    '　     　：focusSw As Boolean        :(o)フォーカス処理
    '　     　：blnSySw As Boolean        :(o)商品単価処理
    '　機能説明：
    '　備    考：
    '******************************************************************************
    Private Function SyDataSet(ByVal intGyoNo As Integer, ByRef sInfo As COMMONMDL.syInfo, Optional ByVal rightKey As Boolean = False, Optional ByVal focusSw As Boolean = False, _
        Optional ByVal blnSySw As Boolean = False) As Boolean
        Dim tb As New TextBox
        Try
            With Me
                ' Only index 0 writes to the sales page, and every other index writes to the
                ' purchase page, so callers should reach this only from tab 0 or 2.
                If .DenTab.SelectedIndex = 0 Then
                    .uriPage.Controls("uriSyCode" & intGyoNo).Text = sInfo.SyCode
                    .uriPage.Controls("uriSyName" & intGyoNo).Text = sInfo.SyName
                    .uriPage.Controls("uriKikaku" & intGyoNo).Text = sInfo.SyKikaku
                    ' Before display, the unit text is passed through cvCharByte with the
                    ' arguments 1 and 6.
                    .uriPage.Controls("uriTan" & intGyoNo).Text = cvCharByte(sInfo.SyTani, 1, 6)
                    '--------↓訂正No.36--------
                    If blnSySw = True Then
                        ' The format "#####0.00" always gives two decimals and at least one
                        ' integer digit, so 1234.5 shows as "1234.50" and 0 as "0.00".
                        uriPage.Controls("uriTanka" & intGyoNo).Text = Format(sInfo.SyTanka, "#####0.00")
                        uriPage.Controls("uriGenka" & intGyoNo).Text = Format(sInfo.SyGenka, "#####0.00")
                    Else
                        If uriPage.Controls("uriTanka" & intGyoNo).Text = vbNullString Then
                            .uriPage.Controls("uriTanka" & intGyoNo).Text = Format(sInfo.SyTanka, "#####0.00")
                        ElseIf IsNumeric(uriPage.Controls("uriTanka" & intGyoNo).Text) AndAlso _
                            CSng(uriPage.Controls("uriTanka" & intGyoNo).Text) = 0 Then
                            .uriPage.Controls("uriTanka" & intGyoNo).Text = Format(sInfo.SyTanka, "#####0.00")
                        End If

                        If uriPage.Controls("uriGenka" & intGyoNo).Text = vbNullString Then
                            .uriPage.Controls("uriGenka" & intGyoNo).Text = Format(sInfo.SyGenka, "#####0.00")
                        ElseIf IsNumeric(uriPage.Controls("uriGenka" & intGyoNo).Text) AndAlso _
                            CDbl(uriPage.Controls("uriGenka" & intGyoNo).Text) = 0 Then
                            .uriPage.Controls("uriGenka" & intGyoNo).Text = Format(sInfo.SyGenka, "#####0.00")
                        End If
                    End If
                    '--------↑訂正No.36--------
                    .uriPage.Controls("uriZei" & intGyoNo).Text = CStr(VB.Left(sInfo.SyZei, 1))
                    .uriPage.Controls("uriTana" & intGyoNo).Text = cvCharByte(sInfo.SyTana, 1, 6)
                    ' Stores the code for this row so later steps can compare against it. Row 1
                    ' maps to index 0, so intGyoNo must be between 1 and the array's upper bound
                    ' plus one.
                    SaveSyCode(0, intGyoNo - 1) = sInfo.SyCode
                    ' Both branches leave the quantity box holding SaveSu for this row. rightKey
                    ' only decides which box gets selected: the name box when True, the quantity
                    ' box when False.
                    If rightKey = True Then
                        tb = CType(.uriPage.Controls("uriSyName" & intGyoNo), TextBox)
                        .uriPage.Controls("uriSu" & intGyoNo).Text = SaveSu(0, intGyoNo - 1)
                    Else
                        tb = CType(.uriPage.Controls("uriSu" & intGyoNo), TextBox)
                    End If
                    With tb
                        If rightKey = False Then
                            .Text = SaveSu(0, intGyoNo - 1)
                        End If
                        ' Selecting the whole text means the next keystroke replaces the value
                        ' instead of adding to it.
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        ' With focusSw True the selection is still set, but focus stays where it
                        ' is, which lets a caller fill rows without moving the cursor.
                        If focusSw = False Then
                            .Select()
                        End If
                    End With
                Else
                    .shiPage.Controls("shiSyCode" & intGyoNo).Text = sInfo.SyCode
                    .shiPage.Controls("shiSyName" & intGyoNo).Text = sInfo.SyName
                    .shiPage.Controls("shiKikaku" & intGyoNo).Text = sInfo.SyKikaku
                    .shiPage.Controls("shiTan" & intGyoNo).Text = cvCharByte(sInfo.SyTani, 1, 6)
                    '--------↓訂正No.36--------
                    If blnSySw = True Then
                        ' The purchase page's price box takes SyGenka, not SyTanka. On tab 2
                        ' fetchSyData puts the supplier-specific or standard purchase price into
                        ' SyGenka and leaves SyTanka unset.
                        .shiPage.Controls("shiTanka" & intGyoNo).Text = Format(sInfo.SyGenka, "#####0.00")
                    Else
                        If shiPage.Controls("shiTanka" & intGyoNo).Text = vbNullString Then
                            .shiPage.Controls("shiTanka" & intGyoNo).Text = Format(sInfo.SyGenka, "#####0.00")
                        ElseIf IsNumeric(shiPage.Controls("shiTanka" & intGyoNo).Text) AndAlso _
                            CSng(shiPage.Controls("shiTanka" & intGyoNo).Text) = 0 Then
                            .shiPage.Controls("shiTanka" & intGyoNo).Text = Format(sInfo.SyGenka, "#####0.00")
                        End If
                    End If
                    '--------↑訂正No.36--------
                    .shiPage.Controls("shiZei" & intGyoNo).Text = CStr(VB.Left(sInfo.SyZei, 1))
                    .shiPage.Controls("shiTana" & intGyoNo).Text = cvCharByte(sInfo.SyTana, 1, 6)
                    ' Purchase rows are kept under first index 1, apart from the sales rows under
                    ' index 0.
                    SaveSyCode(1, intGyoNo - 1) = sInfo.SyCode
                    If rightKey = True Then
                        tb = CType(.shiPage.Controls("shiSyName" & intGyoNo), TextBox)
                        .shiPage.Controls("shiSu" & intGyoNo).Text = SaveSu(1, intGyoNo - 1)
                    Else
                        tb = CType(.shiPage.Controls("shiSu" & intGyoNo), TextBox)
                    End If
                    With tb
                        If rightKey = False Then
                            .Text = SaveSu(1, intGyoNo - 1)
                        End If
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        If focusSw = False Then
                            .Select()
                        End If
                    End With
                End If
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '**************************************************
    '　処理概要：備考のセットを行う
    '　関 数 名：BkDataSet() As Boolean
    '　戻 り 値：戻り説明
    '　引    数：ByVal strBikoh As String   :(i)備考
    '　　  　　：Optional ByVal intGyoNo As Integer     :(i)行番号
    '　機能説明：
    '　備　　考：
    '**************************************************
    Private Function BkDataSet(ByVal strBikoh As String, Optional ByVal intGyoNo As Integer = 0) As Boolean
        Dim txBox As New System.Windows.Forms.TextBox

        Try
            With Me
                ' Sales and purchase vouchers have one remarks box for the whole voucher, so
                ' intGyoNo is ignored there. Receipt and payout vouchers have remarks per row, and
                ' focus then moves to that row's amount box.
                If .DenTab.SelectedIndex = 0 Then  '売上伝票
                    .uriPage.Controls("uriBikoh").Text = strBikoh

                ElseIf .DenTab.SelectedIndex = 1 Then  '入金伝票
                    .nyuPage.Controls("nyuBikoh" & intGyoNo).Text = strBikoh
                    ' Selecting all of the amount text lets the user overwrite the amount right
                    ' after choosing a remark.
                    txBox = CType(.nyuPage.Controls("nyuKin" & intGyoNo), TextBox)
                    With txBox
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Select()
                    End With

                ElseIf .DenTab.SelectedIndex = 2 Then  '仕入伝票
                    .shiPage.Controls("shiBikoh").Text = strBikoh

                Else '払出伝票
                    .harPage.Controls("harBikoh" & intGyoNo).Text = strBikoh
                    txBox = CType(.harPage.Controls("harKin" & intGyoNo), TextBox)
                    With txBox
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Select()
                    End With
                End If
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function


    '**************************************************
    '　処理概要：銀行のセットを行う
    '　関 数 名：BankDataSet() As Boolean
    '　戻 り 値：戻り説明
    '　引    数：ByVal strBank As String   :(i)銀行名
    '　機能説明：
    '　備　　考：
    '**************************************************
    Private Function BankDataSet(ByVal strBank As String) As Boolean
        Try
            With Me
                ' Only index 1 writes to the receipt page; every other index writes the bank name
                ' to the payout page.
                If .DenTab.SelectedIndex = 1 Then  '入金伝票
                    nyuPage.Controls("nyuTgBankName").Text = strBank
                Else '払出伝票
                    harPage.Controls("harTgBankName").Text = strBank
                End If
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '******************************************************************************
    '　処理概要：取引先データ取得処理
    '　関 数 名：fetchTkData() As Boolean
    '　戻 り 値：True=取得成功,False=取得失敗
    '　引    数：strKey As String　：(I)フェッチキー
    '　     　：ByRef tInfo As COMMONMDL.trInfo:(i)取引先情報
    '　機能説明：
    '　備    考：
    '******************************************************************************
    Private Function fetchTkData(ByVal strKey As String, ByRef tInfo As COMMONMDL.trInfo) As Boolean
        Dim strFSQL As String = Nothing        'フェッチストリング
        Dim listFT10 As New ArrayList           '得意先検索結果
        Dim listFS10 As New ArrayList           '仕入先検索結果
        Try
            ' Tabs 0 and 1 look up the customer table FT10, and tabs 2 and up look up the supplier
            ' table FS10. Single quotes in the key are doubled so that the key stays inside the
            ' SQL literal.
            If DenTab.SelectedIndex <= 1 Then   '売上伝票、入金伝票
                strFSQL = "select * from FT10 where FT10010 = '" & Replace(strKey, "'", "''") & "'"
                ' Only the first returned record, index 0, is used, even if more than one row
                ' matches.
                If FETCHCLS.fetchFT10(strFSQL, listFT10) = True Then
                    '担当者在チェック
                    If 担当者ExistCheck(CStr(listFT10(0).FT10010R)) = False Then
                        ' If the check fails, a warning is shown and False is returned before any
                        ' field of tInfo is changed, so the caller's structure keeps its earlier
                        ' values.
                        MsgBox("担当者が登録されていません", MsgBoxStyle.Exclamation, "ARTeMiS")
                        Return False
                    End If

                    tInfo.tkCode = CStr(listFT10(0).FT10010R)        '取引先コード
                    tInfo.tkName = CStr(listFT10(0).FT10060R)       '取引先名
                    tInfo.tanCode = CStr(listFT10(0).FT10020R)      '担当者コード
                    tInfo.tkAdr1 = CStr(listFT10(0).FT10090R)       '取引先住所１
                    tInfo.tkAdr2 = CStr(listFT10(0).FT10100R)       '取引先住所２
                    ' The closing day, payment terms and tax class are stored as the results of
                    ' shimeChar, strYaku and zeiName, not as the raw column values.
                    tInfo.tkShime = shimeChar(CStr(listFT10(0).FT10140R)) '締日
                    tInfo.tkYaku = strYaku(CStr(listFT10(0).FT10150R))    '約区
                    tInfo.tkZei = zeiName(CStr(listFT10(0).FT10160R), False)     '税区
                    tInfo.tkKh = CStr(listFT10(0).FT10030R)         '得意先郵便番号1
                    tInfo.tkZh = CStr(listFT10(0).FT10040R)         '得意先郵便番号2
                    Return True
                Else
                    Return False
                End If
            Else '仕入伝票、払出伝票
                ' This branch never sets tanCode, so tInfo.tanCode keeps whatever value the caller
                ' passed in.
                strFSQL = "select * from FS10 where FS10010 = '" & Replace(strKey, "'", "''") & "'"
                If FETCHCLS.fetchFS10(strFSQL, listFS10) = True Then
                    tInfo.tkCode = CStr(listFS10(0).FS10010R)        '取引先コード
                    tInfo.tkName = CStr(listFS10(0).FS10060R)       '取引先名
                    tInfo.tkAdr1 = CStr(listFS10(0).FS10090R)       '取引先住所１
                    tInfo.tkAdr2 = CStr(listFS10(0).FS10100R)       '取引先住所２
                    tInfo.tkShime = shimeChar(CStr(listFS10(0).FS10140R)) '締日
                    tInfo.tkYaku = strYaku(CStr(listFS10(0).FS10150R))    '約区
                    tInfo.tkZei = zeiName(CStr(listFS10(0).FS10160R), False) '税区
                    tInfo.tkKh = CStr(listFS10(0).FS10030R)     '仕入先郵便番号1
                    tInfo.tkZh = CStr(listFS10(0).FS10040R)     '仕入先郵便番号2
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    '******************************************************************************
    '　処理概要：商品データ取得処理
    '　関 数 名：fetchSyData() As Boolean
    '　戻 り 値：True=取得成功,False=取得失敗
    '　引    数：strKey As String　：(I)フェッチキー
    '　     　：ByRef sInfo As COMMONMDL.syInfo:(i)商品情報
    '　機能説明：
    '　備    考：
    '******************************************************************************
    Private Function fetchSyData(ByVal strKey As String, ByRef sInfo As COMMONMDL.syInfo) As Boolean
        Dim strFSQL As String = Nothing        'フェッチストリング
        Dim listFS30 As New ArrayList           '分類マスタ情報
        Dim listFS47 As New ArrayList           '仕入伝票;;''商品別単価マスタ情報
        Dim listFT47 As New ArrayList           '売上伝票;;''商品別単価マスタ情報
        Try
            ' The result starts as True, so every path that reaches the end without an explicit
            ' Return reports success.
            fetchSyData = True
            strFSQL = "select * from FS30 where FS30010 = '" & Replace(strKey, "'", "''") & "'"
            ' The product key is looked up in FS30, and as in fetchTkData only the first record is
            ' read.
            If FETCHCLS.fetchFS30(strFSQL, listFS30) = True Then
                '分類在チェック
                If 分類ExistCheck(CStr(listFS30(0).FS30010R)) = False Then
                    MsgBox("分類が登録されていません", MsgBoxStyle.Exclamation, "ARTeMiS")
                    ' Like fetchTkData, a failed existence check returns False before sInfo is
                    ' changed.
                    Return False
                End If
                sInfo.SyCode = CStr(listFS30(0).FS30010R)        '分類コード
                sInfo.SyName = CStr(listFS30(0).FS30030R)       '分類名
                sInfo.SyKikaku = CStr(listFS30(0).FS30050R)     '規格
                sInfo.SyTani = CStr(listFS30(0).FS30060R)       '単位
                ' On sales, SyTanka comes from the customer-specific price (FT47) if one exists,
                ' else from the standard price FS30070R, and SyGenka is always the master cost
                ' FS30080R. On purchase, only SyGenka is set: the supplier-specific price (FS47)
                ' if found, else FS30080R. On any other tab neither price is written, so both keep
                ' their incoming values.
                If DenTab.SelectedIndex = 0 Then '売上伝票
                    strFSQL = vbNullString
                    ' The lookup is keyed by the partner code already in txtTrCode, so the
                    ' customer or supplier must be entered before the product. If it is empty, the
                    ' lookup falls back to the standard price.
                    strFSQL = "select * from FT47 where FT47010 = '" & Replace(txtTrCode.Text, "'", "''") & "'"
                    strFSQL = strFSQL & " and FT47020 = '" & Replace(strKey, "'", "''") & "'"   '取引先得意先単価

                    If FETCHCLS.fetchFT47(strFSQL, listFT47) = True Then
                        ' CSng raises an exception on a value it cannot convert, and the Catch
                        ' below passes that on to the caller.
                        sInfo.SyTanka = CSng(listFT47(0).FT47040R) '得意先別単価
                    Else
                        sInfo.SyTanka = CSng(listFS30(0).FS30070R) '標準単価
                    End If
                    sInfo.SyGenka = CSng(listFS30(0).FS30080R)
                ElseIf DenTab.SelectedIndex = 2 Then   '仕入伝票
                    strFSQL = "select * from FS47 where FS47010 = '" & Replace(txtTrCode.Text, "'", "''") & "'"
                    strFSQL = strFSQL & " and FS47020 = '" & Replace(strKey, "'", "''") & "'"   '取引先仕入先単価
                    If FETCHCLS.fetchFS47(strFSQL, listFS47) = True Then
                        sInfo.SyGenka = CSng(listFS47(0).FS47040R) '仕入先別単価
                    Else
                        sInfo.SyGenka = CSng(listFS30(0).FS30080R) '標準単価
                    End If
                End If
                ' The tax class and shelf values are set on every tab, whichever price branch ran.
                sInfo.SyZei = SyzeiName(CStr(listFS30(0).FS30100R)) '税区
                sInfo.SyTana = CStr(listFS30(0).FS30110R)       '棚番
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    '**********************************************************************
    '処 理 名：入力データの行数を返す
    '関 数 名：
    '戻 り 値：行数
    '引    数：TabNo As Integer　　：（I)SPREAD No.
    '機能説明：
    '備    考：
    '**********************************************************************
    Private Function inpGyoCnt(ByVal tabNo As Integer) As Integer
        ' Counts the rows that hold data on the page given by tabNo. It counts them wherever they
        ' sit, so rows 1, 2 and 5 filled give 3, not 5.
        inpGyoCnt = 0
        Try
            Dim i As Integer

            If tabNo = 0 Then '売上伝票
                ' Sales and purchase pages have 10 rows, and a row counts when its product code is
                ' not empty.
                For i = 1 To 10
                    If uriPage.Controls("uriSyCode" & i).Text <> vbNullString Then
                        inpGyoCnt = inpGyoCnt + 1 'チェック
                    End If
                Next
            ElseIf tabNo = 1 Then '入金伝票
                For i = 1 To 8
                    ' Receipt and payout pages have 8 rows. IsNumeric runs first so CBool never
                    ' sees text it cannot convert, and CBool is True for any nonzero number:
                    ' "1500" and "-200" count, "0" and "0.00" do not.
                    If IsNumeric(nyuPage.Controls("nyuKin" & i).Text) AndAlso CBool(nyuPage.Controls("nyuKin" & i).Text) Then
                        inpGyoCnt = inpGyoCnt + 1 'チェック
                    End If
                Next
            ElseIf tabNo = 2 Then '仕入伝票
                For i = 1 To 10
                    If shiPage.Controls("shiSyCode" & i).Text <> vbNullString Then
                        inpGyoCnt = inpGyoCnt + 1 'チェック
                    End If
                Next
            Else '払出伝票
                ' Any tabNo other than 0, 1 or 2 is treated as the payout page.
                For i = 1 To 8
                    If IsNumeric(harPage.Controls("harKin" & i).Text) AndAlso CBool(harPage.Controls("harKin" & i).Text) Then
                        inpGyoCnt = inpGyoCnt + 1   'チェック
                    End If
                Next
            End If

            Return inpGyoCnt
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
