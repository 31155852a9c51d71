Option Strict Off
Option Explicit On

' PLACEHOLDER: to be written (see issues)
Public Class frmKaikake
    Inherits System.Windows.Forms.Form

End Class
