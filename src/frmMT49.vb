Option Strict Off
Option Explicit On

' PLACEHOLDER: to be written (see issues)
Public Class frmMT49
    Inherits System.Windows.Forms.Form

End Class
