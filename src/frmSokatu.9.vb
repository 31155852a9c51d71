Option Strict Off
Option Explicit On

' PLACEHOLDER: issue 7
Partial Public Class frmSokatu
    Private ReadOnly Property mkUri As Long
        Get
            Return sokatuR.mkUri
        End Get
    End Property
    Private ReadOnly Property jsUri As Long
        Get
            Return sokatuR.jsUri
        End Get
    End Property
    Private ReadOnly Property mkAra As Long
        Get
            Return sokatuR.mkAra
        End Get
    End Property
    Private ReadOnly Property jsAra As Long
        Get
            Return sokatuR.jsAra
        End Get
    End Property
End Class
