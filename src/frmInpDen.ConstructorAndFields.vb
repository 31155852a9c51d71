' Holds the constructor, disposal override and private fields of a Windows Forms form: the
' constructor builds the designer controls, Dispose releases the component container before base
' disposal, and field initializers create the toolbar buttons and separators when the form is
' constructed.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes base disposal run even if disposing the components throws.
        Try
            ' Components are released only on explicit disposal, when disposing is True, and only
            ' if the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.

#Region "Local Variables"
    ''' <summary>
    ''' Upper bound 1 gives two elements, indexes 0 and 1, both starting False.
    ''' </summary>
    Private tkDataExist(1) As Boolean
    Private intExistIndex As Integer = 0
#End Region

#Region "ToolStrip"
    Private toolStripItemBackAll As New System.Windows.Forms.ToolStripButton
    Private toolStripItemBack As New System.Windows.Forms.ToolStripButton
    Private toolStripItemNext As New System.Windows.Forms.ToolStripButton
    Private toolStripItemNextAll As New System.Windows.Forms.ToolStripButton

    Private toolStripItemSearch As New System.Windows.Forms.ToolStripButton
    Private toolStripItemDel As New System.Windows.Forms.ToolStripButton
    Private toolStripItemWr As New System.Windows.Forms.ToolStripButton
    Private toolStripSepLeft As New System.Windows.Forms.ToolStripSeparator
    Private toolStripItemCal As New System.Windows.Forms.ToolStripButton
    Private toolStripSepRight As New System.Windows.Forms.ToolStripSeparator
    Private toolStripItemEnd As New System.Windows.Forms.ToolStripButton

#End Region
End Class
