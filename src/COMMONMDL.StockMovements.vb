' Provides two helpers: one strips certain characters from a string, and the other totals stock
' movement records per item into the caller's item list. zaikoDataSyu fetches records with the
' caller's SQL through fetchMei and matches each record to an item by code. It adds or subtracts
' the record's quantity into zaiKuri when the record is dated before the start day from fromToSet,
' or into zaiSyu or zaiNyu otherwise. It then stores FZ60TG's result in blntana. Only when
' FC00310Z is "2" does it ask 在庫管理売上原価 for each item's unit prices, using the fetched records and
' the FZ60 rows dated before inpDate. Progress is shown on MellaVex's status strip, and
' Application.DoEvents lets the window repaint during the loops.
Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions

Partial Module COMMONMDL

    ''' <summary>
    ''' Removes every colon, backslash, slash, question mark, asterisk and square bracket, so
    ''' "A/B[1]" becomes "AB1". A Nothing input makes Regex.Replace throw, and the Catch rethrows
    ''' that exception unchanged.
    ''' </summary>
    Public Function chkItem(ByVal strItem As String) As String

        Dim chkStr As String = Nothing
        Try

            chkStr = Regex.Replace(strItem, "[:\\/?*\[\]]", "")

            Return chkStr

        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Updates the items in zaikoArrayList in place and returns True once every step has run.
    ''' Exceptions are rethrown after Finally restores the cursor. A failure of fromToSet is only
    ''' reported through errProc, so the function still continues and returns True.
    ''' </summary>
    Public Function zaikoDataSyu(ByVal inpDate As String, _
                                 ByVal strSQL As String, _
                                 ByRef zaikoArrayList As ArrayList, _
                                 Optional ByRef blntana As Boolean = False) As Boolean

        zaikoDataSyu = False
        Dim i As Long

        Dim z As Long = 0
        Dim x As Integer = 0
        Dim DenDataH As New ArrayList
        Dim DenDataRireki As New ArrayList
        Try
            '虫眼鏡、砂時計マウスカーソル
            Cursor.Current = Cursors.WaitCursor

            ' Item codes in the same order as zaikoArrayList, so an IndexOf result here is also
            ' the item's index in zaikoArrayList. This list stays empty, as does DenDataH, when
            ' fetchMei returns False.
            Dim newZaiArrayList As New ArrayList
            Dim a As Long = 0
            Dim b As Long = 0
            Dim stTaisyo As fromToDate

            '2020.08.28 下記のように変更 ->
            If fetchMei(strSQL, DenDataH) Then

                For i = 0 To (zaikoArrayList.Count - 1)
                    newZaiArrayList.Add(zaikoArrayList(i).zaiCode)
                Next

                If fromToSet(inpDate, stTaisyo) Then

                    With MellaVex.ToolStripPrgBar
                        '進捗表示バー　表示
                        .Visible = True
                        .Maximum = DenDataH.Count
                    End With

                    For x = 0 To (DenDataH.Count - 1)
                        ' IndexOf returns the first match, so when two items share a code only the
                        ' first one receives the record. A result of -1 means no item has this
                        ' FS50120R, and the record is skipped.
                        b = newZaiArrayList.IndexOf(DenDataH(x).FS50120R)
                        If b <> -1 Then
                            ' Records dated before startDay only change zaiKuri. Later records
                            ' change zaiSyu or zaiNyu and are counted in zaiDataCnt.
                            If DenDataH(x).FS50040R < stTaisyo.startDay Then
                                ' Signs here mirror the later branch for the same code pair: an
                                ' addition to zaiSyu there is a subtraction from zaiKuri here, and
                                ' an addition to zaiNyu there is an addition here. For example,
                                ' FS50010R "1" with FS50020R "2" and FS50180R 5 turns zaiKuri 20
                                ' into 25. Code values not listed leave the item unchanged.
                                Select Case DenDataH(x).FS50010R
                                    Case "1"
                                        Select Case DenDataH(x).FS50020R
                                            Case "1"
                                                zaikoArrayList(b).zaiKuri = zaikoArrayList(b).zaiKuri - DenDataH(x).FS50180R
                                            Case "2"
                                                zaikoArrayList(b).zaiKuri = zaikoArrayList(b).zaiKuri + DenDataH(x).FS50180R
                                            Case "3"
                                                zaikoArrayList(b).zaiKuri = zaikoArrayList(b).zaiKuri + DenDataH(x).FS50180R
                                        End Select
                                    Case "3"
                                        Select Case DenDataH(x).FS50020R
                                            Case "1"
                                                zaikoArrayList(b).zaiKuri = zaikoArrayList(b).zaiKuri + DenDataH(x).FS50180R
                                            Case "2"
                                                zaikoArrayList(b).zaiKuri = zaikoArrayList(b).zaiKuri - DenDataH(x).FS50180R
                                            Case "3"
                                                zaikoArrayList(b).zaiKuri = zaikoArrayList(b).zaiKuri - DenDataH(x).FS50180R
                                        End Select
                                    Case "5"
                                        Select Case DenDataH(x).FS50020R
                                            Case "1"
                                                zaikoArrayList(b).zaiKuri = zaikoArrayList(b).zaiKuri + DenDataH(x).FS50180R
                                            Case "2"
                                                zaikoArrayList(b).zaiKuri = zaikoArrayList(b).zaiKuri - DenDataH(x).FS50180R
                                        End Select
                                End Select
                            Else
                                ' FS50010R "1" goes to zaiSyu and "3" goes to zaiNyu. Under "5",
                                ' FS50020R "1" goes to zaiNyu and "2" goes to zaiSyu, and both
                                ' add. Elsewhere, FS50020R "2" and "3" subtract.
                                Select Case DenDataH(x).FS50010R
                                    Case "1"
                                        Select Case DenDataH(x).FS50020R
                                            Case "1"
                                                zaikoArrayList(b).zaiSyu = zaikoArrayList(b).zaiSyu + DenDataH(x).FS50180R
                                            Case "2"
                                                zaikoArrayList(b).zaiSyu = zaikoArrayList(b).zaiSyu - DenDataH(x).FS50180R
                                            Case "3"
                                                zaikoArrayList(b).zaiSyu = zaikoArrayList(b).zaiSyu - DenDataH(x).FS50180R
                                        End Select
                                    Case "3"
                                        Select Case DenDataH(x).FS50020R
                                            Case "1"
                                                zaikoArrayList(b).zaiNyu = zaikoArrayList(b).zaiNyu + DenDataH(x).FS50180R
                                            Case "2"
                                                zaikoArrayList(b).zaiNyu = zaikoArrayList(b).zaiNyu - DenDataH(x).FS50180R
                                            Case "3"
                                                zaikoArrayList(b).zaiNyu = zaikoArrayList(b).zaiNyu - DenDataH(x).FS50180R
                                        End Select
                                    Case "5"
                                        Select Case DenDataH(x).FS50020R
                                            Case "1"
                                                zaikoArrayList(b).zaiNyu = zaikoArrayList(b).zaiNyu + DenDataH(x).FS50180R
                                            Case "2"
                                                zaikoArrayList(b).zaiSyu = zaikoArrayList(b).zaiSyu + DenDataH(x).FS50180R
                                        End Select
                                End Select
                                ' Counted for every matched in-period record, even when its codes
                                ' fall through both Select Case blocks without changing any total.
                                zaikoArrayList(b).zaiDataCnt += 1
                            End If
                        End If
                        ' (x + 1) Mod 100 equals x + 1 while fewer than 100 records are done, so
                        ' the bar refreshes on each of the first 99 records and then on every
                        ' 100th. For example, x = 5 gives 6 and refreshes, x = 150 gives 51 and
                        ' skips, and x = 199 gives 0 and refreshes.
                        Dim iii As Single = (x + 1) Mod 100
                        If iii = 0 Or iii = x + 1 Then
                            MellaVex.ToolStripStatusLabelCnt.Text = (x + 1) & "件処理中です…"
                            '進捗表示バーの値
                            MellaVex.ToolStripPrgBar.Value = x + 1
                            Application.DoEvents()
                        End If

                        ' Also refreshes the label on the last record, so the shown count ends at
                        ' DenDataH.Count even when that total is not a multiple of 100. The bar
                        ' value is not set here.
                        Dim yyy As Single = (x + 1) Mod 100
                        If yyy = 0 Or x + 1 = DenDataH.Count Then
                            MellaVex.ToolStripStatusLabelCnt.Text = (x + 1) & "件処理中です…"
                            Application.DoEvents()
                        End If
                    Next
                    With MellaVex.ToolStripPrgBar
                        '進捗表示バー　不可視
                        .Visible = False
                        .Text = Nothing
                    End With

                    MellaVex.ToolStripStatusLabelCnt.Text = Nothing

                Else
                    errProc("COMMONMDL-zaikoDataSyu", "集計範囲取得に失敗しました")
                End If

            End If

            ' Runs even when fetchMei or fromToSet failed, and its Boolean reaches the caller
            ' through the ByRef blntana.
            blntana = FZ60TG(inpDate, zaikoArrayList)

            If FC00310Z = "2" Then

                With MellaVex.ToolStripPrgBar
                    '進捗表示バー　表示
                    .Visible = True
                    .Maximum = zaikoArrayList.Count
                End With
                MellaVex.ToolStripStatusLabelCnt.Text = Nothing

                ' Codes of the fetched records, in the same order as DenDataH.
                Dim depCodeHalf As New ArrayList

                For z = 0 To (DenDataH.Count - 1)
                    depCodeHalf.Add(DenDataH(z).FS50120R)
                Next

                Dim samadata As New ArrayList
                Dim tanaData As New ArrayList

                strSQL = Nothing
                ' Single quotes in inpDate are doubled before being spliced into the SQL literal.
                ' Sorting by FZ60020 and then FZ60010 descending groups each code's rows together,
                ' with the highest FZ60010 first.
                strSQL = "select * from FZ60 where FZ60010 <'" & Replace(inpDate, "'", "''") & "'"
                strSQL += " order by FZ60020,FZ60010 DESC"
                If fetchFZ60(strSQL, tanaData) Then

                    ' samadata holds FZ60020R in the same order as tanaData. Both lists stay empty
                    ' when fetchFZ60 returns False.
                    For z = 0 To (tanaData.Count - 1)
                        samadata.Add(tanaData(z).FZ60020R)
                    Next

                End If

                For a = 0 To (zaikoArrayList.Count - 1)
                    '商品単価
                    Dim tgTanka As Single
                    ' The "Before" result picks the price. -999999 falls back to zaiTgTanka, 0
                    ' keeps the current zaiTanka, and any other value is written to zaiTanka and
                    ' zaiIdoTanka. For example, with zaiTgTanka 120, a result of 0 leaves both
                    ' fields untouched, while -999999 sets both to 120.
                    tgTanka = 在庫管理売上原価("Before", _
                                               zaikoArrayList, _
                                               newZaiArrayList, _
                                               tanaData, _
                                               samadata, _
                                               a, _
                                               inpDate, _
                                               DenDataH, _
                                               depCodeHalf)

                    If tgTanka <> -999999 Then
                        If tgTanka <> 0 Then
                            zaikoArrayList(a).zaiTanka = tgTanka
                            zaikoArrayList(a).zaiIdoTanka = tgTanka
                        End If
                    Else
                        If zaikoArrayList(a).zaiTgTanka <> 0 Then
                            zaikoArrayList(a).zaiTanka = zaikoArrayList(a).zaiTgTanka
                            zaikoArrayList(a).zaiIdoTanka = zaikoArrayList(a).zaiTgTanka
                        End If
                    End If
                    ' The "Next" result is written to zaiKuriTanka without the zero or -999999
                    ' checks applied above.
                    zaikoArrayList(a).zaiKuriTanka = 在庫管理売上原価("Next", _
                                                                      zaikoArrayList, _
                                                                      newZaiArrayList, _
                                                                      tanaData, _
                                                                      samadata, _
                                                                      a, _
                                                                      inpDate, _
                                                                      DenDataH, _
                                                                      depCodeHalf)

                    ' Refreshes every 10 items and on the last one, matching the bar's Maximum of
                    ' zaikoArrayList.Count.
                    Dim www As Single = (a + 1) Mod 10

                    If www = 0 Or a + 1 = zaikoArrayList.Count Then
                        MellaVex.ToolStripStatusLabelCnt.Text = (a + 1) & "件処理中です…"
                        '進捗表示バーの値
                        MellaVex.ToolStripPrgBar.Value = a + 1
                        Application.DoEvents()
                    End If

                Next

            End If
            ' Drops the fetched records and hides the progress display whether or not the price
            ' step ran.
            DenDataH.Clear()
            MellaVex.ToolStripPrgBar.Visible = False
            MellaVex.ToolStripStatusLabelCnt.Text = Nothing

            '虫眼鏡、砂時計マウスカーソル
            Cursor.Current = Cursors.Default

            zaikoDataSyu = True

        Catch ex As Exception
            Throw
        Finally
            ' Restores the cursor even when an exception is being rethrown.
            Cursor.Current = Cursors.Default
        End Try

    End Function

End Module
