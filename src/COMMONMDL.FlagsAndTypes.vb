' Marks which entries of 取引先Array are to be printed, based on the check boxes in a list on
' frmLabel. It also lets callers find the next marked entry after a given position, and turns a
' tax-included amount into a tax-excluded one using a rate chosen by slip date. flagSet writes the
' "*" printFlag marks, and nextDataCheck reads those marks. The module also declares enums and
' structures for use elsewhere in COMMONMDL.
Option Strict Off
Option Explicit On

Partial Module COMMONMDL

    '名称:印字フラグ設定
    '機能:一覧でチェックされた行に印字フラグを設定する
    '備考:チェックが無い場合は全件を印字対象とする
    Public Sub flagSet()

        Dim blnChecked As Boolean
        Dim i As Integer
        Dim lvwList As New ListView

        blnChecked = False
        i = 0

        Try
            Cursor.Current = Cursors.WaitCursor

            ' Tab 0 uses tkView and any other tab uses shiView, so the flags follow the list on
            ' the selected tab.
            If My.Forms.frmLabel.tkTab.SelectedIndex = 0 Then
                lvwList = My.Forms.frmLabel.tkView
            Else
                lvwList = My.Forms.frmLabel.shiView
            End If

            If lvwList.SelectedItems.Count >= 0 Then

                For i = 0 To lvwList.Items.Count - 1
                    If lvwList.Items(i).Checked Then
                        blnChecked = True
                        Exit For
                    End If
                Next

                ' Every flag is cleared first, so marks from an earlier call never carry over.
                For i = 0 To 取引先Array.Count - 1
                    取引先Array(i).printFlag = " "
                Next

                ' When no row is checked, every entry is marked "*", in line with the note that an
                ' unchecked list prints everything.
                If Not blnChecked Then
                    For i = 0 To 取引先Array.Count - 1
                        取引先Array(i).printFlag = "*"
                    Next
                Else
                    ' Row i of the list is taken to match element i of 取引先Array, so both must hold
                    ' the same order.
                    For i = 0 To 取引先Array.Count - 1
                        If lvwList.Items(i).Checked Then
                            取引先Array(i).printFlag = "*"
                        End If
                    Next
                End If

            End If

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            Throw
        End Try

    End Sub

    '名称:次データ確認
    '機能:指定位置より後に印字対象のデータがあるか確認する
    '返り値:印字対象があればTrue
    Public Function nextDataCheck(ByVal i As Integer, ByRef 取引先Array As ArrayList) As Boolean

        Dim intIdx As Integer = 0

        Try
            ' Only entries after position i are scanned. If none is marked "*", the function
            ' returns its default of False; for example, when i is the last index the loop never
            ' runs.
            For intIdx = i + 1 To 取引先Array.Count - 1
                If 取引先Array(intIdx).printFlag = "*" Then
                    nextDataCheck = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            Throw
        End Try

    End Function

    '名称:税抜金額計算
    '機能:指定された伝票日付と税区分に基づいた金額を計算する
    '返り値:計算結果
    '機能説明:Arg1(伝票日付)とArg2(税区分)とArg3(計算する金額)
    '備考:
    Public Function 税抜金額計算(ByVal strDenDate As String, ByVal str税区分 As String, ByVal 仕入金額 As Long) As Long

        Dim sng消費税 As Single
        Dim dblRate(1) As Double    '税率を保持

        sng消費税 = 0

        Try
            ' Dates are compared as strings, so the slip date and the setting dates need the same
            ' zero-padded year/month/day form. The configured new rate is checked before the old
            ' one, and both before the built-in rates; a zero rate setting skips its branch.
            If IsDate(FC00250Z) And FC00260Z <> 0 And strDenDate >= FC00250Z Then
                '設定された新税率の適用日以降
                dblRate(0) = (FC00260Z / 100)
                dblRate(1) = (FC00270Z / 100)

            ElseIf IsDate(FC00210Z) And FC00220Z <> 0 And strDenDate >= FC00210Z Then
                '設定された旧税率の適用日以降
                dblRate(0) = (FC00220Z / 100)
                dblRate(1) = (FC00230Z / 100)

            ElseIf strDenDate >= "2014/04/01" Then
                '2014/04/01以降
                dblRate(0) = 0.08

            Else
                '2014/03/31まで
                dblRate(0) = 0.05

            End If

            '税込の場合は税抜金額を計算する
            If str税区分 = "2" Then
                ' Only 税区分 "2" is treated as tax-included. For example, 1080 at rate 0.08 gives
                ' 1080 / 1.08 = 1000, and CLng rounds halves to even.
                Return CLng(仕入金額 / (1 + dblRate(0)))
            End If

            ' Any other 税区分 value returns the amount unchanged.
            Return 仕入金額

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Only the first member is numbered, so the values run from 1 to 4 in declared order.
    ''' </summary>
    Public Enum DataSw
        fetchBack = 1
        fetchBackAll
        fetchNext
        fetchNextAll
    End Enum

    Public Enum DenSw
        uSw = 1
        nSw
    End Enum

    Public Structure dateCheck
        Dim startDate As String
        Dim endDate As String
    End Structure



    Public Structure syInfo
        Dim SyCode As String
        Dim SyName As String
        Dim SyKikaku As String
        Dim SyTani As String
        Dim SyTanka As Single
        Dim SyGenka As Single
        Dim SyZei As String
        Dim SyTana As String
    End Structure

    Public Structure trInfo
        Dim tkCode As String
        Dim tkName As String
        Dim tkShime As String
        Dim tkYaku As String
        Dim tkZei As String
        Dim tkAdr1 As String
        Dim tkAdr2 As String
        Dim tkTel As String
        Dim tkMail As String
        Dim tanCode As String
        Dim tanName As String
        Dim tkKh As String
        Dim tkZh As String
    End Structure

End Module
