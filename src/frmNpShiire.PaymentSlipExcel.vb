' Builds an Excel workbook through late-bound COM automation that lists the rows of FS50ArrayList
' under a three-row header, then shows the Excel window to the user. First the FS10 rows are
' loaded into ufArray, along with a parallel list of their FS10010R values, so that each row's
' FS50070R can be matched by index to an FS10060R name. Rows are expected to arrive grouped by
' FS50050R. When that value changes, a subtotal line is written for the previous group, but only
' if the group had more than one row. The Finally block releases the COM reference whether the
' export succeeds or throws.
Option Strict Off
Option Explicit On

Partial Public Class frmNpShiire
	Inherits System.Windows.Forms.Form
	
	Private Function harExcel(ByRef FS50ArrayList As ArrayList) As Boolean
		
		Dim excel As Object
		Dim ufArray, ufCdArray As ArrayList
		
		Dim i As Long
		Dim k As Long

        Dim DenpyouNoOld As Long
        Dim kei As Long
        Dim gokei As Long
        Dim denpgyo As Integer
        Dim excelGyo As Long


		Dim Sql As String

        ' Starting as a plain Object means that, if CreateObject fails, IsComObject in Finally
        ' returns False and no release is attempted.
        excel = New Object
        ufArray = New ArrayList
        ' ufCdArray holds only the FS10010R values, at the same indexes as ufArray, so IndexOf on
        ' it gives the index of the matching ufArray entry.
        ufCdArray = New ArrayList
        k = 0
        i = 0
        DenpyouNoOld = 0
        kei = 0
        gokei = 0
        excelGyo = 0
        denpgyo = 0

        Try
            Sql = "select * from FS10 order by FS10010"
            ' If the fetch returns False, both lists stay empty, every later IndexOf gives -1, and
            ' column 3 is left blank.
            If FETCHCLS.fetchFS10(Sql, ufArray) Then
                For i = 0 To ufArray.Count - 1
                    ufCdArray.Add(ufArray(i).FS10010R)
                Next i
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'UPGRADE_WARNING: オブジェクト excel の既定プロパティを解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            excel = CreateObject("Excel.Application")
            With excel
                'UPGRADE_WARNING: オブジェクト excel.Workbooks().Add? の既定プロパティを解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
                .Workbooks.Add()

                'UPGRADE_WARNING: オブジェクト excel のメソッド 'Worksheets' を解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
                With .Worksheets("Sheet1")
                    .Select()

                    'フォーマット設定
                    If Not harFormat(excel.Worksheets("Sheet1")) Then
                        Call errProc("frmNpShiire-harExcel", "ｼｰﾄ定義に失敗しました。")
                    Else
                        .Cells(1, 1).Value = cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日～" & cmbtoDay.Text & "日迄"
                        .Cells(2, 1).Value = System.DateTime.Today & "作成"
                        With .Range(.Cells(1, 2), .Cells(1, 6))
                            .MergeCells = True
                            .HorizontalAlignment = -4108
                        End With

                        .Cells(1, 2).Value = "支払伝票モニタ"
                        With .Range(.Cells(3, 1), .Cells(3, 11))
                            .HorizontalAlignment = -4108
                            .Borders(8).LineStyle = 1
                            .Borders(9).LineStyle = 1
                        End With

                        .Cells(3, 1).Value = "伝票日付"
                        .Cells(3, 2).Value = "コード"
                        .Cells(3, 3).Value = "仕入先"
                        .Cells(3, 4).Value = "伝票No"
                        .Cells(3, 5).Value = "行"
                        .Cells(3, 6).Value = "区分"
                        .Cells(3, 7).Value = "備考"
                        .Cells(3, 8).Value = "金額"
                        .Cells(3, 9).Value = "手形期日"
                        .Cells(3, 10).Value = "手形No"
                        .Cells(3, 11).Value = "銀行名"

                        ' Data starts on row 4, below the title rows 1-2 and the column headings
                        ' on row 3.
                        excelGyo = 4
                        For i = 0 To FS50ArrayList.Count - 1
                            ' DenpyouNoOld = 0 means no group has been started yet. For example,
                            ' with FS50050R values 101, 101, 102: rows 4-5 hold 101, the subtotal
                            ' goes on row 6, and 102 goes on row 7. After the loop, denpgyo is 1,
                            ' so no subtotal is written for 102.
                            If DenpyouNoOld <> FS50ArrayList(i).FS50050R Then
                                If DenpyouNoOld = 0 Then
                                    DenpyouNoOld = FS50ArrayList(i).FS50050R
                                Else
                                    If denpgyo > 1 Then
                                        .Cells(excelGyo, 7).value = "(伝票No" & DenpyouNoOld & "計"
                                        .Cells(excelGyo, 8).value = Format(kei, "###,##0")
                                        .Cells(excelGyo, 9).value = ")"
                                        excelGyo = excelGyo + 1
                                    End If
                                    DenpyouNoOld = FS50ArrayList(i).FS50050R
                                    kei = 0
                                    denpgyo = 0
                                End If
                            End If

                            ' Only rows whose FS50060R is 1 get the date, code, name and voucher
                            ' number, so the following lines of the same voucher show only their
                            ' own columns.
                            If FS50ArrayList(i).FS50060R = 1 Then
                                .Cells(excelGyo, 1).value = FS50ArrayList(i).FS50030R
                                ' The cell is set to text format before the value is assigned, so
                                ' codes with leading zeros keep them.
                                .Cells(excelGyo, 2).NumberFormat = "@"
                                .Cells(excelGyo, 2).value = FS50ArrayList(i).FS50070R

                                ' IndexOf compares with Equals, so FS50070R and FS10010R must be
                                ' of the same type to match.
                                k = ufCdArray.IndexOf(FS50ArrayList(i).FS50070R)
                                If k <> -1 Then
                                    .Cells(excelGyo, 3).value = ufArray(k).FS10060R
                                End If

                                .Cells(excelGyo, 4).value = FS50ArrayList(i).FS50050R

                            End If
                            .Cells(excelGyo, 5).value = FS50ArrayList(i).FS50060R
                            .Cells(excelGyo, 6).value = hName(FS50ArrayList(i).FS50020R)
                            .Cells(excelGyo, 7).value = FS50ArrayList(i).FS50230R
                            ' The cell receives a formatted string, while kei accumulates the raw
                            ' FS50200R value.
                            .Cells(excelGyo, 8).value = Format(FS50ArrayList(i).FS50200R, "###,##0")
                            kei = kei + FS50ArrayList(i).FS50200R
                            ' Only rows whose FS50020R is "5" fill columns 9-11.
                            If FS50ArrayList(i).FS50020R = "5" Then
                                .Cells(excelGyo, 9).value = FS50ArrayList(i).FS50240R
                                .Cells(excelGyo, 10).value = FS50ArrayList(i).FS50120R
                                .Cells(excelGyo, 11).value = FS50ArrayList(i).FS50140R
                            End If

                            excelGyo = excelGyo + 1
                            denpgyo = denpgyo + 1

                            ' barDisp is passed the current index and the total count on every
                            ' row.
                            Call barDisp("支払伝票モニタ", i, FS50ArrayList.Count)

                        Next i

                        ' The last group is never followed by a number change inside the loop, so
                        ' its subtotal has to be written here.
                        If denpgyo > 1 Then
                            .Cells(excelGyo, 7).value = "(伝票No" & DenpyouNoOld & "計"
                            .Cells(excelGyo, 8).value = Format(kei, "###,##0")
                            .Cells(excelGyo, 9).value = ")"
                        End If

                        ' The range of the three header rows is passed along with the sheet.
                        If Not printSetup(excel.Worksheets("Sheet1"), "$1:$3") Then
                            Call errProc("frmNpShiire-harExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                        End If

                        .UsedRange.Font.Size = 10

                        .Cells(4, 1).Select()

                        Call barDisp(, 0, 0, "支払伝票モニタ")
                    End If
                End With

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                'UPGRADE_WARNING: オブジェクト excel.Visible? の既定プロパティを解決できませんでした。詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
                .Visible = True
            End With

            harExcel = True

        Catch ex As Exception
            ' The exception is rethrown with its original stack, and the Finally block still runs.
            Throw
        Finally
            ' Only this program's COM reference is released. Quit is never called, so the visible
            ' workbook stays open for the user.
            If System.Runtime.InteropServices.Marshal.IsComObject(excel) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(excel)
            excel = Nothing
            System.GC.Collect()
        End Try

	End Function
End Class
