Option Strict Off

Imports System.Runtime.ExceptionServices

''' <summary>
''' Acts on a window once it shows (inside its modal loop, on a Windows Forms timer): chooses a file or a folder in
''' a file dialog, or runs a test's steps on a modal form. An exception in the steps closes the form and is
''' thrown again when the Pick is disposed.
''' </summary>
Friend Class Pick
    Implements IDisposable

    Private WithEvents tick As New Timer With {.Interval = 50}
    Private ReadOnly act As Func(Of Form, Boolean)
    Private busy As Boolean
    Private failure As ExceptionDispatchInfo

    Private Sub New(ByVal action As Func(Of Form, Boolean))
        act = action
        tick.Start()
    End Sub

    Private Sub tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tick.Tick
        If busy Then Return
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible Then Continue For
            busy = True
            Try
                If act(f) Then
                    tick.Stop()
                    Exit For
                End If
            Catch ex As Exception
                tick.Stop()
                failure = ExceptionDispatchInfo.Capture(ex)
                f.Dispose()
                Exit For
            Finally
                busy = False
            End Try
        Next
    End Sub

    Private Shared Function Owner(ByVal f As Form) As Object
        Dim fld = f.GetType().GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return If(fld Is Nothing, Nothing, fld.GetValue(f))
    End Function

    ''' <summary>Chooses this folder in the next FolderBrowserDialog.</summary>
    Public Shared Function Folder(ByVal dir As String) As Pick
        Return New Pick(Function(f)
                            Dim d = TryCast(Owner(f), FolderBrowserDialog)
                            If d Is Nothing Then Return False
                            d.SelectedPath = dir
                            f.DialogResult = DialogResult.OK
                            Return True
                        End Function)
    End Function

    ''' <summary>Types this file name into the next file dialog and presses its Open button.</summary>
    Public Shared Function File(ByVal name As String) As Pick
        Return New Pick(Function(f)
                            Dim d = TryCast(Owner(f), FileDialog)
                            If d Is Nothing Then Return False
                            Dim bf = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                            CType(GetType(FileDialog).GetField("fileNameComboBox", bf).GetValue(d), ComboBox).Text = name
                            CType(GetType(FileDialog).GetField("openSaveButton", bf).GetValue(d), Button).PerformClick()
                            Return True
                        End Function)
    End Function

    ''' <summary>Runs the steps on the next shown form of type T.</summary>
    Public Shared Function Shown(Of T As Form)(ByVal steps As Action(Of T)) As Pick
        Return New Pick(Function(f)
                            If Not TypeOf f Is T Then Return False
                            steps(CType(f, T))
                            Return True
                        End Function)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        tick.Stop()
        tick.Dispose()
        If failure IsNot Nothing Then failure.Throw()
    End Sub
End Class

''' <summary>Issue 11: the ファイル and ヘルプ menus.</summary>
<TestFixture>
Public Class FileHelpTests

End Class
