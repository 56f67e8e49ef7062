' Stand-in for the OLE DB providers the ladder library talks through (System.Data.OleDb with Jet,
' sqloledb and MySQLProv, Windows COM that Mono cannot load). Just the members LocalLadder calls,
' handed on to served providers: Provider=Microsoft.Jet.OLEDB.4.0;Data Source=FILE opens a SQLite
' database in FILE (Mono.Data.Sqlite), and the sqloledb and MySQLProv strings open MariaDB or MySQL
' through MySqlConnector. The ? placeholders keep their order.
Imports System.Collections.Generic
Imports System.Data.Common

Namespace System.Data.OleDb

    ''' <summary>
    ''' Only VarWChar is declared here, with the value 202 it also has in System.Data.OleDb, which
    ''' defines many more types.
    ''' </summary>
    Public Enum OleDbType
        VarWChar = 202
    End Enum

    Public Class OleDbConnection
        Friend ReadOnly Inner As DbConnection

        Public Sub New(ByVal connectionString As String)
            Dim parts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each pair As String In connectionString.Split(";"c)
                Dim eq As Integer = pair.IndexOf("="c)
                If eq > 0 Then parts(pair.Substring(0, eq).Trim) = pair.Substring(eq + 1).Trim
            Next
            Select Case Value(parts, "Provider").ToLower
                Case "microsoft.jet.oledb.4.0"
                    Inner = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Value(parts, "Data Source") & ";Version=3")
                Case "sqloledb"
                    Inner = MySql(Value(parts, "Server"), Value(parts, "Database"), parts)
                Case "mysqlprov"
                    Inner = MySql(Value(parts, "Location"), Value(parts, "Data Source"), parts)
                Case Else
                    Throw New ArgumentException("Provider not supported: " & Value(parts, "Provider"))
            End Select
        End Sub

        Private Shared Function Value(ByVal parts As Dictionary(Of String, String), ByVal key As String) As String
            Dim found As String = ""
            parts.TryGetValue(key, found)
            Return If(found, "")
        End Function

        Private Shared Function MySql(ByVal server As String, ByVal database As String, ByVal parts As Dictionary(Of String, String)) As DbConnection
            Dim builder As New MySqlConnector.MySqlConnectionStringBuilder
            builder.Server = server
            builder.Database = database
            builder.UserID = Value(parts, "User Id")
            builder.Password = Value(parts, "Password")
            Return New MySqlConnector.MySqlConnection(builder.ConnectionString)
        End Function

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Value As Object
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Items As New List(Of OleDbParameter)

        ''' <summary>
        ''' The name and type are ignored here, and the parameter keeps only a Value, unlike
        ''' System.Data.OleDb, where Add sets both on the new parameter; binding still goes by the
        ''' order of adding, as with OLE DB's positional ? markers.
        ''' </summary>
        Public Function Add(ByVal name As String, ByVal type As OleDbType) As OleDbParameter
            Dim parameter As New OleDbParameter
            Items.Add(parameter)
            Return parameter
        End Function
    End Class

    Public Class OleDbCommand
        Private ReadOnly Sql As String
        Private ReadOnly Connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Me.Sql = sql
            Me.Connection = connection
        End Sub

        ' Each ? outside quotes becomes @p0, @p1, ... bound to the parameters in the order they were added.
        Private Function Build() As DbCommand
            Dim command As DbCommand = Connection.Inner.CreateCommand
            Dim text As New Text.StringBuilder
            Dim quoted As Boolean = False
            Dim index As Integer = 0
            For Each c As Char In Sql
                If c = "'"c Then quoted = Not quoted
                If c = "?"c AndAlso Not quoted Then
                    Dim parameter As DbParameter = command.CreateParameter
                    parameter.ParameterName = "@p" & index
                    parameter.Value = If(Parameters.Items(index).Value, DBNull.Value)
                    command.Parameters.Add(parameter)
                    text.Append(parameter.ParameterName)
                    index += 1
                Else
                    text.Append(c)
                End If
            Next
            command.CommandText = text.ToString
            Return command
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Build.ExecuteReader)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Build.ExecuteNonQuery
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Inner As DbDataReader

        Friend Sub New(ByVal inner As DbDataReader)
            Me.Inner = inner
        End Sub

        Public Function Read() As Boolean
            Return Inner.Read
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Inner(name)
            End Get
        End Property

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class
End Namespace
