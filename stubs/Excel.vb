' Stand-in for Excel (a host program), found by CreateObject("Excel.Application") through its ProgId.
' TODO(helper): the object model of notes/outside.md 1.2.
Option Strict Off

Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel
    Public Enum Constants
        xlCenter = -4108
    End Enum
    Public Enum XlBordersIndex
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
    End Enum
    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum
End Namespace

<ProgId("Excel.Application")>
Public Class ExcelApplication
End Class
