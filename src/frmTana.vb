Option Strict Off
Option Explicit On

' PLACEHOLDER: to be written (see issues)
Public Class frmTana
    Inherits System.Windows.Forms.Form
    Friend WithEvents chkAll As New CheckBox
End Class
