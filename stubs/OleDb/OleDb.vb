' Stand-in for the Access database engine behind System.Data.OleDb, which Mono does not implement:
' the members the program calls, handing the work on to SQLite (Mono.Data.Sqlite). It runs the
' program's Access SQL as it is written (see AccessSql) and, for a connection string with
' Extended Properties='TEXT...', serves the comma-separated files of the Data Source folder as
' tables (see TextoCsv). Text that reads as dd/MM/yyyy[ HH:mm:ss] is stored as the date it names,
' as an Access Date/Time column would, so dates compare and sort as dates.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Date] = 7
    End Enum

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property OleDbType As OleDbType
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            Add(p)
            Return p
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .OleDbType = oleDbType}
            Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Friend sqlite As SqliteConnection
        Friend carpetaTexto As String
        Private ReadOnly origen As String

        Public Sub New(ByVal connectionString As String)
            Dim partes As New Data.Common.DbConnectionStringBuilder
            partes.ConnectionString = connectionString
            origen = CStr(partes("Data Source")).Replace("|DataDirectory|", AppDomain.CurrentDomain.BaseDirectory).Replace("\", "/")
            If partes.ContainsKey("Extended Properties") AndAlso CStr(partes("Extended Properties")).StartsWith("TEXT", StringComparison.OrdinalIgnoreCase) Then
                carpetaTexto = origen
            End If
        End Sub

        Public Sub Open()
            If carpetaTexto IsNot Nothing Then
                sqlite = New SqliteConnection("Data Source=:memory:")
                sqlite.Open()
                Return
            End If
            Dim nueva As Boolean = Not IO.File.Exists(origen)
            sqlite = New SqliteConnection("Data Source=" & origen)
            sqlite.Open()
            If nueva Then
                Using cmd As New SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")), sqlite)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End Sub

        ' SQLite's transaction spans the connection, so every command on it takes part; one not
        ' committed is rolled back when the connection closes.
        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction With {.sqlite = sqlite.BeginTransaction()}
        End Function

        Public Sub Close()
            If sqlite IsNot Nothing Then sqlite.Dispose()
            sqlite = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbTransaction
        Friend sqlite As SqliteTransaction

        Public Sub Commit()
            sqlite.Commit()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public Property CommandType As CommandType = CommandType.Text
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
            Me.New(cmdText, connection)
        End Sub

        ' Nothing when no row comes back, DBNull for a Null in a row.
        Public Function ExecuteScalar() As Object
            Using cmd = Preparar(), lector = cmd.ExecuteReader()
                Return If(lector.Read(), lector.GetValue(0), Nothing)
            End Using
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd = Preparar()
                Dim filas = cmd.ExecuteNonQuery()
                If Connection.carpetaTexto IsNot Nothing Then TextoCsv.Guardar(Connection, cmd.CommandText)
                Return filas
            End Using
        End Function

        Friend Function Preparar() As SqliteCommand
            Dim valores As New List(Of Object)
            For Each p In Parameters
                valores.Add(AccessSql.Valor(p.Value))
            Next
            If Connection.carpetaTexto IsNot Nothing Then TextoCsv.Cargar(Connection, CommandText)
            Dim cmd As New SqliteCommand(AccessSql.Traducir(CommandText, valores), Connection.sqlite)
            For Each v In valores
                cmd.Parameters.Add(New SqliteParameter With {.Value = v})
            Next
            Return cmd
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Using cmd = SelectCommand.Preparar()
                Return New SqliteDataAdapter(cmd).Fill(dataSet)
            End Using
        End Function
    End Class
End Namespace
