''' <summary>
''' Prints or previews a delivery note for one slip number, and optionally a goods receipt, through
''' the FbReports component taken from frmDenPrint when the object is built. Callers set the slip
''' number, preview flag and receipt flag through the properties, then call denPrintProc.
''' denPrintProc reads the slip's lines from FS50 and the customer from FT10, using the first line's
''' customer code. It passes both lists to denprintMain once per report layout, which fills the
''' named form fields, totals the amounts and sends the page to the preview or the printer. In
''' preview mode frmDenPrint is embedded inside frmInpDen instead of being shown as its own window.
''' </summary>
Public Class clsNohinPrint

    Dim WithEvents e_納品AxFBRX As FBR.FbReports


    Public inttabIndex As Integer ' 呼び出し元のフォームのタブインデックス
    Public lngDenNo As Long ' 印刷する伝票No
    Public blnPreview As Boolean ' 印刷結果をプレビューするならTrue、印刷するならFalse
    Public blnJyuryo As Boolean

    Public Sub New()
        Try
            ' If frmDenPrint's report control cannot be reached, the error is only logged and
            ' construction still completes, leaving e_納品AxFBRX unset for the later printing calls.
            e_納品AxFBRX = frmDenPrint.納品AxFBRX.FbReports

        Catch ex As Exception
            errProc("clsNohinPrint-New", ex.ToString)
        End Try

    End Sub
    ' 印刷対象指定
    Property prtDenNo() As Integer
        Get
            ' The backing field is Long but the property is Integer, so Get narrows the stored
            ' value and a slip number beyond Integer range raises an overflow here.
            Return lngDenNo
        End Get
        Set(ByVal value As Integer)
            lngDenNo = value
        End Set
    End Property

    ' プレビュー印刷指定
    Property printpreView() As Boolean
        Get
            Return blnPreview
        End Get
        Set(ByVal value As Boolean)
            blnPreview = value
        End Set
    End Property

    Property printJyuryo() As Boolean
        Get
            Return blnJyuryo
        End Get
        Set(ByVal value As Boolean)
            blnJyuryo = value
        End Set
    End Property

    ' 呼び出し元のタブインデックス
    Property frmtabIndex() As Integer
        Get
            Return inttabIndex
        End Get
        Set(ByVal value As Integer)
            inttabIndex = value
        End Set
    End Property

    '   FS50をSELECT、FT10をSELECTし、フレームワークを呼び出して表示
    Function denPrintProc() As Boolean

        Dim strSelect As String = Nothing
        Dim FT10ArrayList As New ArrayList
        Dim FS50ArrayList As New ArrayList

        Try
            ' The caption shows the slip number padded to nine digits, so 123 becomes 000000123.
            frmDenPrint.Text = "【納品書】No;" & Format(prtDenNo, "000000000")

            ' Select伝票明細
            strSelect = "select * from FS50"
            ' Only rows whose FS50010 is '1' are read, and line number 99 is excluded as a deleted
            ' row. Ordering by line number fixes the order in which items fill the numbered report
            ' fields.
            strSelect = strSelect & " where FS50010 = '" & CInt(1) & "'"
            strSelect = strSelect & " and FS50050 = " & prtDenNo
            strSelect = strSelect & " and FS50060 <> " & CInt(99) ' 削除行を除く
            strSelect = strSelect & " order by FS50050,FS50060"
            If fetchMei(strSelect, FS50ArrayList) Then
                ' Select得意先
                strSelect = Nothing
                strSelect = "select * from FT10"
                ' The customer code comes from the first slip line, with single quotes doubled so
                ' the value stays a literal inside the SQL text.
                strSelect = strSelect & " where FT10010 = '" & Replace(CStr(FS50ArrayList(0).FS50070R), "'", "''") & "'"
                If fetchFT10(strSelect, FT10ArrayList) Then
                    frmDenPrint.Cursor = Cursors.WaitCursor
                    ' 印刷
                    If denprintMain("\FBD\NOHIN.fbd", "納品書プリンタ出力", FT10ArrayList, FS50ArrayList) Then
                        ' The receipt is printed only for a real print with the receipt flag set.
                        ' If it fails, the failure is logged, but denPrintProc still returns True
                        ' because the delivery note has already been sent.
                        If blnPreview = False And blnJyuryo = True Then
                            If denprintMain("\FBD\JYURYO.fbd", "物品受領書プリンタ出力", FT10ArrayList, FS50ArrayList) = False Then
                                errProc("clsNohinPrint-denPrintProc", "物品受領印刷に失敗しました")
                            End If
                        End If
                    Else
                        ' When the delivery note fails, the cursor is restored before returning
                        ' False, and the receipt is not attempted.
                        frmDenPrint.Cursor = Cursors.Default
                        denPrintProc = False
                        Exit Function
                    End If
                    frmDenPrint.Cursor = Cursors.Default
                    If blnPreview = True Then ' プレビュー印刷の場合
                        With frmDenPrint
                            ' TopLevel must be False before the form can be added as a child
                            ' control of frmInpDen, where it is placed at 20,20.
                            .TopLevel = False
                            .Location = New Point(20, 20)
                            frmInpDen.Controls.Add(frmDenPrint)
                            .Show()
                            .BringToFront()
                        End With
                    End If


                Else
                    denPrintProc = False
                    Exit Function
                End If

            Else
                denPrintProc = False
                Exit Function
            End If
            denPrintProc = True
        Catch ex As Exception
            ' Exceptions are rethrown unchanged, so the caller has to handle database and report
            ' errors itself.
            Throw
        End Try
    End Function

    '   印刷ルーチンメイン（
    '       ARGS   strRepName   レポート名称（レポート定義ファイル
    '              strPrtTitle  印刷タイトル
    '              SEに渡す明細の配列
    Private Function denprintMain(ByVal strRepName As String, ByVal strPrtTitle As String, ByRef FT10ArrayList As ArrayList, ByRef FS50ArrayList As ArrayList) As Boolean


        Dim ctr As Integer = Nothing
        Dim Filectr As Integer = Nothing
        Dim iRetCode As Integer = Nothing
        Dim lngSubTotal As Long = Nothing
        Dim lngTaxTotal As Long = Nothing
        Dim Arr() As String
        Dim strSelect As String = Nothing

        Filectr = 0
        iRetCode = 0
        lngSubTotal = 0
        lngTaxTotal = 0

        Try  ' 印刷命令発行・終了・ファイルクローズ
            With e_納品AxFBRX
                ' The layout path is the application folder followed by strRepName, which begins
                ' with a backslash.
                .FileName = GetAppPath() & strRepName & ""
                .Title = strPrtTitle
                .PaperName = "A4"


                iRetCode = .BeginDoc ' 印刷開始
                ' Each nonzero return code from BeginDoc, NewPage, DrawForm or EndDoc aborts with
                ' False. The results of setFieldText are overwritten without being checked.
                If iRetCode <> 0 Then Return False

                iRetCode = .NewPage ' 出力開始

                If iRetCode <> 0 Then Return False

                iRetCode = .setFieldText("郵便番号", "〒" & FT10ArrayList(0).FT10080R)   ' 郵便番号
                ' The delivery date is split on sMark and must yield at least three parts, which
                ' are read as year, month and day.
                Arr = Split(FS50ArrayList(0).FS50030R, sMark)
                iRetCode = .setFieldText("納品日", Arr(0) & "年" & Arr(1) & "月" & Arr(2) & "日作成") ' 納品日
                iRetCode = .setFieldText("伝票No", FS50ArrayList(0).FS50050R) ' 伝票番号
                iRetCode = .setFieldText("住所１", FT10ArrayList(0).FT10090R)   ' 住所１
                iRetCode = .setFieldText("住所２", FT10ArrayList(0).FT10100R)  ' 住所２
                iRetCode = .setFieldText("得意先名", FT10ArrayList(0).FT10060R)  '得意先名 
                iRetCode = .setFieldText("得意先コード", FT10ArrayList(0).FT10010R)  ' 得意先コード
                iRetCode = .setFieldText("会社名", FC00080R) ' 会社名
                iRetCode = .setFieldText("会社郵便番号", "〒" & FC00070R) ' 会社郵便番号
                iRetCode = .setFieldText("会社住所１", FC00090R) ' 会社住所１
                iRetCode = .setFieldText("会社住所２", FC00100R) ' 会社住所２
                iRetCode = .setFieldText("会社電話番号", "電話 " & FC00110R) ' 会社電話番号

                strSelect = Nothing
                strSelect = strSelect & "select FS41030 as itemName from FS41"
                ' The staff name is looked up from the first line's FS50080R, with quotes escaped
                ' the same way as the customer code.
                strSelect = strSelect & " where FS41010 = '" & Replace(CStr(FS50ArrayList(0).FS50080R), "'", "''") & "'"
                iRetCode = .setFieldText("担当者名", NameSet(strSelect)) ' 担当者名
                iRetCode = .setFieldText("取引区分", kName(FS50ArrayList(0).FS50010R, FS50ArrayList(0).FS50020R))

                For ctr = 0 To FS50ArrayList.Count - 1
                    ' Rows whose product code is "zeicode" carry the tax amount, and every other
                    ' row takes the next numbered field set, so the fields stay consecutive. For
                    ' example, amounts 1000 and 2000 plus a zeicode row of 300 fill field sets 1
                    ' and 2 and give subtotal 3000, tax 300 and total 3300.
                    If FS50ArrayList(ctr).FS50120R <> "zeicode" Then
                        Filectr += 1
                        iRetCode = .setFieldText("商品コード" & Filectr, FS50ArrayList(ctr).FS50120R)
                        iRetCode = .setFieldText("商品名" & Filectr, cvCharByte(FS50ArrayList(ctr).FS50140R, 1, 40))
                        iRetCode = .setFieldText("規格" & Filectr, cvCharByte(FS50ArrayList(ctr).FS50150R, 1, 20))
                        iRetCode = .setFieldText("数量" & Filectr, Format(FS50ArrayList(ctr).FS50180R, editSu(6)))
                        iRetCode = .setFieldText("単位" & Filectr, cvCharByte(FS50ArrayList(ctr).FS50160R, 1, 8))
                        iRetCode = .setFieldText("単価" & Filectr, FS50ArrayList(ctr).FS50190R)
                        iRetCode = .setFieldText("金額" & Filectr, FS50ArrayList(ctr).FS50200R)
                        lngSubTotal += FS50ArrayList(ctr).FS50200R
                    Else
                        ' The tax is assigned, not added, so if several tax rows exist the last
                        ' one wins.
                        lngTaxTotal = FS50ArrayList(ctr).FS50200R
                    End If
                Next

                iRetCode = .setFieldText("備考", FS50ArrayList(0).FS50230R)
                iRetCode = .setFieldText("小計", lngSubTotal)
                iRetCode = .setFieldText("消費税", lngTaxTotal)
                iRetCode = .setFieldText("合計", lngSubTotal + lngTaxTotal)

                iRetCode = .DrawForm ' フォーム描画
                If iRetCode <> 0 Then Return False
                iRetCode = .EndDoc ' 印刷終了

                If iRetCode <> 0 Then Return False

                ' Characters 6 to 10 of "\FBD\NOHIN.fbd" are "NOHIN", so only the delivery note
                ' follows blnPreview. Any other layout is sent straight to the printer.
                If Mid(strRepName, 6, 5) = "NOHIN" Then
                    If blnPreview = True Then
                        .Preview()
                    Else
                        .Print()
                    End If
                Else
                    .Print()
                End If

            End With
            denprintMain = True
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
