Option Strict Off
Option Explicit On

' PLACEHOLDER: to be written (see issues)
Public Class frmMailSend
    Inherits System.Windows.Forms.Form

End Class
