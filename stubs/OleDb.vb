' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which this machine does not have.
' It hands every call on to SQLite through Mono.Data.Sqlite; the database file is the one the
' connection string names. Only the members that the program calls are here. Text compares and
' LIKE ignore case for every letter, as Jet does (SQLite's own NOCASE and LIKE fold A-Z only).
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend Connection As SqliteConnection
        Friend Readers As New List(Of SqliteDataReader)

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetNoCase))
            SqliteFunction.RegisterFunction(GetType(JetLike))
        End Sub

        Public Sub New(connectionString As String)
            Dim dataSource As String = Regex.Match(connectionString, "Data Source=([^;]*)").Groups(1).Value
            dataSource = dataSource.Replace("\"c, IO.Path.DirectorySeparatorChar)
            Connection = New SqliteConnection("Data Source=" & dataSource & ";Version=3;FailIfMissing=True")
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            For Each reader As SqliteDataReader In Readers
                reader.Dispose()
            Next
            Readers.Clear()
            Connection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
            Connection.Dispose()
        End Sub
    End Class

    <SqliteFunction(Name:="NOCASE", FuncType:=FunctionType.Collation)>
    Friend Class JetNoCase
        Inherits SqliteFunction
        Public Overrides Function Compare(param1 As String, param2 As String) As Integer
            Return String.Compare(param1, param2, StringComparison.InvariantCultureIgnoreCase)
        End Function
    End Class

    ' value LIKE pattern, with Jet's ANSI wildcards % and _.
    <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetLike
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) OrElse IsDBNull(args(1)) Then Return DBNull.Value
            Dim pattern As String = "^" & Regex.Escape(CStr(args(0))).Replace("%", ".*").Replace("_", ".") & "$"
            Return If(Regex.IsMatch(CStr(args(1)), pattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant), 1, 0)
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend Values As New List(Of Object)

        ' OLE DB binds ? by position and ignores the name.
        Public Function AddWithValue(parameterName As String, value As Object) As Object
            Values.Add(value)
            Return value
        End Function
    End Class

    Public Class OleDbCommand
        Private ReadOnly sql As String
        Private ReadOnly owner As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(commandText As String, connection As OleDbConnection)
            sql = commandText
            owner = connection
        End Sub

        ' Jet SQL into SQLite's: TOP n becomes LIMIT n, and expr*1='42' compares as numbers.
        Private Function Prepare() As SqliteCommand
            Dim text As String = Regex.Replace(sql, "\*1\s*=\s*'(-?\d+)'", "*1=$1")
            Dim top As Match = Regex.Match(text, "^\s*SELECT\s+(DISTINCT\s+)?TOP\s+(\d+)\s", RegexOptions.IgnoreCase)
            If top.Success Then
                text = "SELECT " & top.Groups(1).Value & text.Substring(top.Length) & " LIMIT " & top.Groups(2).Value
            End If
            Dim command As New SqliteCommand(text, owner.Connection)
            For Each value As Object In Parameters.Values
                command.Parameters.Add(New SqliteParameter() With {.Value = If(value, DBNull.Value)})
            Next
            Return command
        End Function

        Public Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Dim reader As SqliteDataReader = Prepare().ExecuteReader(behavior)
            owner.Readers.Add(reader)
            Return New OleDbDataReader(reader)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = Prepare()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using command As SqliteCommand = Prepare()
                Return command.ExecuteScalar()
            End Using
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(sqliteReader As SqliteDataReader)
            reader = sqliteReader
        End Sub

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return reader(name)
            End Get
        End Property
    End Class
End Namespace
