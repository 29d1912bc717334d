' Stand-in for System.Data.OleDb with the Access engine, which Mono does not implement.
' It runs the given SQL on SQLite (Mono.Data.Sqlite), on the file that the connection
' string's Data Source names. Parameters bind by position, as OLE DB binds them.
Imports System.Data
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace StandIn.OleDb

    Public Enum OleDbType
        LongVarChar = 203
    End Enum

    Public Class OleDbConnection

        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(connectionString As String)
            Dim builder As New DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            Sqlite = New SqliteConnection("Data Source=" & CStr(builder("Data Source")))
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function
    End Class

    ' Binds by its place in the collection; its name and type play no part.
    Public Class OleDbParameter
        Public Property Value As Object

        Public Sub New(name As String, dataType As OleDbType)
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Shadows Function Add(parameter As OleDbParameter) As OleDbParameter
            MyBase.Add(parameter)
            Return parameter
        End Function

        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, OleDbType.LongVarChar) With {.Value = value})
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, conn As OleDbConnection)
            CommandText = cmdText
            Connection = conn
        End Sub

        ' Binds the parameters in order to the ? markers outside quoted text; those past the
        ' last marker go unused, as they do in OLE DB.
        Friend Function Prepare() As SqliteCommand
            Dim cmd As SqliteCommand = Connection.Sqlite.CreateCommand()
            cmd.CommandText = CommandText
            Dim markers As Integer = 0
            Dim quoted As Boolean = False
            For Each c As Char In CommandText
                If c = "'"c Then quoted = Not quoted
                If c = "?"c AndAlso Not quoted Then markers += 1
            Next
            For i As Integer = 0 To Math.Min(markers, Parameters.Count) - 1
                cmd.Parameters.Add(New SqliteParameter With {.Value = Parameters(i).Value})
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = Prepare()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Prepare().ExecuteReader())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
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

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Sub New(selectCommandText As String, conn As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, conn)
        End Sub

        ' Opens a closed connection for the fill and closes it again, as a data adapter does.
        Public Function Fill(table As DataTable) As Integer
            Dim wasClosed As Boolean = SelectCommand.Connection.State = ConnectionState.Closed
            If wasClosed Then SelectCommand.Connection.Open()
            Try
                Using cmd As SqliteCommand = SelectCommand.Prepare()
                    Using reader As SqliteDataReader = cmd.ExecuteReader()
                        table.Load(reader)
                    End Using
                End Using
            Finally
                If wasClosed Then SelectCommand.Connection.Close()
            End Try
            Return table.Rows.Count
        End Function
    End Class

End Namespace
