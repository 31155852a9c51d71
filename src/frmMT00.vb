Option Strict Off
Option Explicit On

' PLACEHOLDER: to be written (see issues)
Public Class frmMT00
    Inherits System.Windows.Forms.Form
    Friend WithEvents cmdZip As New Button
End Class
