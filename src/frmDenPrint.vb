Option Strict Off
Option Explicit On

' PLACEHOLDER: to be written (see issues)
Public Class frmDenPrint
    Inherits System.Windows.Forms.Form
    Friend WithEvents 納品AxFBRX As New AxFBR.AxFBRX
End Class
