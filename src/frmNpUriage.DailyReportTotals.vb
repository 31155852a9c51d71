' Builds per-code daily and period-to-date totals of two figures (Kin and Ara) for the date chosen
' on the form, then shapes the list for display. NpTanSyu drives the path. It loads codes and
' names from FS41 into the shared npView list, then calls npTanSum to add FS50 rows into that
' list. Next it works out a target month from the year, month and day combo boxes, has ArraySet
' attach the FS411 figures for that month, and passes the list to viewTanEdit. npBunSum does the
' same accumulation as npTanSum but matches rows on FS50130R, and viewBunEdit drops entries with a
' zero period amount and appends a grand-total row. Every method rethrows exceptions to its
' caller.
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds FS50 rows into npView. Rows dated on the selected day feed viewdKin and viewdAra. Rows
    ''' from npUWK.startDay through the selected day feed viewmKin and viewmAra. Values already in
    ''' npView are kept and added to. Returns fetchMei's result, or False when fromToSet fails.
    ''' </summary>
    Private Function npBunSum(ByRef npView As ArrayList) As Boolean
        Dim npUWK As fromToDate = New fromToDate

        Dim selDay As String
        Dim sqlStr As String = Nothing

        '目標一時格納用
        Dim setMemo As ArrayList = New ArrayList
        ' Holds the viewCodes in npView order, so IndexOf on it gives the matching npView
        ' position.
        Dim setTemp As ArrayList = New ArrayList

        Dim npIndex As Long = 0
        Dim j As Long = 0

        selDay = Nothing

        Try
            selDay = Me.selDate()

            If COMMONMDL.fromToSet(selDay, npUWK) Then
                'SQL文
                sqlStr = "select * from FS50"
                sqlStr = sqlStr & " where FS50010 = '1'"
                ' The range runs from the start day computed by fromToSet up to and including
                ' selDay, and quotes are doubled so both dates stay inside their literals.
                sqlStr = sqlStr & " and FS50040 between '" & Replace(npUWK.startDay, "'", "''") & "'"
                sqlStr = sqlStr & " and '" & Replace(selDay, "'", "''") & "'"
                sqlStr = sqlStr & " and FS50060 <> " & 99 '状態 
                sqlStr = sqlStr & " and FS50120 <> 'zeicode'" '税コード
                sqlStr = sqlStr & " and FS50260 <> '*'" '金額*


                npBunSum = FETCHCLS.fetchMei(sqlStr, setMemo)

                If npBunSum Then
                    For j = 0 To npView.Count - 1
                        setTemp.Add(npView(j).viewCode)
                    Next

                    For j = 0 To setMemo.Count - 1
                        ' A code missing from npView gives -1 and the row is ignored. If npView
                        ' holds a code twice, only its first entry receives totals.
                        npIndex = setTemp.IndexOf(setMemo(j).FS50130R)

                        If npIndex <> -1 Then
                            ' Rows with FS50020R "1" are added and every other value subtracts the
                            ' same figures. For example, a "1" row of 1000 and another row of 300
                            ' give a period total of 700.
                            If setMemo(j).FS50020R = "1" Then
                                ' Only rows whose FS50040R text equals selDay exactly also change
                                ' the daily figures.
                                If selDay = setMemo(j).FS50040R Then
                                    npView(npIndex).viewdKin = npView(npIndex).viewdKin + setMemo(j).FS50200R
                                    npView(npIndex).viewdAra = npView(npIndex).viewdAra + setMemo(j).FS50220R
                                End If
                                npView(npIndex).viewmKin = npView(npIndex).viewmKin + setMemo(j).FS50200R
                                npView(npIndex).viewmAra = npView(npIndex).viewmAra + setMemo(j).FS50220R
                            Else
                                If selDay = setMemo(j).FS50040R Then
                                    npView(npIndex).viewdKin = npView(npIndex).viewdKin - setMemo(j).FS50200R
                                    npView(npIndex).viewdAra = npView(npIndex).viewdAra - setMemo(j).FS50220R
                                End If
                                npView(npIndex).viewmKin = npView(npIndex).viewmKin - setMemo(j).FS50200R
                                npView(npIndex).viewmAra = npView(npIndex).viewmAra - setMemo(j).FS50220R
                            End If
                        End If
                    Next

                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Keeps only entries whose viewmKin is nonzero and rebuilds npView from copies of them in the
    ''' same order. It then appends a total row whose viewCode is Nothing. An empty list is left
    ''' unchanged with no total row, and the function still returns True.
    ''' </summary>
    Private Function viewBunEdit(ByRef npView As ArrayList) As Boolean
        Dim setTemp As ArrayList = New ArrayList

        Dim j As Integer = 0
        Dim vSokind As Long = 0
        Dim vSoara As Long = 0
        Dim vMokind As Long = 0
        Dim vMoara As Long = 0

        Try
            If npView.Count <> 0 Then
                For j = 0 To npView.Count - 1
                    If npView(j).viewmKin <> 0 Then
                        Dim npWK As FETCHCLS.NpView = New FETCHCLS.NpView

                        npWK.viewCode = npView(j).viewCode
                        npWK.viewName = npView(j).viewName
                        npWK.viewdKin = npView(j).viewdKin
                        npWK.viewdAra = npView(j).viewdAra
                        npWK.viewmKin = npView(j).viewmKin
                        npWK.viewmAra = npView(j).viewmAra

                        ' The totals cover only kept entries, so daily or Ara figures on a dropped
                        ' entry are not counted.
                        vSokind = vSokind + npView(j).viewdKin
                        vSoara = vSoara + npView(j).viewdAra
                        vMokind = vMokind + npView(j).viewmKin
                        vMoara = vMoara + npView(j).viewmAra

                        setTemp.Add(npWK)
                    End If
                Next

                ' The list is cleared only after every kept entry has been copied, because the
                ' loop above reads from it.
                npView.Clear()

                For j = 0 To setTemp.Count - 1
                    Dim editWK As FETCHCLS.NpView = New FETCHCLS.NpView

                    editWK.viewCode = setTemp(j).viewCode
                    editWK.viewName = setTemp(j).viewName
                    editWK.viewdKin = setTemp(j).viewdKin
                    editWK.viewdAra = setTemp(j).viewdAra
                    editWK.viewmKin = setTemp(j).viewmKin
                    editWK.viewmAra = setTemp(j).viewmAra

                    npView.Add(editWK)
                Next

                ' For example, kept entries with viewmKin 500 and 200 give the total row a
                ' viewmKin of 700.
                Dim goukei As FETCHCLS.NpView = New FETCHCLS.NpView

                goukei.viewCode = Nothing
                goukei.viewName = "◆◇　合計　◇◆"
                goukei.viewdKin = vSokind
                goukei.viewdAra = vSoara
                goukei.viewmKin = vMokind
                goukei.viewmAra = vMoara

                npView.Add(goukei)
            End If

            viewBunEdit = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when every step succeeds and the list ends up non-empty. A failed
    ''' fetchNpSet or npTanSum returns False with no message. A failed ArraySet or viewTanEdit is
    ''' reported through errProc and also leaves the result False.
    ''' </summary>
    Private Function NpTanSyu(ByRef npView As ArrayList) As Boolean
        Dim sqlStr As String = Nothing
        Dim j As Long = 0
        Dim strMon As String

        strMon = Nothing

        Try
            ' Clearing first stops the FS41 rows from being appended after entries left from an
            ' earlier run.
            npView.Clear()


            sqlStr = "select FS41010 as Code,FS41030 as Name from FS41 order by FS41010"

            If FETCHCLS.fetchNpSet(sqlStr, npView) Then
                If npTanSum(npView) Then
                    ' When FC00280Z is "31" the chosen month is used. Otherwise days up to
                    ' FC00280Z belong to the chosen month and later days to the next one. For
                    ' example, with FC00280Z "20" and day "25", the month after cmbMonth is used.
                    If COMMONMDL.FC00280Z = "31" Then
                        strMon = cmbMonth.Text
                    Else
                        If cmbDay.Text <= COMMONMDL.FC00280Z Then
                            strMon = cmbMonth.Text
                        Else
                            Dim vPostDay As String = Nothing

                            ' The date is joined with sMark, converted by cnvSeireki and moved
                            ' forward one month by DateAdd. The resulting text is then split on
                            ' sMark and element 1 is taken as the month, so that text must be in
                            ' year, month, day order with sMark as the separator.
                            vPostDay = cmbNen.Text & COMMONMDL.sMark
                            vPostDay = vPostDay & cmbMonth.Text & COMMONMDL.sMark
                            vPostDay = vPostDay & cmbDay.Text

                            vPostDay = COMMONMDL.cnvSeireki(vPostDay)
                            vPostDay = DateAdd("m", 1, vPostDay)

                            Dim vsSplit() As String = Split(vPostDay, COMMONMDL.sMark)

                            strMon = vsSplit(1)
                        End If
                    End If

                    ' ArraySet runs on every entry, including those with zero totals. The
                    ' empty-list check comes only after it.
                    If ArraySet(npView, strMon) Then
                        If npView.Count <> 0 Then
                            If viewTanEdit(npView) Then
                                NpTanSyu = True
                            Else
                                COMMONMDL.errProc("frmNpUriage-NpTanSyu", "データ編集に失敗しました。")
                            End If
                        Else
                            NpTanSyu = False
                        End If
                    Else
                        COMMONMDL.errProc("frmNpUriage-NpTanSyu", "目標データセットに失敗しました。")
                    End If
                End If
            Else
                NpTanSyu = False
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same accumulation as npBunSum, except FS50 rows are matched to list entries through
    ''' FS50080R.
    ''' </summary>
    Private Function npTanSum(ByRef npView As ArrayList) As Boolean
        Dim npUWK As fromToDate = New fromToDate

        Dim selDay As String
        Dim sqlStr As String = Nothing

        '目標一時格納用
        Dim setMemo As ArrayList = New ArrayList
        Dim setTemp As ArrayList = New ArrayList

        Dim npIndex As Long = 0
        Dim j As Long = 0

        selDay = Nothing

        Try
            selDay = Me.selDate()

            If COMMONMDL.fromToSet(selDay, npUWK) Then
                'SQL文
                sqlStr = "select * from FS50"
                sqlStr = sqlStr & " where FS50010 = '1'"
                sqlStr = sqlStr & " and FS50040 between '" & Replace(npUWK.startDay, "'", "''") & "'"
                sqlStr = sqlStr & " and '" & Replace(selDay, "'", "''") & "'"
                sqlStr = sqlStr & " and FS50060 <> " & 99 '状態 
                sqlStr = sqlStr & " and FS50120 <> 'zeicode'" '税コード
                sqlStr = sqlStr & " and FS50260 <> '*'" '金額*


                npTanSum = FETCHCLS.fetchMei(sqlStr, setMemo)

                If npTanSum Then
                    For j = 0 To npView.Count - 1
                        setTemp.Add(npView(j).viewCode)
                    Next

                    For j = 0 To setMemo.Count - 1
                        ' FS50080R is the key here, so totals land on the FS41 codes that NpTanSyu
                        ' loaded.
                        npIndex = setTemp.IndexOf(setMemo(j).FS50080R)

                        If npIndex <> -1 Then
                            ' Same rule as npBunSum: FS50020R "1" adds, any other value subtracts,
                            ' and the daily figures change only on an exact match with selDay.
                            If setMemo(j).FS50020R = "1" Then
                                If selDay = setMemo(j).FS50040R Then
                                    npView(npIndex).viewdKin = npView(npIndex).viewdKin + setMemo(j).FS50200R
                                    npView(npIndex).viewdAra = npView(npIndex).viewdAra + setMemo(j).FS50220R
                                End If
                                npView(npIndex).viewmKin = npView(npIndex).viewmKin + setMemo(j).FS50200R
                                npView(npIndex).viewmAra = npView(npIndex).viewmAra + setMemo(j).FS50220R
                            Else
                                If selDay = setMemo(j).FS50040R Then
                                    npView(npIndex).viewdKin = npView(npIndex).viewdKin - setMemo(j).FS50200R
                                    npView(npIndex).viewdAra = npView(npIndex).viewdAra - setMemo(j).FS50220R
                                End If
                                npView(npIndex).viewmKin = npView(npIndex).viewmKin - setMemo(j).FS50200R
                                npView(npIndex).viewmAra = npView(npIndex).viewmAra - setMemo(j).FS50220R
                            End If
                        End If
                    Next

                End If
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' For each entry, queries FS411 by viewCode and selMonth and copies the first result's
    ''' FS411040R and FS411050R into viewmkKin and viewmkAra. A failed fetch is reported through
    ''' errProc, the entry keeps its previous values, and the loop moves on. The function returns
    ''' True unless an exception is thrown.
    ''' </summary>
    Private Function ArraySet(ByRef npView As ArrayList, ByVal selMonth As String) As Boolean
        Dim cnt As Integer = 0
        Dim sqlStr As String = Nothing
        Dim setTemp As ArrayList = New ArrayList

        Try
            For cnt = 0 To npView.Count - 1
                sqlStr = Nothing

                ' Both the code and the month have their quotes doubled before being placed inside
                ' the literals.
                sqlStr = sqlStr & "select * from FS411 where FS411010 = '" & Replace(CStr(npView(cnt).viewCode), "'", "''") & "'"
                sqlStr = sqlStr & " and FS411030 = '" & Replace(selMonth, "'", "''") & "'"

                If FETCHCLS.fetchFS411(sqlStr, setTemp) Then
                    npView(cnt).viewmkKin = setTemp(0).FS411040R
                    npView(cnt).viewmkAra = setTemp(0).FS411050R
                Else
                    COMMONMDL.errProc("frmNpUriage-ArraySet", "目標データ取得に失敗しました")
                End If
            Next

            ArraySet = True
        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
