' Part of the DAO stand-in (see DAO.vb): a recordset holds its rows in memory. A snapshot is a fixed
' copy; a dynaset on "SELECT * FROM <table> [WHERE ...]" writes Edit and AddNew back to that table.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Class Recordset
    Private ReadOnly db As Database
    Private ReadOnly table As String
    Private ReadOnly names As New List(Of String)
    Private ReadOnly types As New List(Of String)
    Private ReadOnly rows As New List(Of Object())
    Private ReadOnly rowIds As New List(Of Long)
    Private position As Integer
    Private buffer As Object()
    Private adding As Boolean
    Public ReadOnly Fields As FieldCollection

    Friend Sub New(ByVal db As Database, ByVal sql As String, ByVal dynaset As Boolean)
        Me.db = db
        Dim simple As Match = Regex.Match(sql, "^\s*SELECT\s+\*\s+FROM\s+([^\s;()]+)", RegexOptions.IgnoreCase)
        If dynaset AndAlso simple.Success Then
            table = simple.Groups(1).Value
            sql = "SELECT rowid, " & sql.Substring(sql.IndexOf("*"c))
        End If
        Using command As SqliteCommand = db.Connection.CreateCommand()
            command.CommandText = sql
            Using reader As SqliteDataReader = command.ExecuteReader()
                Dim first As Integer = If(table Is Nothing, 0, 1)
                For i As Integer = first To reader.FieldCount - 1
                    names.Add(reader.GetName(i))
                Next
                Do While reader.Read()
                    Dim row(names.Count - 1) As Object
                    For i As Integer = 0 To names.Count - 1
                        row(i) = FromStored(reader.GetValue(i + first))
                    Next
                    rows.Add(row)
                    If table IsNot Nothing Then rowIds.Add(reader.GetInt64(0))
                Loop
            End Using
        End Using
        If table IsNot Nothing Then
            Using command As SqliteCommand = db.Connection.CreateCommand()
                command.CommandText = "PRAGMA table_info(" & table & ")"
                Using reader As SqliteDataReader = command.ExecuteReader()
                    Dim declared As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    Do While reader.Read()
                        declared(reader.GetString(1)) = reader.GetString(2).ToUpperInvariant()
                    Loop
                    For Each name As String In names
                        types.Add(declared(name))
                    Next
                End Using
            End Using
        End If
        Fields = New FieldCollection(Me)
    End Sub

    Private Shared Function FromStored(ByVal value As Object) As Object
        If TypeOf value Is Long AndAlso CLng(value) >= Integer.MinValue AndAlso CLng(value) <= Integer.MaxValue Then Return CInt(value)
        Return value
    End Function

    Friend Function IndexOf(ByVal name As String) As Integer
        For i As Integer = 0 To names.Count - 1
            If String.Equals(names(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Throw New IndexOutOfRangeException("このコレクションには項目 '" & name & "' がありません。")
    End Function

    Friend ReadOnly Property Count As Integer
        Get
            Return names.Count
        End Get
    End Property

    Friend Function GetValue(ByVal index As Integer) As Object
        If buffer IsNot Nothing Then Return buffer(index)
        If EOF Then Throw New InvalidOperationException("カレント レコードがありません。")
        Return rows(position)(index)
    End Function

    ''' <summary>Converts to the column's type as Jet did in the program's locale.</summary>
    Friend Sub SetValue(ByVal index As Integer, ByVal value As Object)
        If buffer Is Nothing OrElse table Is Nothing Then Throw New InvalidOperationException("AddNew または Edit を使わずに更新しようとしました。")
        If value Is Nothing OrElse IsDBNull(value) Then
            buffer(index) = DBNull.Value
        ElseIf types(index).Contains("DATE") Then
            buffer(index) = CDate(value)
        ElseIf types(index).Contains("INT") Then
            buffer(index) = CInt(value)
        ElseIf types(index).Contains("DOUBLE") OrElse types(index).Contains("REAL") Then
            buffer(index) = CDbl(value)
        Else
            buffer(index) = CStr(value)
        End If
    End Sub

    Public ReadOnly Property EOF As Boolean
        Get
            Return position >= rows.Count
        End Get
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            ' All rows are read when the recordset opens, so this count is complete at once. DAO's
            ' RecordCount on a dynaset or snapshot counts only the rows visited until MoveLast has
            ' been called.
            Return rows.Count
        End Get
    End Property

    Public Sub MoveFirst()
        position = 0
    End Sub

    Public Sub MoveLast()
        ' On an empty recordset this leaves position at 0 with EOF still True. DAO raises a
        ' no-current-record error for MoveLast on an empty recordset.
        position = Math.Max(rows.Count - 1, 0)
    End Sub

    Public Sub MoveNext()
        ' This stub keeps counting past EOF and keeps a pending AddNew or Edit buffer, which
        ' GetValue goes on reading. DAO raises a no-current-record error when MoveNext is called
        ' at EOF, and it drops an unsaved change when the record pointer moves.
        position += 1
    End Sub

    Public Sub AddNew()
        buffer = Enumerable.Repeat(Of Object)(DBNull.Value, names.Count).ToArray()
        adding = True
    End Sub

    Public Sub Edit()
        buffer = CType(rows(position).Clone(), Object())
        adding = False
    End Sub

    ''' <summary>Writes the added or edited row; the current row stays where it was.</summary>
    Public Sub Update(Optional ByVal Type As UpdateCriteriaEnum = 0)
        Dim values(names.Count - 1) As Object
        For i As Integer = 0 To names.Count - 1
            values(i) = If(TypeOf buffer(i) Is Date, Database.ToStored(CDate(buffer(i))), buffer(i))
        Next
        Dim columns As String = String.Join(", ", names.Select(Function(n) "[" & n & "]"))
        If adding Then
            db.RunCommand("INSERT INTO [" & table & "] (" & columns & ") VALUES (" & String.Join(", ", names.Select(Function(n) "?")) & ")", values)
            rows.Add(buffer)
            rowIds.Add(db.LastRowId())
        Else
            db.RunCommand("UPDATE [" & table & "] SET " & String.Join(", ", names.Select(Function(n) "[" & n & "] = ?")) & " WHERE rowid = " & rowIds(position), values)
            rows(position) = buffer
        End If
        buffer = Nothing
    End Sub

    Public Sub Close()
        rows.Clear()
    End Sub

    Public Class FieldCollection
        Private ReadOnly owner As Recordset

        Friend Sub New(ByVal owner As Recordset)
            Me.owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return New Field(owner, If(TypeOf Index Is String, owner.IndexOf(CStr(Index)), CInt(Index)))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return owner.Count
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly owner As Recordset
        Private ReadOnly index As Integer

        Friend Sub New(ByVal owner As Recordset, ByVal index As Integer)
            Me.owner = owner
            Me.index = index
        End Sub

        Public Property Value As Object
            Get
                Return owner.GetValue(index)
            End Get
            Set(ByVal v As Object)
                owner.SetValue(index, v)
            End Set
        End Property
    End Class
End Class
