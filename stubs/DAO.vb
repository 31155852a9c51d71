' Stand-in for the Access/Jet database engine behind DAO (the called members only).
' The work is handed to SQLite through Mono.Data.Sqlite; hk.mdb keeps its name and is an SQLite file.
' The Jet-only syntax that the program's SQL uses is translated here (see Jet.Translate); a pwd= in a
' connect string cannot be enforced by SQLite and is ignored.
Option Strict Off
Option Infer On

Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace DAO

    Public Enum DataTypeEnum
        dbBoolean = 1
        dbByte = 2
        dbInteger = 3
        dbLong = 4
        dbCurrency = 5
        dbSingle = 6
        dbDouble = 7
        dbDate = 8
        dbText = 10
        dbMemo = 12
    End Enum

    Public Enum RecordsetTypeEnum
        dbOpenTable = 1
        dbOpenDynaset = 2
        dbOpenSnapshot = 4
    End Enum

    ''' <summary>The engine: opens and creates database files and runs workspace transactions.</summary>
    Public Class DBEngine
        Private ReadOnly openDbs As New List(Of Database)

        ''' <summary>
        ''' Options, ReadOnly and Connect are ignored, so every database opens shared and writable.
        ''' Real DAO honours exclusive and read-only opening.
        ''' </summary>
        Public Function OpenDatabase(ByVal Name As String, Optional ByVal Options As Object = Nothing,
                                     Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal Connect As Object = Nothing) As Database
            Dim path = Jet.LocalPath(Name)
            If Not File.Exists(path) Then Throw New IOException("データベースファイルが見つかりません: " & Name)
            Return Track(New Database(path))
        End Function

        ''' <summary>
        ''' Locale and Options are ignored here. Real DAO uses them for the collating order and for
        ''' the database version or encryption.
        ''' </summary>
        Public Function CreateDatabase(ByVal Name As String, ByVal Locale As String, Optional ByVal Options As Object = Nothing) As Database
            Dim path = Jet.LocalPath(Name)
            If File.Exists(path) Then Throw New IOException("データベースは既に存在します: " & Name)
            SqliteConnection.CreateFile(path)
            Return Track(New Database(path))
        End Function

        Private Function Track(ByVal db As Database) As Database
            openDbs.RemoveAll(Function(d) d.IsClosed)
            openDbs.Add(db)
            Return db
        End Function

        ''' <summary>
        ''' Calling this while a transaction is already open does nothing here. Real DAO nests
        ''' workspace transactions.
        ''' </summary>
        Public Sub BeginTrans()
            For Each d In openDbs.FindAll(Function(x) Not x.IsClosed)
                d.Begin()
            Next
        End Sub

        ''' <summary>Commits what BeginTrans started; with no open transaction it does nothing.</summary>
        Public Sub CommitTrans(Optional ByVal Options As Integer = 0)
            For Each d In openDbs.FindAll(Function(x) Not x.IsClosed)
                d.Finish(True)
            Next
        End Sub

        ''' <summary>
        ''' With no open transaction this does nothing here. Real DAO raises an error.
        ''' </summary>
        Public Sub Rollback()
            For Each d In openDbs.FindAll(Function(x) Not x.IsClosed)
                d.Finish(False)
            Next
        End Sub
    End Class

    Public Class DBEngineClass
        Inherits DBEngine
    End Class

    Public Class Database
        Private cn As SqliteConnection
        Private tr As SqliteTransaction

        Friend Sub New(ByVal path As String)
            Jet.Register()
            cn = New SqliteConnection("Data Source=" & path & ";Version=3;Pooling=False")
            cn.Open()
            Using cmd As New SqliteCommand("PRAGMA busy_timeout = 5000", cn)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Friend ReadOnly Property IsClosed As Boolean
            Get
                Return cn Is Nothing
            End Get
        End Property

        Friend Sub Begin()
            If tr Is Nothing Then tr = cn.BeginTransaction(True)
        End Sub

        Friend Sub Finish(ByVal commit As Boolean)
            If tr Is Nothing Then Return
            If commit Then tr.Commit() Else tr.Rollback()
            tr.Dispose()
            tr = Nothing
        End Sub

        Private Function Command(ByVal sql As String) As SqliteCommand
            If cn Is Nothing Then Throw New InvalidOperationException("データベースは閉じられています")
            Dim cmd As New SqliteCommand(Jet.Translate(sql), cn)
            cmd.Transaction = tr
            Return cmd
        End Function

        ''' <summary>
        ''' Options such as dbFailOnError are ignored. Errors from SQLite are always thrown.
        ''' </summary>
        Public Sub Execute(ByVal Query As String, Optional ByVal Options As Object = Nothing)
            If Jet.IsEmpty(Query) Then Return
            Dim m = Regex.Match(Query.Trim().TrimEnd(";"c), "^alter\s+table\s+(\w+)\s+alter\s+column\s+(\w+)\s+(.+)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success Then
                AlterColumn(m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value.Trim())
                Return
            End If
            Using cmd = Command(Query)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Jet's ALTER TABLE … ALTER COLUMN, which SQLite lacks: the table is rebuilt with the column's new
        ''' type (its values cast to it), then its indexes are made again.
        ''' </summary>
        Private Sub AlterColumn(ByVal table As String, ByVal column As String, ByVal newType As String)
            Dim ddl As String = Nothing
            Dim indexes As New List(Of String)
            Using cmd = Command("select type, sql from sqlite_master where tbl_name = @t and sql is not null")
                cmd.Parameters.AddWithValue("@t", table)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        If rd.GetString(0) = "table" Then ddl = rd.GetString(1) Else indexes.Add(rd.GetString(1))
                    End While
                End Using
            End Using
            If ddl Is Nothing Then Throw New InvalidOperationException("テーブルが見つかりません: " & table)
            Dim colDef = "\b" & Regex.Escape(column) & "\s+\w+(\s*\(\s*\d+\s*\))?(\s+collate\s+nocase)?"
            If Not Regex.IsMatch(ddl, colDef, RegexOptions.IgnoreCase) Then Throw New InvalidOperationException("フィールドが見つかりません: " & column)
            Dim colType = If(Regex.IsMatch(newType, "^text\b", RegexOptions.IgnoreCase), newType & " collate nocase", newType)
            Dim body = Regex.Replace(ddl.Substring(ddl.IndexOf("("c)), colDef, column & " " & colType, RegexOptions.IgnoreCase)
            Dim cols As New List(Of String)
            Using cmd = Command("pragma table_info(" & table & ")")
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        Dim nm = rd.GetString(1)
                        cols.Add(If(String.Equals(nm, column, StringComparison.OrdinalIgnoreCase), "cast(" & nm & " as " & newType & ")", nm))
                    End While
                End Using
            End Using
            Dim work = table & "_jet_alter"
            Dim steps As New List(Of String) From {
                "create table " & work & body,
                "insert into " & work & " select " & String.Join(",", cols) & " from " & table,
                "drop table " & table,
                "alter table " & work & " rename to " & table}
            steps.AddRange(indexes)
            For Each stmt In steps
                Using cmd = Command(stmt)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Sub

        ''' <summary>Runs a query (or reads a whole table) into a fully loaded recordset.</summary>
        Public Function OpenRecordset(ByVal Name As String, Optional ByVal Type As Object = Nothing,
                                      Optional ByVal Options As Object = Nothing) As Recordset
            ' Type and Options are ignored. Every recordset is an in-memory snapshot that cannot
            ' be edited, and a bare table name becomes a select instead of a table-type recordset.
            If Jet.IsEmpty(Name) Then Return New Recordset()
            If Regex.IsMatch(Name.Trim(), "^\w+$") Then Name = "select * from " & Name.Trim()
            Using cmd = Command(Name)
                Return Recordset.Load(cmd)
            End Using
        End Function

        Friend Function OpenRecordset(ByVal cmd As SqliteCommand) As Recordset
            cmd.Connection = cn
            cmd.Transaction = tr
            Return Recordset.Load(cmd)
        End Function

        ''' <summary>
        ''' Name is ignored and nothing is saved. Real DAO stores a named QueryDef in the database's
        ''' QueryDefs.
        ''' </summary>
        Public Function CreateQueryDef(ByVal Name As String, ByVal SQLText As String) As QueryDef
            Return New QueryDef(Me, SQLText)
        End Function

        Public ReadOnly Property TableDefs As List(Of TableDef)
            Get
                Dim list As New List(Of TableDef)
                Dim rs = OpenRecordset("select name from sqlite_master where type = 'table' order by name")
                Do Until rs.EOF
                    Dim nm As String = rs.Fields("name").Value
                    list.Add(New TableDef With {.Name = nm, .Attributes = If(nm.StartsWith("sqlite_"), &H80000002, 0)})
                    rs.MoveNext()
                Loop
                Return list
            End Get
        End Property

        Public Sub Close()
            If cn Is Nothing Then Return
            Finish(False)
            cn.Close()
            cn.Dispose()
            cn = Nothing
        End Sub
    End Class

    Public Class TableDef
        Public Property Name As String
        Public Property Attributes As Integer
    End Class

    Public Class Parameter
        Public Property Name As String
        Public Property Value As Object
    End Class

    ''' <summary>A query with Jet's PARAMETERS clause; the parameters are bound by name.</summary>
    Public Class QueryDef
        Private ReadOnly db As Database
        Private ReadOnly sqlText As String
        Private ReadOnly params As New Dictionary(Of String, Parameter)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal owner As Database, ByVal sql As String)
            db = owner
            Dim m = Regex.Match(sql, "^\s*parameters\s+([^;]*);(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            sqlText = sql
            If m.Success Then
                sqlText = m.Groups(2).Value
                For Each decl In m.Groups(1).Value.Split(","c)
                    Dim nm = decl.Trim().Split(" "c)(0)
                    params(nm) = New Parameter With {.Name = nm}
                    sqlText = Regex.Replace(sqlText, "\b" & Regex.Escape(nm) & "\b", "@" & nm)
                Next
            End If
        End Sub

        Public ReadOnly Property Parameters(ByVal Name As String) As Parameter
            Get
                Return params(Name)
            End Get
        End Property

        Public Function OpenRecordset(Optional ByVal Type As Object = Nothing) As Recordset
            Dim cmd As New SqliteCommand(Jet.Translate(sqlText))
            For Each p In params.Values
                cmd.Parameters.AddWithValue("@" & p.Name, p.Value)
            Next
            Return db.OpenRecordset(cmd)
        End Function
    End Class

    ''' <summary>A recordset loaded whole into memory, so RecordCount is the full count and it can move freely.</summary>
    Public Class Recordset
        Private ReadOnly rows As New List(Of Object())
        Private names As String() = New String() {}
        Private types As Short() = New Short() {}
        Private pos As Integer
        Private fieldsValue As Fields

        Friend Shared Function Load(ByVal cmd As SqliteCommand) As Recordset
            Dim rs As New Recordset()
            Using rd = cmd.ExecuteReader()
                Dim n = rd.FieldCount
                ReDim rs.names(n - 1)
                ReDim rs.types(n - 1)
                Dim declared(n - 1) As String
                For i = 0 To n - 1
                    rs.names(i) = rd.GetName(i)
                    declared(i) = ""
                    Try
                        declared(i) = If(rd.GetDataTypeName(i), "").ToLowerInvariant()
                    Catch
                    End Try
                    rs.types(i) = Jet.FieldType(declared(i))
                Next
                While rd.Read()
                    Dim row(n - 1) As Object
                    For i = 0 To n - 1
                        row(i) = Jet.Convert(rd.GetValue(i), rs.types(i))
                    Next
                    rs.rows.Add(row)
                End While
            End Using
            Return rs
        End Function

        ''' <summary>
        ''' Real DAO dynaset and snapshot recordsets report only the records accessed so far, until
        ''' MoveLast.
        ''' </summary>
        Public ReadOnly Property RecordCount As Integer
            Get
                Return rows.Count
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return pos >= rows.Count
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                If fieldsValue Is Nothing Then fieldsValue = New Fields(Me)
                Return fieldsValue
            End Get
        End Property

        Friend ReadOnly Property FieldNames As String()
            Get
                Return names
            End Get
        End Property

        Friend Function FieldType(ByVal i As Integer) As Short
            Return types(i)
        End Function

        Friend Function Current(ByVal i As Integer) As Object
            If pos < 0 OrElse pos >= rows.Count Then Throw New InvalidOperationException("カレント レコードがありません。")
            Return rows(pos)(i)
        End Function

        Public Sub MoveFirst()
            If rows.Count = 0 Then Throw New InvalidOperationException("カレント レコードがありません。")
            pos = 0
        End Sub

        Public Sub MoveLast(Optional ByVal Options As Integer = 0)
            If rows.Count = 0 Then Throw New InvalidOperationException("カレント レコードがありません。")
            pos = rows.Count - 1
        End Sub

        Public Sub MoveNext()
            If pos >= rows.Count Then Throw New InvalidOperationException("カレント レコードがありません。")
            pos += 1
        End Sub

        ''' <summary>
        ''' This does nothing here, so the recordset stays readable after Close. Real DAO raises an
        ''' error on any later use.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

    Public Class Fields
        Private ReadOnly rs As Recordset

        Friend Sub New(ByVal owner As Recordset)
            rs = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return rs.FieldNames.Length
            End Get
        End Property

        ''' <summary>A field by its position or by its name, the name matched without regard to case.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                If TypeOf Index Is String Then
                    Dim i = Array.FindIndex(rs.FieldNames, Function(n) String.Equals(n, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If i < 0 Then Throw New IndexOutOfRangeException("このコレクションには項目がありません: " & CStr(Index))
                    Return New Field(rs, i)
                End If
                Return New Field(rs, CInt(Index))
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly rs As Recordset
        Private ReadOnly index As Integer

        Friend Sub New(ByVal owner As Recordset, ByVal i As Integer)
            rs = owner
            index = i
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return rs.FieldNames(index)
            End Get
        End Property

        Public ReadOnly Property Type As Short
            Get
                Return rs.FieldType(index)
            End Get
        End Property

        ''' <summary>
        ''' Value is read-only here. Real DAO lets it be assigned between Edit or AddNew and Update.
        ''' </summary>
        Public ReadOnly Property Value As Object
            Get
                Return rs.Current(index)
            End Get
        End Property
    End Class

    ''' <summary>Jet's dialect and types over SQLite.</summary>
    Friend Module Jet
        Private registered As Boolean

        Friend Sub Register()
            If registered Then Return
            SqliteFunction.RegisterFunction(GetType(JetLeft))
            registered = True
        End Sub

        Friend Function LocalPath(ByVal name As String) As String
            If Path.DirectorySeparatorChar <> "\"c Then name = name.Replace("\"c, Path.DirectorySeparatorChar)
            Return name
        End Function

        Friend Function IsEmpty(ByVal sql As String) As Boolean
            Return sql Is Nothing OrElse sql.Trim().TrimEnd(";"c).Trim() = ""
        End Function

        ''' <summary>Rewrites the Jet-only syntax that the program's SQL holds.</summary>
        Friend Function Translate(ByVal sql As String) As String
            Dim s = sql.Trim()
            While s.EndsWith(";")
                s = s.Substring(0, s.Length - 1).TrimEnd()
            End While
            ' Jet's primary-key index clause
            s = Regex.Replace(s, "\s+with\s+primary\b", "", RegexOptions.IgnoreCase)
            ' LEFT is a join keyword in SQLite, so Jet's Left() goes to a registered function
            s = Regex.Replace(s, "\bleft\s*\(", "jet_left(", RegexOptions.IgnoreCase)
            ' Jet compares and sorts text without regard to case
            If Regex.IsMatch(s, "^create\s+table\b", RegexOptions.IgnoreCase) Then
                s = Regex.Replace(s, "\btext\b(\s*\(\s*\d+\s*\))?", "$0 collate nocase", RegexOptions.IgnoreCase)
            End If
            ' Jet returns DISTINCT and GROUP BY results sorted
            If Not Regex.IsMatch(s, "\border\s+by\b", RegexOptions.IgnoreCase) Then
                Dim g = Regex.Match(s, "\bgroup\s+by\s+(.+)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                Dim d = Regex.Match(s, "^select\s+distinct\s+(.+?)\s+from\s", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If g.Success Then
                    s &= " order by " & g.Groups(1).Value
                ElseIf d.Success Then
                    Dim cols = d.Groups(1).Value.Split(","c).Select(Function(c) Regex.Replace(c, "\s+as\s+.*$", "", RegexOptions.IgnoreCase).Trim())
                    s &= " order by " & String.Join(", ", cols)
                End If
            End If
            Return s
        End Function

        Friend Function FieldType(ByVal declared As String) As Short
            If declared.StartsWith("text") OrElse declared.StartsWith("char") OrElse declared.StartsWith("varchar") Then Return DataTypeEnum.dbText
            If declared.StartsWith("memo") Then Return DataTypeEnum.dbMemo
            If declared = "long" OrElse declared.StartsWith("int") Then Return DataTypeEnum.dbLong
            If declared = "short" Then Return DataTypeEnum.dbInteger
            If declared = "single" OrElse declared = "real" Then Return DataTypeEnum.dbSingle
            If declared = "double" OrElse declared = "float" Then Return DataTypeEnum.dbDouble
            If declared = "currency" Then Return DataTypeEnum.dbCurrency
            Return 0
        End Function

        ''' <summary>Gives a value the type that Jet gives the declared column type.</summary>
        Friend Function Convert(ByVal v As Object, ByVal type As Short) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            Select Case type
                Case DataTypeEnum.dbText, DataTypeEnum.dbMemo
                    Return System.Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
                Case DataTypeEnum.dbLong
                    Return System.Convert.ToInt32(v)
                Case DataTypeEnum.dbInteger
                    Return System.Convert.ToInt16(v)
                Case DataTypeEnum.dbSingle
                    Return System.Convert.ToSingle(v)
                Case DataTypeEnum.dbDouble
                    Return System.Convert.ToDouble(v)
                Case DataTypeEnum.dbCurrency
                    Return System.Convert.ToDecimal(v)
            End Select
            ' An expression such as count(*) has no declared type: Jet gives a Long
            If TypeOf v Is Long AndAlso CLng(v) <= Integer.MaxValue AndAlso CLng(v) >= Integer.MinValue Then Return CInt(v)
            Return v
        End Function
    End Module

    ''' <summary>Jet's Left(text, n).</summary>
    <SqliteFunction(Name:="jet_left", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class JetLeft
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Dim s = System.Convert.ToString(args(0))
            Dim n = System.Convert.ToInt32(args(1))
            Return If(n >= s.Length, s, s.Substring(0, Math.Max(n, 0)))
        End Function
    End Class

End Namespace
