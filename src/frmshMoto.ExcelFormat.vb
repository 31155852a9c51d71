' Sets fixed column widths on a worksheet passed in as a late-bound object, which Option Strict
' Off permits.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.CompilerServices
Partial Public Class frmshMoto
	Inherits System.Windows.Forms.Form
	
	Private Function shMeiFormat(ByVal wsName As Object) As Boolean
		Try
			With wsName
				' Widths are in Excel character units; only columns A through O are set, so other
				' columns keep their widths.
				.Columns("A").ColumnWidth = 9
				.Columns("B").ColumnWidth = 8.75
				.Columns("C").ColumnWidth = 2.5
				.Columns("D").ColumnWidth = 5
				.Columns("E").ColumnWidth = 12
				.Columns("F").ColumnWidth = 35
				.Columns("G").ColumnWidth = 15
				.Columns("H").ColumnWidth = 5
				.Columns("I").ColumnWidth = 6.25
				.Columns("J").ColumnWidth = 7.25
				.Columns("K").ColumnWidth = 10
				.Columns("L").ColumnWidth = 2.25
				.Columns("M").ColumnWidth = 10
				.Columns("N").ColumnWidth = 10
                .Columns("O").ColumnWidth = 12
			End With

			' True is the only value returned, because any failure is rethrown to the caller
			' instead.
			shMeiFormat = True
		Catch ex As Exception
			Throw
		End Try
	End Function
End Class
