Option Strict Off
Option Explicit On

Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drops customers whose balance, receipts, sales, tax and data count are all zero; on tab 2
    ''' with sorting checked, the result is whatever nyuSort returns.
    ''' </summary>
    Private Function shimeUriDataEdit(ByRef FT10ArrayList As ArrayList) As Boolean
        '機能：　集計した請求一覧データを編集する
        '戻り値：True
        '備考：　金額も変動もない得意先は表示しない。入金予定表は指定があれば入金予定日順に並べ替える
        Dim cnt As Integer = 0
        Try
            ' Iterating backward keeps RemoveAt from shifting the indices not yet visited.
            For cnt = FT10ArrayList.Count - 1 To 0 Step -1
                ' Members are resolved at run time because the ArrayList holds Object under Option
                ' Strict Off.
                If FT10ArrayList(cnt).urizZan = 0 And FT10ArrayList(cnt).uriNyu = 0 And _
                   FT10ArrayList(cnt).uriUri = 0 And FT10ArrayList(cnt).uriZei = 0 And _
                   FT10ArrayList(cnt).uriDataCnt = 0 Then
                    FT10ArrayList.RemoveAt(cnt)
                End If
            Next
            If seiPage.SelectedIndex = 2 And chkSort.Checked = True Then
                Return nyuSort(FT10ArrayList)
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
