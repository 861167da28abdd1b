Imports Mono.Data.Sqlite

''' <summary>The program's folder and its database, laid fresh for each test and read back by SQL.</summary>
Public Module Db
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)

    Public Function PathOf(ByVal name As String) As String
        Return IO.Path.Combine(Folder, name)
    End Function

    ''' <summary>A new database from the shipped schema, with sql run on it, connected as Sub Main does.</summary>
    Public Sub Fresh(Optional ByVal sql As String = "", Optional ByVal connect As Boolean = True)
        If gbSess IsNot Nothing Then lofncDisConnect()
        IO.File.Copy(PathOf("Medic_ins_NEW.mdb"), PathOf("Medic_ins.mdb"), True)
        If sql <> "" Then Exec(sql)
        If connect Then lofncConnectDB()
    End Sub

    ''' <summary>Settings of type 1 with the billing month 平成24年6月 stored.</summary>
    Public Const Settings As String = "UPDATE T_設定 SET type = 1, kencd = '46', tencd = '1', no = '1234560', name = 'テスト医院', insurance = 1, hospitalization = 2, treatment = 10, request = '2012-06-01 00:00:00';"

    ''' <summary>The menu's part in a test: the job's button, then 終了.</summary>
    Friend Function Menu(ByVal job As Func(Of Frm_Menu, Button)) As Action(Of Form)
        Return Sub(form)
                   job(CType(form, Frm_Menu)).PerformClick()
                   CType(form, Frm_Menu).Cmd_End.PerformClick()
               End Sub
    End Function

    Public Sub Exec(ByVal sql As String, Optional ByVal file As String = "Medic_ins.mdb")
        Using connection As New SqliteConnection("Data Source=" & PathOf(file))
            connection.Open()
            Using command As New SqliteCommand(sql, connection)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The rows of a query, each its values joined by "|".</summary>
    Public Function Rows(ByVal sql As String, Optional ByVal file As String = "Medic_ins.mdb") As List(Of String)
        Dim result As New List(Of String)
        Using connection As New SqliteConnection("Data Source=" & PathOf(file))
            connection.Open()
            Using command As New SqliteCommand(sql, connection)
                Using reader = command.ExecuteReader()
                    Do While reader.Read()
                        Dim values(reader.FieldCount - 1) As String
                        For i As Integer = 0 To reader.FieldCount - 1
                            Dim value As Object = reader.GetValue(i)
                            If TypeOf value Is Date Then value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
                            values(i) = If(IsDBNull(value), "", Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                        Next
                        result.Add(String.Join("|", values))
                    Loop
                End Using
            End Using
        End Using
        Return result
    End Function
End Module
