' Builds a per-category sales chart and a per-category gross-profit chart on an Excel worksheet
' that is passed in as a late-bound object, and sets the sheet's column widths. Both chart
' routines read the category master FS40 to turn each code in bunKei into a display name. They
' then fill parallel label and value arrays and add a chart just below row lineCnt. The sales
' chart also inserts the page break and section heading, and the profit chart sits beside it at
' the same height. Exceptions are rethrown to the caller.
Option Strict Off
Option Explicit On

Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form


    '****************************************************************
    '*　@関数名　 : bunUriGraph
    '*　@機能　　 : 分類別売上グラフの作成
    '*　@戻り値　 :
    '*　@備考　　 :
    '****************************************************************
    Private Function bunUriGraph(ByVal ws As Object, ByRef bunKei As ArrayList, ByVal lineCnt As Long) As Boolean

        Dim wsChart As Object = New Object
        Dim bunAxis() As Object = New Object() {}
        Dim bunKeiAxis() As Object = New Object() {}
        Dim sql As String = Nothing
        Dim MS40 As New ArrayList
        Dim vbnFs40 As New ArrayList
        Dim nMS40 As Long = 0

        Try
            '分類マスターより、大分類を取得
            sql = "select * from FS40 order by FS40010"

            ' If the master fetch returns False, no chart is drawn, yet the function still returns
            ' True.
            If FETCHCLS.fetchFS40(sql, MS40) = True Then
                For i As Integer = 0 To MS40.Count - 1
                    ' vbnFs40 holds the codes in the same order as MS40, so an index found in it
                    ' also addresses the matching MS40 record.
                    vbnFs40.Add(MS40(i).FS40010R)
                Next

                ' Both arrays get one slot per bunKei entry. Entries with zero sales keep Nothing
                ' in both slots, so they remain in the series as blank points.
                ReDim bunAxis(bunKei.Count - 1)
                ReDim bunKeiAxis(bunKei.Count - 1)

                ' X軸メモリに表示する分類名の入力
                For i As Integer = 0 To bunKei.Count - 1

                    If bunKei(i).bunRuri <> 0 Then

                        nMS40 = vbnFs40.IndexOf(bunKei(i).bunCd)

                        ' A code missing from the master leaves its label Nothing while its value
                        ' is still plotted.
                        If nMS40 <> -1 Then
                            bunAxis(i) = MS40(nMS40).FS40020R
                        End If

                        bunKeiAxis(i) = bunKei(i).bunRuri

                    End If

                Next

                ws.Rows(lineCnt + 3).PageBreak = -4135 ' xlPageBreakManual

                ws.Cells(lineCnt + 3, 1).Value = "【" & "分類別グラフ" & "】"
                ' グラフの統計値をプロットするグラフオブジェクトを作成する
                wsChart = ws.ChartObjects.Add(10, (lineCnt + 3) * 14, 200, 200 + bunKei.Count)

                wsChart.Chart.ChartType = 5 ' グラフタイプを設定する
                wsChart.Chart.HasLegend = True ' 凡例を表示する
                ' 描画用データを設定する
                With wsChart.Chart.SeriesCollection.NewSeries()
                    .Values = bunKeiAxis
                    .XValues = bunAxis
                End With
                With wsChart.Chart
                    .HasTitle = True
                    .ChartTitle.Text = "売上"
                    .ChartTitle.Font.Size = 10
                End With

                wsChart = Nothing
            End If

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '****************************************************************
    '*　@関数名　 : bunAraGraph
    '*　@機能　　 : 分類別粗利グラフの作成
    '*　@戻り値　 :
    '*　@備考　　 :
    '****************************************************************
    Private Function bunAraGraph(ByVal ws As Object, ByRef bunKei As ArrayList, ByVal lineCnt As Long) As Boolean

        Dim wsChart As Object = New Object
        Dim bunAxis() As Object = New Object() {}
        Dim bunKeiAxis As Object = New Object() {}
        Dim sql As String = Nothing
        Dim MS40 As New ArrayList
        Dim vbnFs40 As New ArrayList
        Dim nMS40 As Long = 0

        Try
            '分類マスターより、大分類を取得
            sql = "select * from FS40 order by FS40010"

            If FETCHCLS.fetchFS40(sql, MS40) = True Then
                For i As Integer = 0 To MS40.Count - 1
                    vbnFs40.Add(MS40(i).FS40010R)
                Next

                ReDim bunAxis(bunKei.Count - 1)
                ReDim bunKeiAxis(bunKei.Count - 1)

                ' X軸メモリに表示する分類名の入力
                For i As Integer = 0 To bunKei.Count - 1

                    ' Only entries with nonzero gross profit are written; the rest stay Nothing.
                    If bunKei(i).bunRara <> 0 Then
                        ' Each nonzero entry resizes both arrays to end at index i, so entries
                        ' after the last nonzero one are cut off. With five entries and the last
                        ' nonzero at index 2, the series has three points.
                        ReDim Preserve bunAxis(i)
                        ReDim Preserve bunKeiAxis(i)
                        nMS40 = vbnFs40.IndexOf(bunKei(i).bunCd)

                        If nMS40 <> -1 Then
                            bunAxis(i) = MS40(nMS40).FS40020R
                        End If

                        bunKeiAxis(i) = bunKei(i).bunRara

                    End If

                Next

                ' グラフの統計値をプロットするグラフオブジェクトを作成する
                wsChart = ws.ChartObjects.Add(220, (lineCnt + 3) * 14, 200, 200 + bunKei.Count)

                wsChart.Chart.ChartType = 5 ' グラフタイプを設定する
                wsChart.Chart.HasLegend = True ' 凡例を表示する
                ' 描画用データを設定する
                With wsChart.Chart.SeriesCollection.NewSeries()
                    .Values = bunKeiAxis
                    .XValues = bunAxis
                End With
                With wsChart.Chart
                    .HasTitle = True
                    .ChartTitle.Text = "粗利"
                End With

                wsChart = Nothing
            End If

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '****************************************************************
    '*　@関数名　 : bunFormat
    '*　@機能　　 : シートの基本レイアウト
    '*　@戻り値　 :
    '*　@備考　　 :
    '****************************************************************
    Private Function bunFormat(ByVal wsName As Object) As Boolean

        Try
            ' Widths are in Excel character units and cover columns A through J only; other
            ' columns keep their existing width.
            With wsName
                .Columns("A").ColumnWidth = 9
                .Columns("B").ColumnWidth = 20
                .Columns("C").ColumnWidth = 8
                .Columns("D").ColumnWidth = 8
                .Columns("E").ColumnWidth = 6
                .Columns("F").ColumnWidth = 8
                .Columns("G").ColumnWidth = 8
                .Columns("H").ColumnWidth = 6
                .Columns("I").ColumnWidth = 6
                .Columns("J").ColumnWidth = 6
            End With

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function



End Class
