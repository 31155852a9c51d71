' Writes the header of a payment schedule into the Excel worksheet passed in as a late-bound
' Object: the creation date, title and closing-date label in row 1, then nine column headings in
' row 2.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.text
Partial Public Class frmSeikyu
	Inherits System.Windows.Forms.Form

    '請求書作成MDL
    '
    '   機能：請求書を作成する
    '------------------------------------------------------------------------------------------------------
    Private Function nyuHeader(ByVal wsName As Object) As Boolean
        Try
            '----- ヘッダー置換 2002.06.02Add
            With wsName
                ' The date's text form follows the current culture, because Date.Today is joined
                ' to a string.
                .Cells(1, 1).Value = CObj(Date.Today & "作成") '---- 2012/03/21 Vista/7
                With .Range(.Cells(1, 3), .Cells(1, 4))
                    .MergeCells = True
                    .HorizontalAlignment = xlCenter
                    .Value = "入金予定表"
                End With
                ' G1 is built from the chosen year and month plus the day as returned by
                ' shimeChar, each joined by sMark.
                With .Range(.Cells(1, 7), .Cells(1, 7))
                    .Value = cmbNen.Text & sMark & cmbMonth.Text & sMark & shimeChar(cmbDay.Text) & "締"
                End With
                ' The centring and borders cover columns 1 to 9, matching the nine headings below.
                With .Range(.Cells(2, 1), .Cells(2, 9))
                    .HorizontalAlignment = xlCenter
                    .Borders(xlEdgeTop).LineStyle = xlContinuous
                    .Borders(xlEdgeBottom).LineStyle = xlContinuous
                End With
                .Cells(2, 1).Value = "コード"
                .Cells(2, 2).Value = "得意先名"
                .Cells(2, 3).Value = "約定日"
                .Cells(2, 4).Value = "繰越額"
                .Cells(2, 5).Value = "売上額"
                .Cells(2, 6).Value = "消費税額"
                .Cells(2, 7).Value = "入金予定額"
                .Cells(2, 8).Value = "入金予定日"
                .Cells(2, 9).Value = "残高"
            End With


            Return True
        Catch ex As Exception
            ' The exception is rethrown as is, so callers get either True or an exception, never
            ' False.
            Throw
        End Try
    End Function

End Class
