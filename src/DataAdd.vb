' Copies the FS50 rows of one kind, chosen by the uri, nyu and shi radio buttons (none of them
' checked means kind 4), back into FS50 as new rows whose two date columns are moved forward six
' months or one year; a further handler rewrites the middle date part of each FS50 row to 04. Each
' copy handler reads its source rows once through FETCHCLS.fetchMei and walks them in FS50050
' order. Each time FS50050 changes, it draws a fresh number from the FD00 counter row through
' FETCHCLS.updDenNo, and it inserts every row under that number through FETCHCLS.exeSQL. Text
' values reach the SQL through SqlLiteral, and the handlers keep no state between clicks.
Option Explicit On

Public Class DataAdd

    ''' <summary>月間データ作成</summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim sq As String = Nothing
        ' Filled by fetchMei with one object per FS50 row; the members are read late-bound through
        ' their ...R properties, so a wrong member name fails only at run time.
        Dim alFS50 As New ArrayList

        ' j is the month offset given to DateAdd below, so 6 moves each date half a year forward;
        ' i is a Long, so every ArrayList index goes through CInt.
        Dim i As Long = 0, j As Integer = 6
        Dim den As Long = 0
        Dim buf As String = Nothing
        ' Holds the source FS50050 of the previous row. Starting at 0 means the first row draws a
        ' new number unless its own FS50050R is 0, in which case den stays 0 until the number
        ' changes.
        Dim denOld As Long = 0
        
        Try
            '項目セット
            If uri.Checked Then
                ' The first checked button wins, and the resulting code filters the select below.
                buf = "1"
            ElseIf nyu.Checked Then
                buf = "2"
            ElseIf shi.Checked Then
                buf = "3"
            Else
                buf = "4"
            End If
            
            'データ取得用ＳＱＬ組み立て
            sq = "select * from FS50 where FS50010 = '" & buf & "'"
            ' Ordering by FS50050 keeps rows that share a source number next to each other, so the
            ' change test below draws one new number per run of equal values. Without it, a number
            ' met again later would get a second new number.
            sq &= " order by FS50050"
            '日付比較用取得コード
            If FETCHCLS.fetchMei(sq, alFS50) = True Then
                ' Reached only when fetchMei returns True; on False the handler ends with no
                ' inserts and no message.
                Cursor.Current = Cursors.WaitCursor

                ' The list is fetched before any insert, so rows added in this loop are not read
                ' again in the same run; an empty list skips the loop.
                For i = 0 To alFS50.Count - 1
                    '同一伝票で伝票番号を採番するため
                    If denOld <> alFS50(CInt(i)).FS50050R Then
                        sq = Nothing
                        ' The counter column follows the row's kind: 1 uses FD00020, 2 FD00030, 3
                        ' FD00040, and anything else FD00050, all on the FD00 row whose FD00010 is
                        ' '1'. Because the select filtered on FS50010, one run always uses a
                        ' single column.
                        If alFS50(CInt(i)).FS50010R = "1" Then
                            '売上
                            sq = "update FD00 set FD00020 = FD00020 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00020 as denNo from FD00 where FD00010 = '1'"
                        ElseIf alFS50(CInt(i)).FS50010R = "2" Then
                            '入金
                            sq = "update FD00 set FD00030 = FD00030 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00030 as denNo from FD00 where FD00010 = '1'"
                        ElseIf alFS50(CInt(i)).FS50010R = "3" Then
                            '仕入
                            sq = "update FD00 set FD00040 = FD00040 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00040 as denNo from FD00 where FD00010 = '1'"
                        Else
                            '支払
                            sq = "update FD00 set FD00050 = FD00050 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00050 as denNo from FD00 where FD00010 = '1'"

                        End If
                        ' The batch increments the counter and selects it back as denNo, and den
                        ' takes updDenNo's return. den is reused for following rows until FS50050
                        ' changes; for example, source numbers 7, 7, 9 with the counter at 100
                        ' become 101, 101, 102.
                        den = FETCHCLS.updDenNo(sq)
                        ' Stores the source number, not den, so the next comparison is made
                        ' between source values.
                        denOld = alFS50(CInt(i)).FS50050R
                    End If
                    sq = Nothing
                    sq &= "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                    sq &= "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                    sq &= "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                    sq &= "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                    sq &= "FS50270)"
                    sq &= " values("
                    ' Values follow the same order as the 27 listed columns; text columns are
                    ' quoted and escaped through SqlLiteral.
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50010R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50020R) & "',"
                    ' DateAdd keeps the day of month unless the target month is shorter, in which
                    ' case it uses that month's last day, so a 31st moved into a 30-day month
                    ' becomes the 30th. CStr writes the result in the current culture's date
                    ' format.
                    sq &= "'" & CStr(DateAdd("m", j, alFS50(CInt(i)).FS50030R)) & "',"
                    sq &= "'" & CStr(DateAdd("m", j, alFS50(CInt(i)).FS50040R)) & "',"
                    ' The new number replaces FS50050 while FS50060 is copied, so each copied line
                    ' keeps its place within its voucher.
                    sq &= den & ","
                    sq &= alFS50(CInt(i)).FS50060R & ","
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50070R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50080R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50090R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50100R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50110R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50120R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50130R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50140R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50150R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50160R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50170R) & "',"
                    ' FS50180R to FS50220R are appended unquoted as numeric literals, in whatever
                    ' string form each value converts to.
                    sq &= alFS50(CInt(i)).FS50180R & ","
                    sq &= alFS50(CInt(i)).FS50190R & ","
                    sq &= alFS50(CInt(i)).FS50200R & ","
                    sq &= alFS50(CInt(i)).FS50210R & ","
                    sq &= alFS50(CInt(i)).FS50220R & ","
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50230R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50240R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50250R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50260R) & "',"
                    ' FS50270 gets the date of the run instead of a copied value.
                    sq &= "'" & CStr(System.DateTime.Today) & "');"
                    ' A failed insert only shows a message and the loop goes on; nothing here
                    ' undoes the counter increment already made for that number.
                    If FETCHCLS.exeSQL(sq, Nothing, Nothing) = False Then
                        MsgBox("インサートエラー", MsgBoxStyle.Exclamation, "ARTeMiS")
                    End If
                Next
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            ' A bare Throw passes the exception on with its original stack trace; nothing here
            ' reports it or restores the cursor.
            Throw
        End Try
    End Sub
   
    ''' <summary>年間データ作成</summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim sq As String = Nothing
        Dim alFS50 As New ArrayList

        ' Same flow as the monthly handler, except that j counts years: DateAdd with "yyyy" and 1
        ' moves each date one year forward, and a 29 February becomes 28 February.
        Dim i As Long = 0, j As Integer = 1
        Dim den As Long = 0
        Dim buf As String = Nothing
        Dim denOld As Long = 0

        Try
            '項目セット
            If uri.Checked Then
                buf = "1"
            ElseIf nyu.Checked Then
                buf = "2"
            ElseIf shi.Checked Then
                buf = "3"
            Else
                buf = "4"
            End If

            'データ取得用ＳＱＬ組み立て
            sq = "select * from FS50 where FS50010 = '" & buf & "'"
            sq &= " order by FS50050"
            '日付比較用取得コード
            If FETCHCLS.fetchMei(sq, alFS50) = True Then
                Cursor.Current = Cursors.WaitCursor

                For i = 0 To alFS50.Count - 1
                    '同一伝票で伝票番号を採番するため
                    If denOld <> alFS50(CInt(i)).FS50050R Then
                        sq = Nothing
                        If alFS50(CInt(i)).FS50010R = "1" Then
                            '売上
                            sq = "update FD00 set FD00020 = FD00020 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00020 as denNo from FD00 where FD00010 = '1'"
                        ElseIf alFS50(CInt(i)).FS50010R = "2" Then
                            '入金
                            sq = "update FD00 set FD00030 = FD00030 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00030 as denNo from FD00 where FD00010 = '1'"
                        ElseIf alFS50(CInt(i)).FS50010R = "3" Then
                            '仕入
                            sq = "update FD00 set FD00040 = FD00040 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00040 as denNo from FD00 where FD00010 = '1'"
                        Else
                            '支払
                            sq = "update FD00 set FD00050 = FD00050 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00050 as denNo from FD00 where FD00010 = '1'"
                           
                        End If
                        den = FETCHCLS.updDenNo(sq)
                        denOld = alFS50(CInt(i)).FS50050R
                    End If
                    sq = Nothing
                    sq &= "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                    sq &= "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                    sq &= "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                    sq &= "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                    sq &= "FS50270)"
                    sq &= " values("
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50010R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50020R) & "',"
                    ' The interval string "yyyy" makes j a year count.
                    sq &= "'" & CStr(DateAdd("yyyy", j, alFS50(CInt(i)).FS50030R)) & "',"
                    sq &= "'" & CStr(DateAdd("yyyy", j, alFS50(CInt(i)).FS50040R)) & "',"
                    sq &= den & ","
                    sq &= alFS50(CInt(i)).FS50060R & ","
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50070R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50080R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50090R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50100R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50110R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50120R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50130R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50140R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50150R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50160R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50170R) & "',"
                    sq &= alFS50(CInt(i)).FS50180R & ","
                    sq &= alFS50(CInt(i)).FS50190R & ","
                    sq &= alFS50(CInt(i)).FS50200R & ","
                    sq &= alFS50(CInt(i)).FS50210R & ","
                    sq &= alFS50(CInt(i)).FS50220R & ","
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50230R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50240R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50250R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50260R) & "',"
                    sq &= "'" & CStr(System.DateTime.Today) & "');"
                    If FETCHCLS.exeSQL(sq, Nothing, Nothing) = False Then
                        MsgBox("インサートエラー", MsgBoxStyle.Exclamation, "ARTeMiS")
                    End If
                    ' Lets the form repaint and process pending events between inserts, so clicks
                    ' on this form can also be handled while the loop runs.
                    Application.DoEvents()
                Next
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>日付変換</summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim sq As String = Nothing
        Dim alFS50 As New ArrayList

        Dim i As Long = 0
        ' Receives the date parts of the value being rewritten; it is reused for FS50030 and then
        ' for FS50040.
        Dim buf() As String = {}
        Try
            ' Reads every FS50 row, of all kinds, without a filter or an order.
            sq = "select * from FS50"


            '日付比較用取得コード
            If FETCHCLS.fetchMei(sq, alFS50) = True Then
                Cursor.Current = Cursors.WaitCursor

                For i = 0 To alFS50.Count - 1
                    ' Splitting on COMMONMDL.sMark must give at least three parts. With fewer,
                    ' buf(2) throws, the loop stops at that row and the exception is rethrown.
                    buf = Split(alFS50(CInt(i)).FS50030R, COMMONMDL.sMark)
                    sq = Nothing
                    ' Only the middle part is replaced: parts A, 11, B become A, 04, B. The first
                    ' and third parts are kept as written, and any parts after the third are
                    ' dropped.
                    sq = "update FS50 set FS50030 = '" & SqlLiteral(buf(0) & COMMONMDL.sMark & "04" & COMMONMDL.sMark & buf(2)) & "',"
                    buf = Split(alFS50(CInt(i)).FS50040R, COMMONMDL.sMark)
                    sq &= "FS50040 = '" & SqlLiteral(buf(0) & COMMONMDL.sMark & "04" & COMMONMDL.sMark & buf(2)) & "'"
                    ' The row is located by FS50010, FS50050 and FS50060 as read above, so every
                    ' row sharing those three values receives the same update.
                    sq &= " where  FS50010 = '" & SqlLiteral(alFS50(CInt(i)).FS50010R) & "'"
                    sq &= " and FS50050 = " & alFS50(CInt(i)).FS50050R
                    sq &= " and FS50060 = " & alFS50(CInt(i)).FS50060R
                    If FETCHCLS.exeSQL(sq, Nothing, Nothing) = False Then
                        ' A failed update shows a short message and the loop continues with the
                        ' next row.
                        MsgBox("update-err")
                    End If
                Next
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception

            Throw
        End Try
    End Sub


 

    ''' <summary>年間データ作成(<>'*')</summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim sq As String = Nothing
        Dim alFS50 As New ArrayList

        ' Same yearly shift as Button2, j being one year.
        Dim i As Long = 0, j As Integer = 1
        Dim k As Integer = 0
        Dim den As Long = 0
        Dim buf As String = Nothing
        Dim denOld As Long = 0

        Try
            '項目セット
            If uri.Checked Then
                buf = "1"
            ElseIf nyu.Checked Then
                buf = "2"
            ElseIf shi.Checked Then
                buf = "3"
            Else
                buf = "4"
            End If

            'データ取得用ＳＱＬ組み立て
            sq = "select * from FS50 where FS50010 = '" & buf & "'"
            ' Rows whose FS50260 is '*' are left out of the copy. Rows with a NULL FS50260 are
            ' left out too, because a comparison with NULL is not true in SQL.
            sq &= " and FS50260 <> '*'"
            sq &= " order by FS50050"
            '日付比較用取得コード
            If FETCHCLS.fetchMei(sq, alFS50) = True Then
                Cursor.Current = Cursors.WaitCursor

                For i = 0 To alFS50.Count - 1
                    '同一伝票で伝票番号を採番するため
                    If denOld <> alFS50(CInt(i)).FS50050R Then
                        sq = Nothing
                        If alFS50(CInt(i)).FS50010R = "1" Then
                            '売上
                            sq = "update FD00 set FD00020 = FD00020 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00020 as denNo from FD00 where FD00010 = '1'"
                        ElseIf alFS50(CInt(i)).FS50010R = "2" Then
                            '入金
                            sq = "update FD00 set FD00030 = FD00030 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00030 as denNo from FD00 where FD00010 = '1'"
                        ElseIf alFS50(CInt(i)).FS50010R = "3" Then
                            '仕入
                            sq = "update FD00 set FD00040 = FD00040 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00040 as denNo from FD00 where FD00010 = '1'"
                        Else
                            '支払
                            sq = "update FD00 set FD00050 = FD00050 + 1"
                            sq &= " where FD00010 = '1';"
                            sq &= "select FD00050 as denNo from FD00 where FD00010 = '1'"

                        End If
                        ' Numbering works as in the monthly handler: a new number is drawn only
                        ' when the source FS50050 changes.
                        den = FETCHCLS.updDenNo(sq)
                        denOld = alFS50(CInt(i)).FS50050R
                    End If

                    sq = Nothing
                    sq &= "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,"
                    sq &= "FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120,"
                    sq &= "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,"
                    sq &= "FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,"
                    sq &= "FS50270)"
                    sq &= " values("
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50010R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50020R) & "',"

                    sq &= "'" & CStr(DateAdd("yyyy", j, alFS50(CInt(i)).FS50030R)) & "',"
                    sq &= "'" & CStr(DateAdd("yyyy", j, alFS50(CInt(i)).FS50040R)) & "',"
                    sq &= den & ","
                    sq &= alFS50(CInt(i)).FS50060R & ","
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50070R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50080R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50090R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50100R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50110R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50120R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50130R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50140R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50150R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50160R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50170R) & "',"
                    sq &= alFS50(CInt(i)).FS50180R & ","
                    sq &= alFS50(CInt(i)).FS50190R & ","
                    sq &= alFS50(CInt(i)).FS50200R & ","
                    sq &= alFS50(CInt(i)).FS50210R & ","
                    sq &= alFS50(CInt(i)).FS50220R & ","
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50230R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50240R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50250R) & "',"
                    sq &= "'" & SqlLiteral(alFS50(CInt(i)).FS50260R) & "',"
                    sq &= "'" & CStr(System.DateTime.Today) & "');"
                    If FETCHCLS.exeSQL(sq, Nothing, Nothing) = False Then
                        MsgBox("インサートエラー", MsgBoxStyle.Exclamation, "ARTeMiS")
                    End If
                    ' Processes pending window messages after each insert, as in the yearly
                    ' handler.
                    Application.DoEvents()
                Next
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>文字列リテラル用に引用符を二重化</summary>
    Private Shared Function SqlLiteral(ByVal value As Object) As String
        ' Nothing and DBNull both become an empty string, so a NULL text column is written as ''
        ' rather than as NULL.
        If value Is Nothing OrElse IsDBNull(value) Then
            Return String.Empty
        End If
        ' Doubling every single quote keeps the value inside its literal, so it's becomes it''s.
        ' CStr converts non-string values using the current culture.
        Return CStr(value).Replace("'", "''")
    End Function
End Class
