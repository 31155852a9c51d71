Option Strict Off
Option Explicit On

Partial Public Class frmSokatu
    Inherits System.Windows.Forms.Form

    ' 総括表の目標・実績（エクセル出力で参照）は集計結果sokatuRの値
    Private ReadOnly Property mkUri As Long
        Get
            ' Each property reads sokatuR when accessed, so soExcel sees the totals that dataDisp
            ' last zeroed and soData refilled; nothing is cached here.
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
