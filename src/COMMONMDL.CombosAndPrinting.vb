Option Strict Off
Option Explicit On

Partial Module COMMONMDL

    '----------------------------------------------------------------------
    '機能：年コンボボックスの設定
    '引数：IN  setCmb   -> 年コンボボックス
    '　　：IN  nowDate  -> 基準日（省略時は本日）
    '　　：IN  blnSel   -> True:一覧が設定済みなら選択のみ行う
    '　　：IN  blnNext  -> True:基準年の翌年まで一覧に含める
    '戻値：年をコンボボックスへセット
    '----------------------------------------------------------------------
    Public Function setNen(ByVal setCmb As ComboBox, Optional ByVal nowDate As String = Nothing,
                           Optional ByVal blnSel As Boolean = False, Optional ByVal blnNext As Boolean = False) As Boolean
        ' The ten slots are passed to yearStart, and whatever it leaves in them becomes the
        ' starting year list.
        Dim setYear(9) As String
        Dim tIDAY() As String
        Dim i As Integer
        Try
            ' Element 0 of the split is used as the year and element 1 as the month, so the date
            ' text must begin with year and month separated by sMark.
            If nowDate <> vbNullString Then
                tIDAY = Split(cnvSeireki(nowDate), sMark)
            Else
                tIDAY = Split(Date.Today, sMark)
            End If

            ' With blnSel set and the base year already listed, the items are kept and only the
            ' selection below changes; otherwise the list is rebuilt from scratch.
            If Not (blnSel And setCmb.Items.Contains(tIDAY(0))) Then
                If Not yearStart(setYear) Then Return False
                Dim years As New List(Of String)(setYear)
                ' The base year is added when missing and, with blnNext, the year after it too, so
                ' a base of 2024 also adds "2025" if absent.
                If Not years.Contains(tIDAY(0)) Then years.Add(tIDAY(0))
                If blnNext And Not years.Contains(CStr(CInt(tIDAY(0)) + 1)) Then years.Add(CStr(CInt(tIDAY(0)) + 1))
                ' Sorting is by text, which gives the same order as numbers for four-digit years.
                years.Sort()
                With setCmb
                    .BeginUpdate()
                    .Items.Clear()
                    For i = 0 To years.Count - 1
                        .Items.Add(years(i))
                    Next
                    .EndUpdate()
                End With
            End If
            ' Both paths leave the base year in the list, so IndexOf finds it here and the base
            ' year ends up selected.
            setCmb.SelectedIndex = setCmb.Items.IndexOf(tIDAY(0))

            ' False comes back only when yearStart reports failure; any exception is rethrown to
            ' the caller.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------------------------------
    '機能：月コンボボックスの設定
    '引数：IN  setCmb   -> 月コンボボックス
    '　　：IN  nowDate  -> 基準日（省略時は本日）
    '　　：IN  blnSel   -> True:一覧が設定済みなら選択のみ行う
    '戻値：月をコンボボックスへセット
    '----------------------------------------------------------------------
    Public Function setMdate(ByVal setCmb As ComboBox, Optional ByVal nowDate As String = Nothing,
                             Optional ByVal blnSel As Boolean = False) As Boolean
        Dim tIDAY() As String
        Dim i As Integer
        Try
            If nowDate <> vbNullString Then
                tIDAY = Split(cnvSeireki(nowDate), sMark)
            Else
                tIDAY = Split(Date.Today, sMark)
            End If

            ' With blnSel set and an item count already equal to setMonth's length, the existing
            ' items are left in place.
            If Not (blnSel And setCmb.Items.Count = setMonth.Length) Then
                With setCmb
                    .BeginUpdate()
                    .Items.Clear()
                    For i = 0 To setMonth.Length - 1
                        .Items.Add(setMonth(i))
                    Next
                    .EndUpdate()
                End With
            End If
            ' Item i must hold month i+1, so month text "03" selects index 2; a month beyond the
            ' item count throws.
            setCmb.SelectedIndex = CInt(tIDAY(1)) - 1

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------------------------------
    '機能：印刷座標の補正
    '引数：IN  sender   -> 印刷中のPrintDocument
    '　　：IN  g        -> 印刷ページのGraphics
    '備考：Monoのプリンタ出力は座標(1/100インチ)をポイントとして描くため、
    '　　　プレビュー以外では0.72倍して用紙上の本来の位置に描く
    '----------------------------------------------------------------------
    Public Sub prtScaleSet(ByVal sender As Object, ByVal g As Graphics)
        ' Under the .NET Framework the Mono.Runtime type is not found, so the page keeps its
        ' normal scale.
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        If CType(sender, Printing.PrintDocument).PrintController.IsPreview Then Exit Sub
        ' Resetting first stops the scale from compounding when the Graphics already carries a
        ' transform. The factor 0.72 turns hundredths of an inch into points: 100 units, one inch,
        ' become 72 points, also one inch.
        g.ResetTransform()
        g.ScaleTransform(0.72F, 0.72F)
    End Sub

    '----------------------------------------------------------------------
    '機能：罫線の描画
    '引数：IN  g        -> 印刷ページのGraphics
    '　　：IN  p        -> ペン
    '　　：IN  x1～y2   -> 始点・終点(1/100インチ)
    '備考：Monoのプリンタ出力は線だけを1/100インチからポイントへ換算するため、
    '　　　prtScaleSetで縮小したページではポイント単位で引き、文字と位置を揃える
    '----------------------------------------------------------------------
    Public Sub prtLineDraw(ByVal g As Graphics, ByVal p As Pen, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        Dim unit As GraphicsUnit = g.PageUnit
        ' A non-identity transform is taken as the sign that prtScaleSet shrank the page, so the
        ' line is then drawn in points.
        If Not g.Transform.IsIdentity Then g.PageUnit = GraphicsUnit.Point
        g.DrawLine(p, x1, y1, x2, y2)
        ' The earlier unit is restored so that later drawing calls keep their own units.
        g.PageUnit = unit
    End Sub

    '----------------------------------------------------------------------
    '機能：プレビューの用紙設定(QueryPageSettings)
    '引数：IN  sender   -> 印刷中のPrintDocument
    '　　：IN  e        -> ページ設定
    '備考：Monoのプレビューは用紙の向きを見ずに縦長のページを作るため、
    '　　　横向きの文書では用紙の幅と高さを入れ替える
    '----------------------------------------------------------------------
    Public Sub prtPageSet(ByVal sender As Object, ByVal e As Printing.QueryPageSettingsEventArgs)
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        If Not CType(sender, Printing.PrintDocument).PrintController.IsPreview Then Exit Sub
        If Not e.PageSettings.Landscape Then Exit Sub
        With e.PageSettings.PaperSize
            ' Width and height are swapped under the same paper name, so a size of 827 by 1169
            ' becomes 1169 by 827.
            e.PageSettings.PaperSize = New Printing.PaperSize(.PaperName, .Height, .Width)
        End With
    End Sub

End Module
