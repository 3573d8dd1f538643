' Stand-in for Oracle's client library (Oracle.DataAccess.Client), which is Windows-only and cannot be had here.
' It holds only the members the project calls and hands the work on to Npgsql, on the PostgreSQL server that
' stands in for the Oracle server (PGHOST/PGPORT name it; default this machine).
Imports System.Data.Common
Imports System.Text
Imports Npgsql
Imports NpgsqlTypes

Namespace Client

    Public Class OracleConnection
        Implements IDisposable

        Public ConnectionString As String
        Friend Npgsql As NpgsqlConnection

        ' "Data Source=X;User ID=U;Password=P" opens database X as role U with password P.
        Public Sub Open()
            Dim given As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim target As New NpgsqlConnectionStringBuilder With {
                .Host = If(Environment.GetEnvironmentVariable("PGHOST"), "127.0.0.1"),
                .Port = CInt(If(Environment.GetEnvironmentVariable("PGPORT"), "5432")),
                .Database = Value(given, "Data Source"),
                .Username = Value(given, "User ID"),
                .Password = Value(given, "Password")}
            Npgsql = New NpgsqlConnection(target.ConnectionString)
            Npgsql.Open()
        End Sub

        Private Shared Function Value(given As DbConnectionStringBuilder, key As String) As String
            Dim found As Object = Nothing
            given.TryGetValue(key, found)
            Return CStr(found)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Npgsql IsNot Nothing Then Npgsql.Dispose()
        End Sub
    End Class

    Public Class OracleParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ' Oracle binds by position by default: the name is not used.
        Public Sub Add(name As String, value As Object)
            Values.Add(value)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Values.Count
            End Get
        End Property
    End Class

    Public Class OracleCommand
        Implements IDisposable

        Public Connection As OracleConnection
        Public CommandText As String
        Public ReadOnly Parameters As New OracleParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Using cmd = Prepare()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(Prepare().ExecuteReader())
        End Function

        ' The n-th :name outside quoted text takes the n-th parameter, sent untyped so that the server converts it.
        Private Function Prepare() As NpgsqlCommand
            Dim cmd As New NpgsqlCommand With {.Connection = Connection.Npgsql}
            Dim sql As New StringBuilder
            Dim quote As Char = Nothing
            Dim i As Integer = 0
            Do While i < CommandText.Length
                Dim c As Char = CommandText(i)
                If quote <> Nothing Then
                    If c = quote Then quote = Nothing
                ElseIf c = "'"c OrElse c = """"c Then
                    quote = c
                ElseIf c = ":"c AndAlso i + 1 < CommandText.Length AndAlso (Char.IsLetter(CommandText(i + 1)) OrElse CommandText(i + 1) = "_"c) Then
                    Do
                        i += 1
                    Loop While i < CommandText.Length AndAlso (Char.IsLetterOrDigit(CommandText(i)) OrElse CommandText(i) = "_"c)
                    Dim name As String = "p" & cmd.Parameters.Count
                    cmd.Parameters.Add(New NpgsqlParameter(name, NpgsqlDbType.Unknown) With {
                        .Value = If(Parameters.Values(cmd.Parameters.Count), DBNull.Value)})
                    sql.Append(":").Append(name)
                    Continue Do
                End If
                sql.Append(c)
                i += 1
            Loop
            cmd.CommandText = sql.ToString()
            Return cmd
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OracleDataReader
        Private ReadOnly reader As NpgsqlDataReader

        Friend Sub New(reader As NpgsqlDataReader)
            Me.reader = reader
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return reader.FieldCount
            End Get
        End Property

        ' Oracle gives an unquoted column name in capitals.
        Public Function GetName(index As Integer) As String
            Return reader.GetName(index).ToUpperInvariant()
        End Function

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(index As Integer) As Object
            Get
                Return reader(index)
            End Get
        End Property

        Public Sub Close()
            reader.Close()
        End Sub
    End Class

End Namespace
