' Sets fixed widths for worksheet columns A through G on a late-bound object, which Option Strict
' Off allows.
Option Strict Off
Option Explicit On
Partial Public Class frmUriBunseki
	Inherits System.Windows.Forms.Form
	
	
	Private Function jyuniFormat(ByVal wsName As Object) As Boolean
		Try
			
			With wsName 
				.Columns("A").ColumnWidth = 9
				.Columns("B").ColumnWidth = 24
				.Columns("C").ColumnWidth = 10
				.Columns("D").ColumnWidth = 10
				.Columns("E").ColumnWidth = 6
				.Columns("F").ColumnWidth = 8
				.Columns("G").ColumnWidth = 8
			End With
			
			jyuniFormat = True
			
		Catch ex As Exception
			' Rethrows the original exception, so the function returns True or throws and never
			' returns False.
			Throw
		End Try
		
	End Function
End Class
