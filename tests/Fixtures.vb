Imports System.IO
Imports System.Text
Imports StandIn.OleDb
Imports cylaTor

''' <summary>The playlist table, reached the way the program reaches it.</summary>
Public Module Db

    ' Runs one statement and gives the paths of the rows it selects.
    Private Function Execute(sql As String, ParamArray values As String()) As List(Of String)
        ' Each call opens its own koneksidata connection and closes it in Finally, so no statement
        ' leaves a connection open. Every value is added under the name @path. The OleDb in use
        ' binds parameters by position, so only their order counts.
        Dim connection As New cylaTor.accessdata.koneksidata()
        Dim found As New List(Of String)
        Try
            Dim command As New OleDbCommand(sql, connection.open())
            For Each value As String In values
                command.Parameters.AddWithValue("@path", value)
            Next
            ' The check is case-sensitive. Only text that starts with lowercase "select" is read
            ' back as rows; anything else runs as a non-query and gives an empty list.
            If Not sql.StartsWith("select") Then
                command.ExecuteNonQuery()
                Return found
            End If
            Dim reader As OleDbDataReader = command.ExecuteReader()
            While reader.Read()
                ' Only the path column is taken. CStr throws on a row whose path is DBNull.
                found.Add(CStr(reader("path")))
            End While
        Finally
            connection.close()
        End Try
        Return found
    End Function

    Public Sub Reset(ParamArray paths As String())
        ' Empties the table, then inserts one row per path in the order given, each on a fresh
        ' connection.
        Execute("delete from tbplaylist")
        For Each path As String In paths
            Execute("insert into tbplaylist (path) values(?)", path)
        Next
    End Sub

    Public Function Paths() As List(Of String)
        Return Execute("select * from tbplaylist")
    End Function

End Module

''' <summary>Media files written by the tests: silent WAV audio, with an ID3v1 block if asked.</summary>
Public Module TestMedia

    Public Function Folder() As String
        ' A new GUID folder under the temp path for each call keeps one test's files apart from
        ' another's.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "cylaTor-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(path)
        Return path
    End Function

    Public Function Wav(path As String, seconds As Double, Optional artist As String = Nothing, Optional title As String = Nothing) As String
        ' Mono 8-bit PCM at 8000 samples per second gives one byte per sample, and byte 128 is
        ' silence at that width. For example, 2.5 seconds gives 20000 data bytes and a RIFF size
        ' of 36 + 20000 = 20036.
        Dim samples As Integer = CInt(8000 * seconds)
        Using output As New BinaryWriter(File.Create(path))
            output.Write(Encoding.ASCII.GetBytes("RIFF"))
            output.Write(36 + samples)
            output.Write(Encoding.ASCII.GetBytes("WAVEfmt "))
            output.Write(16) : output.Write(CShort(1)) : output.Write(CShort(1))
            output.Write(8000) : output.Write(8000) : output.Write(CShort(1)) : output.Write(CShort(8))
            output.Write(Encoding.ASCII.GetBytes("data"))
            output.Write(samples)
            output.Write(Enumerable.Repeat(CByte(128), samples).ToArray())
            ' Appends a 128-byte ID3v1 block after the data chunk, outside the RIFF size: "TAG",
            ' then the title at offset 3 and the artist at offset 33. The block is written only
            ' when a title is given, and a null artist then makes GetBytes throw.
            If title IsNot Nothing Then
                Dim tag(127) As Byte
                Encoding.ASCII.GetBytes("TAG").CopyTo(tag, 0)
                Encoding.ASCII.GetBytes(title).CopyTo(tag, 3)
                Encoding.ASCII.GetBytes(artist).CopyTo(tag, 33)
                output.Write(tag)
            End If
        End Using
        Return path
    End Function

End Module

''' <summary>The main window, created as the program creates it (its default instance).</summary>
Public Module MainWindow

    Public Function Open() As PlayeriNaVB
        ' The default instance is the same form object the program itself uses, so tests act on
        ' the real main window.
        Dim form As PlayeriNaVB = App.MyProject.Forms.PlayeriNaVB
        form.Show()
        Return form
    End Function

    ' Opens it on a playlist of silent songs (song0, song1, ...) of the given lengths.
    Public Function Start(ParamArray seconds As Double()) As PlayeriNaVB
        Dim folder As String = TestMedia.Folder()
        ' The index from Select names each file. For example, Start(3, 5) writes song0.wav at 3
        ' seconds and song1.wav at 5 seconds, and the playlist holds them in that order.
        Db.Reset(seconds.Select(Function(length, i) TestMedia.Wav(Path.Combine(folder, "song" & i & ".wav"), length)).ToArray())
        Return Open()
    End Function

    ' The song that plays, by file name.
    Public Function Playing(form As PlayeriNaVB) As String
        If form.AxWindowsMediaPlayer1.playState <> WMPLib.WMPPlayState.wmppsPlaying Then Return "(not playing)"
        Return Path.GetFileNameWithoutExtension(form.AxWindowsMediaPlayer1.URL)
    End Function

    Public Sub PlayRow(form As PlayeriNaVB, index As Integer)
        form.PlayList.SelectedIndex = index
        Ui.Raise(form.PlayList, "OnDoubleClick", EventArgs.Empty)
    End Sub

End Module
