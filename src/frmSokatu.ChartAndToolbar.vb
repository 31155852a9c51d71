' Builds the summary form's two comparison charts, its list view columns and its toolbar. soGraph
' reads konDataR for the month labels and actual figures. It reads either zenDataR or tMokuR for
' the comparison figures, depending on opZen. It then adds a sales chart and a gross-profit chart
' side by side on a late-bound worksheet object. viewInt lays out the list view headers to match
' opMk. toolStripMenuSet fills a tool strip and wires its click handlers.
Partial Public Class frmSokatu
    Inherits System.Windows.Forms.Form

#Region "変数宣言"
#End Region

#Region "グラフ作成"
    ''' <summary>
    ''' Returns True on success, and any exception is rethrown to the caller unchanged. intMax caps
    ''' the value series but not the labels. For example, with 12 konDataR rows and intMax = 5,
    ''' wkYMaster gets 12 month labels while each value array gets 6 entries (indexes 0 to 5).
    ''' </summary>
    Private Function soGraph(ByVal wsName As Object, ByVal intMax As Integer) As Boolean

        Dim gcObj As Object

        Dim i As Integer = 0
        Dim j As Integer = 0

        gcObj = New Object

        ' The arrays are declared with upper bound -1, so they start empty and grow by one slot
        ' per kept row through ReDim Preserve. An empty source leaves its array empty.
        Dim wkYMaster(-1) As Object
        Dim wkVal1(-1), wkVal2(-1) As Object
        Dim wkVal3(-1), wkVal4(-1) As Object

        Try
            ' Category labels come from every konDataR row, with no intMax check.
            For i = 0 To konDataR.Count - 1
                ReDim Preserve wkYMaster(i)
                wkYMaster(i) = konDataR.Item(i).strMonth
            Next

            ' opZen picks the comparison source: prior-year rows (lngUri, lngAra) when checked,
            ' otherwise target rows (tMkuri, tMkAra). wkVal1 feeds the sales chart and wkVal2 the
            ' gross-profit chart.
            If opZen.Checked = True Then
                For i = 0 To zenDataR.Count - 1
                    If i <= intMax Then
                        ReDim Preserve wkVal1(i)
                        ReDim Preserve wkVal2(i)

                        wkVal1(i) = zenDataR.Item(i).lngUri                        '保存データのすべて
                        wkVal2(i) = zenDataR.Item(i).lngAra
                    End If
                Next
            Else
                For i = 0 To tMokuR.Count - 1
                    If i <= intMax Then
                        ReDim Preserve wkVal1(i)
                        ReDim Preserve wkVal2(i)

                        wkVal1(i) = tMokuR.Item(i).tMkuri                        '保存データのすべて
                        wkVal2(i) = tMokuR.Item(i).tMkAra
                    End If
                Next
            End If

            ' Actual sales and gross profit come from konDataR with the same intMax cap, giving
            ' wkVal3 for the sales chart and wkVal4 for the gross-profit chart.
            For i = 0 To konDataR.Count - 1

                If i <= intMax Then
                    ReDim Preserve wkVal3(i)
                    ReDim Preserve wkVal4(i)

                    wkVal3(i) = konDataR.Item(i).lngUri                        '保存データのすべて
                    wkVal4(i) = konDataR.Item(i).lngAra
                End If
            Next

            '--------------------------------------使い方------------------------------------------
            ' ワークシートのオブジェクト.ChartObjects.Add(左位置, 上位置, 幅, 高さ)
            ' ここが左位置、上の位置、幅、高さの指定
            '--------------------------------------------------------------------------------------
            gcObj = wsName.ChartObjects.Add(10, 364, 350, 200)

            'タイプの指定
            gcObj.Chart.ChartType = 65

            '凡例の表示（Trueが表示、Falseが非表示）
            gcObj.Chart.HasLegend = True

            Dim SeriesElem1 As Object

            ' The comparison series is the one that carries the month labels through XValues. Its
            ' name follows the same opZen choice used to fill wkVal1.
            SeriesElem1 = gcObj.Chart.SeriesCollection.NewSeries

            If opZen.Checked = True Then
                SeriesElem1.Name = "前年"
            Else
                SeriesElem1.Name = "目標"
            End If

            SeriesElem1.Values = wkVal1
            SeriesElem1.XValues = wkYMaster
            SeriesElem1 = Nothing

            Dim SeriesElem2 As Object
            SeriesElem2 = gcObj.Chart.SeriesCollection.NewSeries
            SeriesElem2.Name = "実績"
            SeriesElem2.Values = wkVal3
            SeriesElem2 = Nothing

            'グラフのタイトル
            With gcObj.Chart
                .HasTitle = True '<---Trueにするのを忘れない！
                .ChartTitle.Text = "売上推移"
                'タイトルの装飾
                With .ChartTitle
                    .Font.Size = 12
                End With
            End With

            gcObj = Nothing

            ' gcObj is reused for the second chart. Its left position of 370 equals 10 + 350 + 10,
            ' so it sits just right of the first chart with a 10-point gap, at the same top and
            ' size.
            gcObj = wsName.ChartObjects.Add(370, 364, 350, 200)

            'タイプの指定
            gcObj.Chart.ChartType = 65

            '凡例の表示（Trueが表示、Falseが非表示）
            gcObj.Chart.HasLegend = True

            Dim SeriesElem3 As Object
            SeriesElem3 = gcObj.Chart.SeriesCollection.NewSeries

            If opZen.Checked = True Then
                SeriesElem3.Name = "前年"
            Else
                SeriesElem3.Name = "目標"
            End If

            SeriesElem3.Values = wkVal2
            SeriesElem3.XValues = wkYMaster
            SeriesElem3 = Nothing

            Dim SeriesElem4 As Object
            SeriesElem4 = gcObj.Chart.SeriesCollection.NewSeries
            SeriesElem4.Name = "実績"
            SeriesElem4.Values = wkVal4
            SeriesElem4 = Nothing

            'グラフのタイトル
            With gcObj.Chart
                .HasTitle = True '<---Trueにするのを忘れない！
                .ChartTitle.Text = "粗利推移"
                With .ChartTitle
                    .Font.Size = 12
                End With
            End With

            gcObj = Nothing

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Builds the list view headers and rethrows any error. The ten column widths add up to
    ''' 60+80+80+60+80+80+80+60+80+60 = 720, which matches the view width set below.
    ''' </summary>
    Private Function viewInt() As Boolean

        Try
            With soView
                ' Clearing first keeps repeated calls from appending a second set of headers.
                .Columns.Clear()          'Add前に必ず列をクリアする
                .Width = 720             'ビューの幅

                .View = View.Details             'Detailsを指定
                .LabelEdit = False          '編集は不可
                .HideSelection = False          '別のコントロールにフォーカスが移っても項目を選択状態のままにする
                .AllowColumnReorder = True          '列の順序の入れ替えを許可
                .FullRowSelect = True          '行全体を選択するようにする
                .GridLines = True          'グリッドを表示

                .Columns.Add("年月", 60, HorizontalAlignment.Left)
                ' This branch tests opMk, whereas soGraph tests opZen, so the header labels and
                ' the chart data follow different controls.
                If opMk.Checked Then
                    .Columns.Add("目標売上", 80, HorizontalAlignment.Right)
                    .Columns.Add("目標粗利", 80, HorizontalAlignment.Right)
                Else
                    .Columns.Add("前年売上", 80, HorizontalAlignment.Right)
                    .Columns.Add("前年粗利", 80, HorizontalAlignment.Right)
                End If
                ' After the comparison columns comes a second month column, then the actual
                ' figures, then a difference and achievement-rate pair for sales and for gross
                ' profit.
                .Columns.Add("年月", 60, HorizontalAlignment.Left)
                .Columns.Add("実績売上", 80, HorizontalAlignment.Right)
                .Columns.Add("実績粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("売上差額", 80, HorizontalAlignment.Right)
                .Columns.Add("達成率", 60, HorizontalAlignment.Right)
                .Columns.Add("粗利差額", 80, HorizontalAlignment.Right)
                .Columns.Add("達成率", 60, HorizontalAlignment.Right)
            End With

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

#Region "ツールメニュー"
    ''' <summary>
    ''' Items appear in the order added: search, Excel, a separator, then close. Unlike the other
    ''' two methods, this one reports errors through errProc with a "form-method" tag and does not
    ''' rethrow.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        Try
            '検索アイコンを追加する
            With Me.toolStripItemSearch
                .Text = "検索"
                ' Icons are loaded from an icons folder under the path returned by
                ' FETCHCLS.GetAppPath. A missing file throws and ends up in the catch below.
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/page_find.gif") 'アイコン定数の登録
            End With
            toolStripName.Items.Add(Me.toolStripItemSearch)

            'エクセルアイコンを追加する
            With Me.toolStripItemExcel
                .Text = "エクセル"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/table.gif") 'アイコン定数の登録
            End With
            toolStripName.Items.Add(Me.toolStripItemExcel) 'エクセルアイコンをツールバーに追加する
            toolStripName.Items.Add(Me.toolStripSep) '区切り文字を追加する

            '閉じるアイコンを追加する
            With Me.toolStripItemEnd
                .Text = "閉じる"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif") 'アイコン定数の登録
            End With
            toolStripName.Items.Add(Me.toolStripItemEnd)

            'ツールバー内ボタンのクリックイベント登録
            AddHandler toolStripItemSearch.Click, AddressOf Me.toolstripSearch_Click
            AddHandler toolStripItemExcel.Click, AddressOf Me.toolstripExcel_Click
            AddHandler toolStripItemEnd.Click, AddressOf Me.toolstripEnd_Click

        Catch ex As Exception
            errProc("frmSokatu-toolStripMenuSet", ex.ToString)
        End Try

    End Sub
#End Region

End Class
