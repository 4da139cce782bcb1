' Stand-in for System.Data.OleDb with Provider=SQLOLEDB (Microsoft SQL Server), which cannot be
' had here and whose Mono classes throw NotImplementedException. Compiled into MCU.exe, these
' classes take the place of System.Data's for every file. They hand the work to PostgreSQL
' through Npgsql and rewrite the SQL Server dialect the program writes: [Name] to "name", an
' alias after AS to a quoted one, SELECT TOP n to LIMIT n, and each ? to a parameter in order.
' Only the members that the program calls are here.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Npgsql
Imports NpgsqlTypes

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend Inner As New NpgsqlConnection()
        Private _connectionString As String

        Public Property ConnectionString As String
            Get
                Return _connectionString
            End Get
            Set(value As String)
                _connectionString = value
                Dim given As New Common.DbConnectionStringBuilder With {.ConnectionString = value}
                Dim target As New NpgsqlConnectionStringBuilder()
                Dim item As Object = Nothing
                If given.TryGetValue("Data Source", item) Then target.Host = CStr(item)
                If given.TryGetValue("Initial Catalog", item) Then target.Database = CStr(item)
                If given.TryGetValue("User ID", item) Then target.Username = CStr(item)
                If given.TryGetValue("Password", item) Then target.Password = CStr(item)
                Inner.ConnectionString = target.ConnectionString
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            Inner.Open()
        End Sub

        ' Waits for a command that another thread is running on the connection.
        Public Sub Close()
            SyncLock Inner
                Inner.Close()
            End SyncLock
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        Public Function AddWithValue(name As String, value As Object) As Object
            Values.Add(value)
            Return value
        End Function

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(sql As String, connection As OleDbConnection)
            CommandText = sql
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            SyncLock Connection.Inner
                Using command = ToNpgsql()
                    Return command.ExecuteNonQuery()
                End Using
            End SyncLock
        End Function

        Public Function ExecuteScalar() As Object
            SyncLock Connection.Inner
                Using command = ToNpgsql()
                    Return command.ExecuteScalar()
                End Using
            End SyncLock
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' SQL Server's dialect as the program writes it, turned into PostgreSQL's.
        Friend Function ToNpgsql() As NpgsqlCommand
            Dim sql As String = Regex.Replace(CommandText, "\[([^\]]+)\]", Function(m) """" & m.Groups(1).Value.ToLowerInvariant() & """")
            sql = Regex.Replace(sql, "\bas\s+([^\s,""()]+)", "as ""$1""", RegexOptions.IgnoreCase)
            Dim top As Match = Regex.Match(sql, "^\s*select\s+top\s+(\d+)\s", RegexOptions.IgnoreCase)
            If top.Success Then sql = "select " & sql.Substring(top.Length) & " limit " & top.Groups(1).Value
            Dim index As Integer = 0
            sql = Regex.Replace(sql, "\?", Function(m)
                                               index += 1
                                               Return "@p" & index
                                           End Function)
            Dim command As New NpgsqlCommand(sql, Connection.Inner)
            For i As Integer = 0 To Parameters.Values.Count - 1
                command.Parameters.Add(New NpgsqlParameter("p" & (i + 1), NpgsqlDbType.Unknown) With {.Value = AsText(Parameters.Values(i))})
            Next
            Return command
        End Function

        ' Values go as untyped text, so that the server turns them into the column's type.
        Private Shared Function AsText(value As Object) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return DBNull.Value
            If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            If TypeOf value Is IFormattable Then Return DirectCast(value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Return value.ToString()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Public Property SelectCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(sql As String, connection As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, connection)
        End Sub

        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            SyncLock SelectCommand.Connection.Inner
                Using command = SelectCommand.ToNpgsql(), adapter As New NpgsqlDataAdapter(command)
                    Return adapter.Fill(dataSet, srcTable)
                End Using
            End SyncLock
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
