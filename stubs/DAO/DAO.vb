' Stand-in for DAO, the Jet/Access engine's COM library, which can't be had here. It holds only the
' members SyoukanH calls and hands the work to SQLite through Mono.Data.Sqlite: an .mdb file here is
' an SQLite file. The Jet dialect the program sends is translated; SQLite evaluates it.
Imports System.Data
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Enum RecordsetTypeEnum
    dbOpenDynaset = 2
    dbOpenSnapshot = 4
End Enum

Public Enum UpdateCriteriaEnum
    dbFieldCurrentValue = 1
End Enum

Public Class DBEngine
    Friend ReadOnly Databases As New List(Of Database)
    Private ReadOnly defaultWorkspace As Workspace

    Public Sub New()
        defaultWorkspace = New Workspace(Me)
    End Sub

    ''' <summary>Opens an existing file; "\" separates folders as on Windows.</summary>
    Public Function OpenDatabase(ByVal Name As String) As Database
        Dim path As String = Name.Replace("\", "/")
        If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("ファイル '" & Name & "' が見つかりません。", Name)
        Dim db As New Database(Me, path)
        Databases.Add(db)
        Return db
    End Function

    ''' <summary>Workspaces(0) is the default workspace, whose transactions cover every open database.</summary>
    Public ReadOnly Property Workspaces(ByVal Index As Integer) As Workspace
        Get
            Return defaultWorkspace
        End Get
    End Property
End Class

Public Class DBEngineClass
    Inherits DBEngine
End Class

Public Class Workspace
    Private ReadOnly engine As DBEngine

    Friend Sub New(ByVal engine As DBEngine)
        Me.engine = engine
    End Sub

    Private Sub Run(ByVal sql As String)
        For Each db As Database In engine.Databases.ToArray()
            db.RunCommand(sql)
        Next
    End Sub

    Public Sub BeginTrans()
        Run("BEGIN")
    End Sub

    Public Sub CommitTrans(Optional ByVal Options As Integer = 0)
        Run("COMMIT")
    End Sub

    Public Sub Rollback()
        Run("ROLLBACK")
    End Sub

    Public Sub Close()
    End Sub
End Class

Public Class Database
    Private ReadOnly engine As DBEngine
    Friend ReadOnly Connection As SqliteConnection

    Shared Sub New()
        SqliteFunction.RegisterFunction(GetType(CStrFunction))
    End Sub

    Friend Sub New(ByVal engine As DBEngine, ByVal path As String)
        Me.engine = engine
        Connection = New SqliteConnection("Data Source=" & path & ";Version=3;FailIfMissing=True")
        Connection.Open()
    End Sub

    ''' <summary>Name is a query, or a table's name for all of its rows.</summary>
    Public Function OpenRecordset(ByVal Name As String, Optional ByVal Type As RecordsetTypeEnum = RecordsetTypeEnum.dbOpenDynaset) As Recordset
        If Not Name.Trim().Contains(" ") Then Name = "SELECT * FROM [" & Name.Trim() & "]"
        Return New Recordset(Me, Translate(Name), Type = RecordsetTypeEnum.dbOpenDynaset)
    End Function

    Public Sub Execute(ByVal Query As String, Optional ByVal Options As Integer = 0)
        RunCommand(Translate(Query))
    End Sub

    Public Sub Close()
        Connection.Close()
        engine.Databases.Remove(Me)
    End Sub

    Friend Function RunCommand(ByVal sql As String, ParamArray values() As Object) As Integer
        Using command As SqliteCommand = Connection.CreateCommand()
            command.CommandText = sql
            For Each value As Object In values
                command.Parameters.Add(New SqliteParameter() With {.Value = value})
            Next
            Return command.ExecuteNonQuery()
        End Using
    End Function

    Friend Function LastRowId() As Long
        Using command As SqliteCommand = Connection.CreateCommand()
            command.CommandText = "SELECT last_insert_rowid()"
            Return CLng(command.ExecuteScalar())
        End Using
    End Function

    ''' <summary>Jet SQL into SQLite's: DELETE *, #date# literals and Like's * and ?.</summary>
    Private Shared Function Translate(ByVal sql As String) As String
        sql = Regex.Replace(sql, "\bDELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "#([^#']+)#", Function(m) "'" & ToStored(CDate(m.Groups(1).Value)) & "'")
        Return Regex.Replace(sql, "\bLIKE(\s*)'([^']*)'", Function(m) "LIKE" & m.Groups(1).Value & "'" & m.Groups(2).Value.Replace("*", "%").Replace("?", "_") & "'", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>Dates are kept as text that sorts and compares as the dates do.</summary>
    Friend Shared Function ToStored(ByVal value As Date) As String
        Return value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function
End Class

''' <summary>Jet's CStr: a stored date reads as VB's CStr of that date, anything else as its text.</summary>
<SqliteFunction(Name:="CStr", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class CStrFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim value As Object = args(0)
        If value Is Nothing OrElse IsDBNull(value) Then Return DBNull.Value
        Dim stored As Date
        If TypeOf value Is String AndAlso Date.TryParseExact(CStr(value), "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, stored) Then
            Return CStr(stored)
        End If
        Return CStr(value)
    End Function
End Class
