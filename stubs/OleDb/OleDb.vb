' Stand-in for the Jet OLE DB provider (Mono's System.Data.OleDb throws NotImplementedException).
' It is compiled into the site assembly and hands every statement on to SQLite through
' Mono.Data.Sqlite, keeping Jet's rules for the given SQL: parameters bind by position in the
' order added, SELECT @@IDENTITY, SELECT TOP n, and bare names in a VALUES list as parameters.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Inner As DbConnection

        Public Sub New(connectionString As String)
            Inner = DbProviderFactories.GetFactory("Mono.Data.Sqlite").CreateConnection()
            Inner.ConnectionString = connectionString
        End Sub

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ' Jet ignores the name: the value binds to the next placeholder.
        Public Sub AddWithValue(parameterName As String, value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly sql As String
        Private ReadOnly connection As OleDbConnection

        Public Property CommandType As CommandType = CommandType.Text
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(commandText As String, connection As OleDbConnection)
            sql = commandText
            Me.connection = connection
        End Sub

        ' Jet SQL into SQLite SQL, each placeholder renamed @p0, @p1, ... in the order it stands.
        Private Shared Function Translate(jetSql As String) As String
            Dim text As String = Regex.Replace(jetSql, "@@IDENTITY", "last_insert_rowid()", RegexOptions.IgnoreCase)
            Dim top As Match = Regex.Match(text, "^\s*SELECT\s+TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
            If top.Success Then text = "SELECT " & text.Substring(top.Length) & " LIMIT " & top.Groups(1).Value
            text = Regex.Replace(text, "\bVALUES\s*\(([^)]*)\)",
                Function(values As Match) "VALUES (" & Regex.Replace(values.Groups(1).Value, "(?<=^|,)\s*(?!NULL\b)([A-Za-z_]\w*)\s*(?=,|$)", "@$1", RegexOptions.IgnoreCase) & ")",
                RegexOptions.IgnoreCase)
            Dim position As Integer = 0
            Return Regex.Replace(text, "@\w+",
                Function(placeholder As Match)
                    position += 1
                    Return "@p" & (position - 1)
                End Function)
        End Function

        Private Function Build() As DbCommand
            Dim command As DbCommand = connection.Inner.CreateCommand()
            command.CommandText = Translate(sql)
            For i As Integer = 0 To Parameters.Values.Count - 1
                Dim parameter As DbParameter = command.CreateParameter()
                parameter.ParameterName = "@p" & i
                parameter.Value = If(Parameters.Values(i), DBNull.Value)
                command.Parameters.Add(parameter)
            Next
            Return command
        End Function

        ' The rows are read at once, so that no open reader holds a SQLite transaction: Jet's readers
        ' do not keep others (or the same connection's later writes) waiting.
        Public Function ExecuteReader() As OleDbDataReader
            Dim table As New DataTable()
            Using command As DbCommand = Build(), reader As DbDataReader = command.ExecuteReader()
                For i As Integer = 0 To reader.FieldCount - 1
                    table.Columns.Add(reader.GetName(i), GetType(Object))
                Next
                While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    reader.GetValues(values)
                    table.Rows.Add(values)
                End While
            End Using
            Return New OleDbDataReader(table.CreateDataReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using command As DbCommand = Build()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using command As DbCommand = Build()
                Return command.ExecuteScalar()
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ' Enumerable so that a grid or list binds to it as it would to any data reader.
    Public Class OleDbDataReader
        Implements IEnumerable

        Private ReadOnly inner As DbDataReader

        Friend Sub New(reader As DbDataReader)
            inner = reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return inner.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return inner(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return inner.Read()
        End Function

        Public Function GetValue(ordinal As Integer) As Object
            Return inner.GetValue(ordinal)
        End Function

        Public Sub Close()
            inner.Close()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return inner.GetEnumerator()
        End Function
    End Class

End Namespace
