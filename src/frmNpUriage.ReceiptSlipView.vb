' Copies FS50 rows into an editable list, appends a summary row holding the amount total, and
' shows that list in the nyuView ListView, looking up a name for each row in a parallel FT10 list.
' nyuMoDataEdit has to run before nyuDispFunc, because the display reads the form-level FS50Edit
' list that the edit step rebuilds. A separate routine loads FS40 code/name pairs and passes them
' through a summing step and then an editing step. Each routine rethrows any exception unchanged,
' so the caller handles errors.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports FBR.FbrReport
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

#Region "共通変数"


#End Region

#Region "FT50データセット"
    ''' <summary>
    ''' FT50データセット
    ''' </summary>
    Private Sub uriFT50Set(ByVal i As Long, ByRef FS50ArrayList As ArrayList, ByRef FS50Edit As ArrayList)
        Try
            ' Builds a new FS50TYPE for element i by copying its 27 fields one by one, then
            ' appends it to the list passed as FS50Edit. The source row is read late-bound, so i
            ' must be a valid index into FS50ArrayList or the lookup throws.
            Dim FS50data As New FETCHCLS.FS50TYPE

            FS50data.FS50010R = FS50ArrayList(i).FS50010R
            FS50data.FS50020R = FS50ArrayList(i).FS50020R
            FS50data.FS50030R = FS50ArrayList(i).FS50030R
            FS50data.FS50040R = FS50ArrayList(i).FS50040R
            FS50data.FS50050R = FS50ArrayList(i).FS50050R
            FS50data.FS50060R = FS50ArrayList(i).FS50060R
            FS50data.FS50070R = FS50ArrayList(i).FS50070R
            FS50data.FS50080R = FS50ArrayList(i).FS50080R
            FS50data.FS50090R = FS50ArrayList(i).FS50090R
            FS50data.FS50100R = FS50ArrayList(i).FS50100R
            FS50data.FS50110R = FS50ArrayList(i).FS50110R
            FS50data.FS50120R = FS50ArrayList(i).FS50120R
            FS50data.FS50130R = FS50ArrayList(i).FS50130R
            FS50data.FS50140R = FS50ArrayList(i).FS50140R
            FS50data.FS50150R = FS50ArrayList(i).FS50150R
            FS50data.FS50160R = FS50ArrayList(i).FS50160R
            FS50data.FS50170R = FS50ArrayList(i).FS50170R
            FS50data.FS50180R = FS50ArrayList(i).FS50180R
            FS50data.FS50190R = FS50ArrayList(i).FS50190R
            FS50data.FS50200R = FS50ArrayList(i).FS50200R
            FS50data.FS50210R = FS50ArrayList(i).FS50210R
            FS50data.FS50220R = FS50ArrayList(i).FS50220R
            FS50data.FS50230R = FS50ArrayList(i).FS50230R
            FS50data.FS50240R = FS50ArrayList(i).FS50240R
            FS50data.FS50250R = FS50ArrayList(i).FS50250R
            FS50data.FS50260R = FS50ArrayList(i).FS50260R
            FS50data.FS50270R = FS50ArrayList(i).FS50270R
            FS50Edit.Add(FS50data)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "入荷表示処理"
    ''' <summary>
    ''' 入荷表示処理
    ''' </summary>
    Private Function nyuDispFunc(ByRef FT10ArrayList As ArrayList, ByRef FT10IndexArray As ArrayList) As Boolean
        ' i walks FS50Edit, whose last entry is normally the total row added by nyuMoDataEdit; p
        ' holds the position found in FT10IndexArray.
        Dim i As Integer = 0
        Dim p As Long = 0
        Try
            ' An empty FS50Edit leaves the ListView as it was and still returns True.
            If FS50Edit.Count <> 0 Then
                With Me.nyuView
                    'ListViewのクリア
                    .Items.Clear()
                    Dim nyudata As ListViewItem
                    For i = 0 To FS50Edit.Count - 1
                        nyudata = New ListViewItem
                        ' Rows with FS50010R unset, such as the total row from nyuMoDataEdit, go
                        ' to the Else branch and are drawn as a summary line.
                        If FS50Edit(i).FS50010R <> vbNullString Then
                            ' The first two columns are filled only when FS50060R is 1; otherwise
                            ' both stay blank.
                            If FS50Edit(i).FS50060R = 1 Then
                                nyudata.Text = FS50Edit(i).FS50030R
                                ' FT10IndexArray and FT10ArrayList are read as parallel lists. The
                                ' position of FS50070R in the index list picks the FT10 row whose
                                ' FT10060R is shown, and a missing key (-1) leaves the column
                                ' blank.
                                p = FT10IndexArray.IndexOf(FS50Edit(i).FS50070R)
                                If p <> -1 Then
                                    nyudata.SubItems.Add(FT10ArrayList(p).FT10060R)
                                Else
                                    nyudata.SubItems.Add("")
                                End If
                            Else
                                nyudata.Text = ""
                                nyudata.SubItems.Add("")
                            End If
                            nyudata.SubItems.Add(FS50Edit(i).FS50050R)
                            nyudata.SubItems.Add(COMMONMDL.hName(FS50Edit(i).FS50020R))
                            nyudata.SubItems.Add(FS50Edit(i).FS50230R)
                            ' Amounts are shown with thousands separators, so 1234567 appears as
                            ' 1,234,567.
                            nyudata.SubItems.Add(Format(FS50Edit(i).FS50200R, "#,##0"))
                            nyudata.SubItems.Add(FS50Edit(i).FS50240R)
                            nyudata.SubItems.Add(FS50Edit(i).FS50120R)
                            nyudata.SubItems.Add(FS50Edit(i).FS50140R)
                            .Items.Add(nyudata)
                        Else
                            nyudata.Text = ""
                            ' The label goes in the first subitem and the total in the fifth,
                            ' which lines both up with the columns used by detail rows; the label
                            ' is cut to its first 10 characters.
                            nyudata.SubItems.Add(VB.Left(FS50Edit(i).FS50140R, 10))
                            nyudata.SubItems.Add("")
                            nyudata.SubItems.Add("")
                            nyudata.SubItems.Add("")
                            nyudata.SubItems.Add(Format(FS50Edit(i).FS50200R, "#,##0"))
                            nyudata.BackColor = Color.AliceBlue
                            .Items.Add(nyudata)
                        End If
                    Next
                    .Focus()
                End With

                ' The count includes the total row, so 20 detail rows plus the total (21 entries)
                ' already select the wider view.
                If FS50Edit.Count > 20 Then
                    nyuView.Width = 739
                Else
                    nyuView.Width = 725
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "入荷明細モード編集処理"
    ''' <summary>
    ''' 入荷明細モード編集処理
    ''' </summary>
    Private Function nyuMoDataEdit() As Boolean
        Dim i As Long = 0
        Dim j As Long = 0
        Dim sumKin As Long = 0
        Try
            ' Clearing first keeps repeated calls from duplicating rows. With an empty source the
            ' list stays empty and no total row is added.
            FS50Edit.Clear()
            If FS50ArrayList.Count <> 0 Then
                For i = 0 To FS50ArrayList.Count - 1
                    nyuFT50Set(i, FS50ArrayList, FS50Edit)
                    ' The total sums FS50200R over every source row; for amounts 1200 and 3400 the
                    ' appended row carries 4600, shown as 4,600.
                    sumKin += FS50ArrayList(i).FS50200R
                Next
                Dim nyuFT50Type As New FETCHCLS.FS50TYPE
                ' Only FS50140R and FS50200R are set on the total row, and these are the fields
                ' nyuDispFunc reads for a summary line.
                nyuFT50Type.FS50140R = "◆◇ 合計 ◇◆"
                nyuFT50Type.FS50200R = sumKin
                FS50Edit.Add(nyuFT50Type)
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "FT50データセット"
    ''' <summary>
    ''' FT50データセット
    ''' </summary>
    Private Sub nyuFT50Set(ByVal i As Long, ByRef FS50ArrayList As ArrayList, ByRef FT50Edit As ArrayList)
        ' Does the same 27-field copy as uriFT50Set and appends the copy to the form-level
        ' FS50Edit list that nyuMoDataEdit rebuilds.
        Try
            Dim FS50data As New FETCHCLS.FS50TYPE

            FS50data.FS50010R = FS50ArrayList(i).FS50010R
            FS50data.FS50020R = FS50ArrayList(i).FS50020R
            FS50data.FS50030R = FS50ArrayList(i).FS50030R
            FS50data.FS50040R = FS50ArrayList(i).FS50040R
            FS50data.FS50050R = FS50ArrayList(i).FS50050R
            FS50data.FS50060R = FS50ArrayList(i).FS50060R
            FS50data.FS50070R = FS50ArrayList(i).FS50070R
            FS50data.FS50080R = FS50ArrayList(i).FS50080R
            FS50data.FS50090R = FS50ArrayList(i).FS50090R
            FS50data.FS50100R = FS50ArrayList(i).FS50100R
            FS50data.FS50110R = FS50ArrayList(i).FS50110R
            FS50data.FS50120R = FS50ArrayList(i).FS50120R
            FS50data.FS50130R = FS50ArrayList(i).FS50130R
            FS50data.FS50140R = FS50ArrayList(i).FS50140R
            FS50data.FS50150R = FS50ArrayList(i).FS50150R
            FS50data.FS50160R = FS50ArrayList(i).FS50160R
            FS50data.FS50170R = FS50ArrayList(i).FS50170R
            FS50data.FS50180R = FS50ArrayList(i).FS50180R
            FS50data.FS50190R = FS50ArrayList(i).FS50190R
            FS50data.FS50200R = FS50ArrayList(i).FS50200R
            FS50data.FS50210R = FS50ArrayList(i).FS50210R
            FS50data.FS50220R = FS50ArrayList(i).FS50220R
            FS50data.FS50230R = FS50ArrayList(i).FS50230R
            FS50data.FS50240R = FS50ArrayList(i).FS50240R
            FS50data.FS50250R = FS50ArrayList(i).FS50250R
            FS50data.FS50260R = FS50ArrayList(i).FS50260R
            FS50data.FS50270R = FS50ArrayList(i).FS50270R
            FS50Edit.Add(FS50data)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Clears npView, fills it with FS40 code/name pairs ordered by code, then runs npBunSum and
    ''' viewBunEdit on it in turn. It returns True only when all three steps succeed.
    ''' </summary>
    Private Function NpBunSyu(ByRef npView As ArrayList) As Boolean
        With npView
            Dim sql As String = Nothing
            Dim i As Long = 0

            Try
                npView.Clear()
                sql = "select " & _
                        "FS40010 as Code," & _
                        "FS40020 as Name " & _
                        "from FS40 order by FS40010"
                ' A failed fetch or sum returns False straight away, with no error message.
                If FETCHCLS.fetchNpSet(sql, npView) = True Then
                    If npBunSum(npView) = True Then
                        If viewBunEdit(npView) = True Then
                            Return True
                        Else
                            ' After the failure is reported, the function reaches its end without
                            ' a Return, so VB returns the default False.
                            COMMONMDL.errProc("frmNpUriage-NpBunSyu", "データ編集に失敗しました。")
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If

            Catch ex As Exception
                Throw
            End Try
        End With
    End Function

End Class
