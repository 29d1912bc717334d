Namespace accessdata

    ''' <summary>
    ''' The playlist database: one file beside the program's assembly, wherever that is loaded
    ''' from, reached through an OLE DB connection string for the Access engine.
    ''' </summary>
    Public Class koneksidata

        Public Shared ReadOnly connectionstring As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(IO.Path.GetDirectoryName(GetType(koneksidata).Assembly.Location), "playlist.mdb")

        Dim conn As New OleDb.OleDbConnection(connectionstring)

        Public Function open() As OleDb.OleDbConnection
            If conn.State = ConnectionState.Closed Then conn.Open()
            Return conn
        End Function

        Public Sub close()
            conn.Close()
        End Sub

    End Class

    ''' <summary>
    ''' The shared connection that the search hands to its data adapter.
    ''' </summary>
    Public Module sonikoneksi
        Public koneksi As New OleDb.OleDbConnection(koneksidata.connectionstring)
    End Module

End Namespace
