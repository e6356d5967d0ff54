' Stand-in for the Access OleDb provider (System.Data.OleDb), which Mono does not implement: the
' few members the project calls, handing the work to SQLite through Mono.Data.Sqlite. It is
' compiled into the program, so these types win over System.Data's own. A database file that is
' not there yet is made from the SQL script beside it (same name, extension .sql).
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String = ""
        Friend Sqlite As SqliteConnection

        Public Sub New(ByVal sConnectionString As String)
            ConnectionString = sConnectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return Sqlite.State
            End Get
        End Property

        ''' <summary>
        ''' Opens the file named by "Data Source=" (backslashes allowed); a missing file is made
        ''' by running its SQL script.
        ''' </summary>
        Public Sub Open()
            Dim sPath As String = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            sPath = sPath.Trim().Replace("\"c, Path.DirectorySeparatorChar)
            Dim bNew As Boolean = Not File.Exists(sPath)
            Sqlite = New SqliteConnection("Data Source=" & sPath)
            Sqlite.Open()
            If bNew AndAlso File.Exists(Path.ChangeExtension(sPath, ".sql")) Then
                Using cmdScript As New SqliteCommand(File.ReadAllText(Path.ChangeExtension(sPath, ".sql")), Sqlite)
                    cmdScript.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
        End Sub
    End Class

    ''' <summary>
    ''' Values for the positional "?" placeholders, in order.
    ''' </summary>
    Public Class OleDbParameterCollection
        Friend colValues As New List(Of Object)

        Public Sub AddWithValue(ByVal sName As String, ByVal oValue As Object)
            colValues.Add(oValue)
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal sCommandText As String, Optional ByVal con As OleDbConnection = Nothing)
            CommandText = sCommandText
            Connection = con
        End Sub

        ''' <summary>
        ''' The SQLite command for this Access SQL: the bare keyword Index is quoted.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            If Connection.State <> ConnectionState.Open Then Connection.Open()
            Dim cmd As New SqliteCommand(Regex.Replace(CommandText, "\bIndex\b", """Index"""), Connection.Sqlite)
            For Each oValue As Object In Parameters.colValues
                cmd.Parameters.Add(New SqliteParameter With {.Value = oValue})
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return ToSqlite().ExecuteScalar()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        ''' <summary>
        ''' Fills table sTableName of ds; a connection that was closed is closed again.
        ''' </summary>
        Public Function Fill(ByVal ds As DataSet, ByVal sTableName As String) As Integer
            Dim bWasOpen As Boolean = SelectCommand.Connection.State = ConnectionState.Open
            Fill = New SqliteDataAdapter(SelectCommand.ToSqlite()).Fill(ds, sTableName)
            If Not bWasOpen Then SelectCommand.Connection.Close()
        End Function
    End Class

End Namespace
