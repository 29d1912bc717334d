' Runs a Windows Forms media player whose playlist is stored as file paths in the tbplaylist table
' and shown through the nested Mp3Song class. Adding files from the dialog, from a folder or by
' drag and drop first inserts rows into the table. TambahSoNiDB then rebuilds PlayList from the
' table, reading the ID3v1 title and artist where present and the duration from the Windows Media
' Player control. main plays the selected row and writes its index into LINURUT, which the back,
' next and auto-advance code read to move along the list. Several timers drive the clock, seek
' bar, title marquee, LED meters and, through Timer3, the choice to repeat or advance, keyed on
' LURUT holding "R" or "F". Closing by the user hides the form to the tray, and the exit commands
' end the process.
Imports cylaTor.accessdata
Imports WMPLib
Imports System.Runtime.InteropServices
Public Class PlayeriNaVB
    ''' <summary>
    ''' Supplies the master volume scalar and the per-channel peak levels that the meter timer
    ''' started by mainled reads about every 10 ms.
    ''' </summary>
    Public AudioAPI As New SimplifiedAudioAPI
    Dim OUT_Muted As Boolean

    ''' <summary>
    ''' Created and started in mainled. Its Tick runs tChecker_Tick, so the meters and the volume
    ''' check run only after mainled has been called.
    ''' </summary>
    Dim _Timer As Timer

    ''' <summary>
    ''' All playlist table access goes through this object. Each database method calls close()
    ''' before it uses open, so every query starts from a closed connection and the connection does
    ''' not stay open between handlers.
    ''' </summary>
    Dim myconnection As New accessdata.koneksidata
    Dim objconnection As OleDb.OleDbConnection
    Dim mycmd As New OleDb.OleDbCommand
    Dim objdataadapter As OleDb.OleDbDataAdapter
    Dim objdatareader As OleDb.OleDbDataReader
    Dim objdataset As New DataSet
    Dim objdatatable As New DataTable


#Region "DECLARE API"

    ''' <summary>
    ''' Every caller sends WM_APPCOMMAND to this form's own handle, passes that same handle as
    ''' wParam, and ignores the returned value.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessageW")>
    Public Shared Function SendMessageW(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' WM_APPCOMMAND carries its command in the high word of lParam, so each constant is a command
    ''' code shifted left 16 bits. For example, 524288 is 8 × 65536.
    ''' </summary>
    Const APPCOMMAND_VOLUME_MUTE As Integer = 524288
    Const APPCOMMAND_VOLUME_UP As Integer = 655360
    Const APPCOMMAND_VOLUME_DOWN As Integer = 589824
    Const WM_APPCOMMAND As Integer = 793

#End Region

    ''' <summary>
    ''' Fills CZWARNA with the style names that pilihwarna compares against, so each string here
    ''' must match a string there exactly. Items is not cleared first, so a second call would list
    ''' every name twice.
    ''' </summary>
    Public Sub tampilkanwarna()

        'DEFAULT
        CZWARNA.Items.Add("Default")

        'XP
        CZWARNA.Items.Add("Xp Blue")
        CZWARNA.Items.Add("Xp Silver")
        CZWARNA.Items.Add("Xp Olive")
        CZWARNA.Items.Add("Xp Royale")

        'OFFICE
        CZWARNA.Items.Add("Office2007 Blue")
        CZWARNA.Items.Add("Office2007 Black")
        CZWARNA.Items.Add("Office2007 Silver")
        CZWARNA.Items.Add("Office2010 Blue")
        CZWARNA.Items.Add("Office2010 Silver")

        'VISTA
        CZWARNA.Items.Add("Vista Blue")
        CZWARNA.Items.Add("Vista Black")
        CZWARNA.Items.Add("Vista Silver")
        CZWARNA.Items.Add("Vista Aero")

        'Aero
        CZWARNA.Items.Add("Aero Blue")
        CZWARNA.Items.Add("Aero Black")
        CZWARNA.Items.Add("Aero Silver")

        'MacOS
        CZWARNA.Items.Add("MacOS Aqua")
        CZWARNA.Items.Add("MacOS Tiger")
        CZWARNA.Items.Add("MacOS Leopard")
        CZWARNA.Items.Add("MacOS Itun")
        CZWARNA.Items.Add("MacOS Silver")
        CZWARNA.Items.Add("MacOS Brush")

    End Sub

    ''' <summary>
    ''' Maps the text currently in CZWARNA to a numeric SoNiCz.Style through a fixed chain of exact,
    ''' case-sensitive string comparisons. It is called once at load and again on every selection
    ''' change.
    ''' </summary>
    Public Sub pilihwarna()

        'XP
        If CZWARNA.Text = "Xp Blue" Then
            SoNiCz.Style = 7
        ElseIf CZWARNA.Text = "Xp Silver" Then
            SoNiCz.Style = 1
        ElseIf CZWARNA.Text = "Xp Olive" Then
            SoNiCz.Style = 2
        ElseIf CZWARNA.Text = "Xp Royale" Then
            SoNiCz.Style = 3

            'OFFICE
        ElseIf CZWARNA.Text = "Office2007 Blue" Then
            SoNiCz.Style = 4
        ElseIf CZWARNA.Text = "Office2007 Black" Then
            SoNiCz.Style = 5
        ElseIf CZWARNA.Text = "Office2007 Silver" Then
            SoNiCz.Style = 6
        ElseIf CZWARNA.Text = "Office2010 Blue" Then
            SoNiCz.Style = 7
        ElseIf CZWARNA.Text = "Office2010 Silver" Then
            SoNiCz.Style = 8

            'VISTA
        ElseIf CZWARNA.Text = "Vista Blue" Then
            SoNiCz.Style = 9
        ElseIf CZWARNA.Text = "Vista Black" Then
            SoNiCz.Style = 10
        ElseIf CZWARNA.Text = "Vista Silver" Then
            SoNiCz.Style = 11
        ElseIf CZWARNA.Text = "Vista Aero" Then
            SoNiCz.Style = 12

            'Aero
        ElseIf CZWARNA.Text = "Aero Blue" Then
            SoNiCz.Style = 13
        ElseIf CZWARNA.Text = "Aero Black" Then
            SoNiCz.Style = 14
        ElseIf CZWARNA.Text = "Aero Silver" Then
            SoNiCz.Style = 15

            'MacOS
        ElseIf CZWARNA.Text = "MacOS Aqua" Then
            SoNiCz.Style = 16
        ElseIf CZWARNA.Text = "MacOS Tiger" Then
            SoNiCz.Style = 17
        ElseIf CZWARNA.Text = "MacOS Leopard" Then
            SoNiCz.Style = 19
        ElseIf CZWARNA.Text = "MacOS Itun" Then
            SoNiCz.Style = 20
        ElseIf CZWARNA.Text = "MacOS Silver" Then
            SoNiCz.Style = 21
        ElseIf CZWARNA.Text = "MacOS Brush" Then
            SoNiCz.Style = 22
        Else
            ' "Default", an empty box and any text not listed above all land here on 7, the same
            ' value that "Xp Blue" and "Office2010 Blue" set.
            SoNiCz.Style = 7
        End If

    End Sub

    ''' <summary>
    ''' Sends the volume-up app command, which changes the system speaker volume rather than the
    ''' player's own volume. Each click also flips the trackbar's visibility, so clicks alternately
    ''' show and hide it.
    ''' </summary>
    Private Sub BTPLUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTPLUS.Click

        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, CType(APPCOMMAND_VOLUME_UP, IntPtr))

        If TrackbarVolumeku.Visible = True Then

            TrackbarVolumeku.Visible = False

        Else

            TrackbarVolumeku.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Mirrors BTPLUS_Click with the volume-down command and toggles the same trackbar.
    ''' </summary>
    Private Sub BTMINS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTMINS.Click

        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, CType(APPCOMMAND_VOLUME_DOWN, IntPtr))

        If TrackbarVolumeku.Visible = True Then

            TrackbarVolumeku.Visible = False

        Else

            TrackbarVolumeku.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Windows treats the mute app command as a toggle, so a second click restores sound. OUT_Muted
    ''' is not touched here.
    ''' </summary>
    Private Sub BTMUTE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTMUTE.Click

        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, CType(APPCOMMAND_VOLUME_MUTE, IntPtr))

    End Sub

    ''' <summary>
    ''' Only the player's own volume follows the trackbar. settings.volume works on a 0 to 100
    ''' scale, and main applies the same trackbar value again each time a track starts.
    ''' </summary>
    Private Sub TrackbarVolumeku_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackbarVolumeku.Scroll

        AxWindowsMediaPlayer1.settings.volume = TrackbarVolumeku.Value

    End Sub

    ''' <summary>
    ''' Inserts one tbplaylist row for each file chosen in the import dialog. It runs before
    ''' tambahplaylistdaridb in masukkandanbuka, so the rebuilt list includes the new rows.
    ''' </summary>
    Public Sub simpanini()

        Try

            myconnection.close()

            Dim CMD As OleDb.OleDbCommand

            For Each item As String In import.FileNames
                ' The path is placed in the SQL text as a literal with each single quote doubled.
                ' For example, C:\O'Neil.mp3 becomes 'C:\O''Neil.mp3', which the database stores
                ' back as the original path.
                CMD = New OleDb.OleDbCommand("insert into tbplaylist (path) values('" & Replace(item, "'", "''") & "')", myconnection.open)

                Using CMD
                    ' FileName is Nothing only when the dialog returned no file. Otherwise each
                    ' selected file adds a parameter to this command, whose text already holds the
                    ' quoted literal.
                    If import.FileName = Nothing Then

                    Else

                        For Each currentItem In import.FileNames
                            CMD.Parameters.Add(New OleDb.OleDbParameter("'" + Replace(item, "'", "''") + "'", OleDb.OleDbType.LongVarChar)).Value = Replace(currentItem, "'", "''")
                        Next

                    End If
                    CMD.ExecuteNonQuery()
                    myconnection.close()
                End Using

                myconnection.close()

            Next

        Catch ex As Exception
            ' Any failure ends the whole loop. Rows inserted for earlier files stay in the table,
            ' and later files are not inserted.
            myconnection.close()
            Exit Sub
        End Try

        myconnection.close()

    End Sub

    ''' <summary>
    ''' Clears PlayList and refills it with one Mp3Song for each table row whose file still exists
    ''' on disk. Title and artist come from an ID3v1 tag when one is found, and from the file name
    ''' otherwise. Every branch ends by appending the item and setting the display bindings, so the
    ''' list order follows the reader's row order.
    ''' </summary>
    Private Sub TambahSoNiDB(ByVal Mp3FilePathsSoNi As String())

        Try

            'KLIK BUKA MP3 KEMUDIAN MASUKKAN DATA MP3 KE PLAYLIST LIST BOX
            Dim mp3SoNi As String

            'MENGOSONGKAN PLAYLIST
            PlayList.Items.Clear()

            'MENGHUBUNGKAN VB DENGAN ACCESS & AMBIL DATA
            myconnection.close()
            ' The command comes from a freshly opened connection because close() was called just
            ' before.
            mycmd = myconnection.open.CreateCommand
            mycmd.CommandText = "select * from tbplaylist"
            ' The query has no ORDER BY, so the playlist order is whatever order the provider
            ' returns the rows in.
            objdatareader = mycmd.ExecuteReader


            While objdatareader.Read


                mp3SoNi = objdatareader("path").ToString

                ' Rows whose file has gone are skipped but not deleted, so they come back on every
                ' rebuild if the file reappears.
                If My.Computer.FileSystem.FileExists(mp3SoNi) Then

                    'hirarki fungsi ini terletak pada pemilihan/pembacaan apakah memiliki ID3Versi 1 bernilai TAG pada 128 byte terakhir. Jika ada maka masukkan ke playlist dengan nama yg sesuai dengan ID3v1. Jika tidak memiliki ID3Tag atau ID3Versi 1 maka baca nama file saja.

                    'MENGEKSRAK PANJANG ARTIS, NAMA LAGU
                    'MP3 has last 128 bytes, read it !!
                    'DATA Structure Tag : 'Song name: 30, Artist name: 30
                    Const id3TagLength As Integer = 128

                    'Create a FileStream to read a section of the Mp3 File
                    Using fsSoNiFastPlay As New System.IO.FileStream(mp3SoNi, System.IO.FileMode.Open, System.IO.FileAccess.Read)

                    'Check that the file has an ID3Tag - stored at the end of the file
                    If fsSoNiFastPlay.Length > id3TagLength Then

                        'Move to 128 characters before the end pf the file file - Start of ID3Tag
                        fsSoNiFastPlay.Position = fsSoNiFastPlay.Length - id3TagLength

                        'Check the identifier for ID3V1 - TAG
                        Dim sBuffer(2) As Byte
                        ' An ID3v1 block occupies the last 128 bytes. It starts with the three
                        ' ASCII letters TAG, followed by a 30-byte title and a 30-byte artist.
                        fsSoNiFastPlay.Read(sBuffer, 0, 3)
                        ' Decodes with the system's ANSI code page. ToUpper also lets a lowercase
                        ' "tag" marker count as a tag.
                        Dim ID3Identifier As String = System.Text.Encoding.Default.GetString(sBuffer)
                        If ID3Identifier.ToUpper.Equals("TAG") Then
                            ' A VB array declared (30) has 31 elements, so only 30 bytes are
                            ' filled and the last stays zero. The Name property trims the
                            ' resulting NUL characters along with spaces.
                            Dim sBufferSongName(30) As Byte
                            fsSoNiFastPlay.Read(sBufferSongName, 0, 30)
                            Dim tajukSoNi As String = System.Text.Encoding.Default.GetString(sBufferSongName)

                            Dim sBufferArtistName(30) As Byte
                            fsSoNiFastPlay.Read(sBufferArtistName, 0, 30)
                            Dim artisanSoNi As String = System.Text.Encoding.Default.GetString(sBufferArtistName)

                            'Create music player object
                            Dim songSoNi As New Mp3Song

                            'Dapatkan panjang lagu
                            Dim durasiSoNi As String
                            Dim IWMPMedia As WMPLib.IWMPMedia
                            ' newMedia reads the file's metadata without changing what the control
                            ' is playing. durationString is the formatted length, such as "03:45".
                            IWMPMedia = AxWindowsMediaPlayer1.newMedia(mp3SoNi)
                            durasiSoNi = IWMPMedia.durationString

                            ' The loop body does not depend on i except through Artist, so only
                            ' the last pass counts. With 2 items already listed, i runs 1 to 3 and
                            ' Artist ends as "3. ...", which is the 1-based row the item is about
                            ' to take.
                            For i As Integer = 1 To PlayList.Items.Count + 1
                                With songSoNi
                                    .FullName = mp3SoNi
                                    .Artist = i & ". " & artisanSoNi
                                    .SongName = tajukSoNi
                                    ' The "®" marker separates the duration from the rest of Name.
                                    ' PlayList_DrawItem splits on it and draws only items that
                                    ' contain it.
                                    .Panjang = "®" & durasiSoNi

                                End With
                            Next

                            'DrawMode the panjang lagu
                            PlayList.DrawMode = DrawMode.OwnerDrawFixed
                            ' OwnerDrawFixed hands painting to PlayList_DrawItem. DisplayMember
                            ' "Name" gives text such as "3. Artist >> Title®03:45".
                            PlayList.Items.Add(songSoNi)

                            'Menentukan Value Member / kekunci Value Member
                            PlayList.ValueMember = "FullName"

                            'Menentukan menyembunyikan data yg di values
                            PlayList.DisplayMember = "Name"


                        Else

                            'there is no ID3TAG
                            'Dapatkan FileInfo
                            Dim SonicInfo As New System.IO.FileInfo(mp3SoNi)

                            'Create music player object
                            Dim songSoNi As New Mp3Song

                            'Dapatkan panjang lagu
                            Dim durasiSoNi As String
                            Dim IWMPMedia As WMPLib.IWMPMedia
                            IWMPMedia = AxWindowsMediaPlayer1.newMedia(mp3SoNi)
                            durasiSoNi = IWMPMedia.durationString

                            ' Same numbering as the tagged branch, but the artist is fixed to "No
                            ' Artist" and the title is the file name without its extension.
                            For i As Integer = 1 To PlayList.Items.Count + 1
                                With songSoNi
                                    .FullName = mp3SoNi
                                    .Artist = i & ". " & "No Artist"
                                    .SongName = IO.Path.GetFileNameWithoutExtension(SonicInfo.FullName)
                                    .Panjang = "®" & durasiSoNi

                                End With
                            Next

                            'DrawMode the panjang lagu
                            PlayList.DrawMode = DrawMode.OwnerDrawFixed
                            PlayList.Items.Add(songSoNi)

                            'Menentukan Value Member / kekunci Value Member
                            PlayList.ValueMember = "FullName"

                            'Menentukan menyembunyikan data yg di values
                            PlayList.DisplayMember = "Name"

                        End If

                        fsSoNiFastPlay.Close()

                    Else

                        'there is no ID3TAG
                        'Dapatkan FileInfo
                        Dim SonicInfo As New System.IO.FileInfo(mp3SoNi)

                        'Create music player object
                        Dim songSoNi As New Mp3Song

                        'Dapatkan panjang lagu
                        Dim durasiSoNi As String
                        Dim IWMPMedia As WMPLib.IWMPMedia
                        IWMPMedia = AxWindowsMediaPlayer1.newMedia(mp3SoNi)
                        durasiSoNi = IWMPMedia.durationString

                        ' Files of 128 bytes or less cannot hold the tag block, so they take this
                        ' same file-name fallback.
                        For i As Integer = 1 To PlayList.Items.Count + 1

                            With songSoNi
                                .FullName = mp3SoNi
                                .Artist = i & ". " & "No Artist"
                                .SongName = IO.Path.GetFileNameWithoutExtension(SonicInfo.FullName)
                                .Panjang = "®" & durasiSoNi

                            End With

                        Next

                        'DrawMode the panjang lagu
                        PlayList.DrawMode = DrawMode.OwnerDrawFixed
                        PlayList.Items.Add(songSoNi)

                        'Menentukan Value Member / kekunci Value Member
                        PlayList.ValueMember = "FullName"

                        'Menentukan menyembunyikan data yg di values
                        PlayList.DisplayMember = "Name"

                    End If

                    fsSoNiFastPlay.Close()
                    End Using

                End If

            End While

            myconnection.close()
            ' Runs only when every row was read without error. After an exception the count label
            ' keeps its old value, while the items added before the failure stay listed.
            jmlhitemp()

        Catch ex As Exception
            myconnection.close()
            Exit Sub
        End Try

        myconnection.close()

    End Sub

    ''' <summary>
    ''' Fills LISTCARI with playlist rows whose path contains TCARI's text anywhere. It runs the
    ''' same LIKE query twice: once through sonikoneksi.koneksi into a DataTable only to test for
    ''' matches, then through myconnection with a reader to build the items.
    ''' </summary>
    Sub caridata()

        Try

            myconnection.close()
            sonikoneksi.koneksi.Close()

            'Dapatkan FileInfo
            Dim ladapterSonic As New OleDb.OleDbDataAdapter("select * from tbplaylist where path like ?", sonikoneksi.koneksi)
            ' OleDb binds ? placeholders by position, so the "@path" name is not used for
            ' matching. A search for "rock" becomes %rock% and matches C:\Music\rock\a.mp3.
            ladapterSonic.SelectCommand.Parameters.AddWithValue("@path", "%" & TCARI.Text & "%")

            Dim tbSonic As New DataTable
            tbSonic.Clear()
            ladapterSonic.Fill(tbSonic)

            ' LISTCARI is cleared only when there is at least one match, so a search with no match
            ' leaves the previous results in place.
            If tbSonic.Rows.Count <> 0 Then

                LISTCARI.Items.Clear()

                Dim Sonicpath As String

                ' mycmd is replaced by a new command here, so its parameter list starts empty
                ' before the single value is added.
                mycmd = myconnection.open.CreateCommand
                mycmd.CommandText = "select * from tbplaylist where path like ?"
                mycmd.Parameters.AddWithValue("@path", "%" & TCARI.Text & "%")

                objdatareader = mycmd.ExecuteReader

                Dim fi As System.IO.FileInfo

                While objdatareader.Read

                    Sonicpath = objdatareader("path").ToString

                    fi = New System.IO.FileInfo(Sonicpath)

                    Dim laguSonic As New Mp3Song

                    With laguSonic
                        .FullName = Sonicpath
                        ' Search items carry an empty Artist and no Panjang, so Name reads " >>
                        ' Title" with no "®" marker.
                        .SongName = System.IO.Path.GetFileNameWithoutExtension(fi.FullName)
                        .Artist = ""
                    End With

                    LISTCARI.Items.Add(laguSonic)

                    LISTCARI.ValueMember = "FullName"
                    LISTCARI.DisplayMember = "Name"

                End While

                myconnection.close()
                sonikoneksi.koneksi.Close()

            End If

            myconnection.close()
            sonikoneksi.koneksi.Close()

        Catch ex As Exception
            myconnection.close()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every table row whose path equals the selected item's FullName, so duplicate rows
    ''' for the same file all go. With no selection, DirectCast yields Nothing and .FullName throws,
    ''' which the Catch absorbs without deleting anything.
    ''' </summary>
    Sub hapussatulagu()
        Try
            Dim file As String
            file = DirectCast(PlayList.SelectedItem, Mp3Song).FullName
            myconnection.close()
            mycmd.CommandText = "delete from tbplaylist where path = ?"
            ' mycmd is shared with other methods and kept between calls, so leftover parameters
            ' must be removed before the single positional value is added.
            mycmd.Parameters.Clear()
            mycmd.Parameters.AddWithValue("@path", file)
            mycmd.Connection = myconnection.open
            mycmd.ExecuteNonQuery()
            myconnection.close()
        Catch ex As Exception
            myconnection.close()
        End Try
    End Sub

    ''' <summary>
    ''' Empties the whole tbplaylist table. Callers clear PlayList separately.
    ''' </summary>
    Sub hapussemualagu()
        Try
            myconnection.close()
            mycmd.CommandText = "delete from tbplaylist"
            mycmd.Parameters.Clear()
            mycmd.Connection = myconnection.open
            mycmd.ExecuteNonQuery()
            myconnection.close()
        Catch ex As Exception
            myconnection.close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds PlayList from the table through TambahSoNiDB, then sets the same value and display
    ''' bindings again.
    ''' </summary>
    Public Sub tambahplaylistdaridb()

        Dim mp3SoNi As String() = import.FileNames

        TambahSoNiDB(mp3SoNi)

        PlayList.ValueMember = "FullName"
        PlayList.DisplayMember = "Name"


    End Sub

    ''' <summary>
    ''' Lets the user pick a folder and inserts every matching media file under it, including
    ''' subfolders, then rebuilds the playlist once at the end.
    ''' </summary>
    Public Sub tambahconfolders()

        If FolderBdialog.ShowDialog = Windows.Forms.DialogResult.OK Then

            Try
                Dim alldocs As New IO.DirectoryInfo(FolderBdialog.SelectedPath)

                ' The trailing * also matches longer extensions such as song.mp3.bak. Rows are
                ' inserted grouped by pattern in the order mp3, wav, wmv, mp4, 3gp, avi.
                For Each file As IO.FileInfo In alldocs.GetFiles("*.mp3*", IO.SearchOption.AllDirectories)


                    myconnection.close()
                    PlayList.ValueMember = "FullName"
                    PlayList.DisplayMember = "Name"
                    Dim CMD As New OleDb.OleDbCommand("insert into tbplaylist (path) values(?)", myconnection.open)
                    CMD.Parameters.AddWithValue("@path", file.FullName)
                    Using CMD
                        CMD.ExecuteNonQuery()
                        myconnection.close()
                    End Using
                    myconnection.close()

                Next

                For Each file As IO.FileInfo In alldocs.GetFiles("*.wav*", IO.SearchOption.AllDirectories)


                    myconnection.close()
                    PlayList.ValueMember = "FullName"
                    PlayList.DisplayMember = "Name"
                    Dim CMD As New OleDb.OleDbCommand("insert into tbplaylist (path) values(?)", myconnection.open)
                    CMD.Parameters.AddWithValue("@path", file.FullName)
                    Using CMD
                        CMD.ExecuteNonQuery()
                        myconnection.close()
                    End Using
                    myconnection.close()

                Next

                For Each file As IO.FileInfo In alldocs.GetFiles("*.wmv*", IO.SearchOption.AllDirectories)


                    myconnection.close()
                    PlayList.ValueMember = "FullName"
                    PlayList.DisplayMember = "Name"
                    Dim CMD As New OleDb.OleDbCommand("insert into tbplaylist (path) values(?)", myconnection.open)
                    CMD.Parameters.AddWithValue("@path", file.FullName)
                    Using CMD
                        CMD.ExecuteNonQuery()
                        myconnection.close()
                    End Using
                    myconnection.close()

                Next

                For Each file As IO.FileInfo In alldocs.GetFiles("*.mp4*", IO.SearchOption.AllDirectories)


                    myconnection.close()
                    PlayList.ValueMember = "FullName"
                    PlayList.DisplayMember = "Name"
                    Dim CMD As New OleDb.OleDbCommand("insert into tbplaylist (path) values(?)", myconnection.open)
                    CMD.Parameters.AddWithValue("@path", file.FullName)
                    Using CMD
                        CMD.ExecuteNonQuery()
                        myconnection.close()
                    End Using
                    myconnection.close()

                Next

                For Each file As IO.FileInfo In alldocs.GetFiles("*.3gp*", IO.SearchOption.AllDirectories)


                    myconnection.close()
                    PlayList.ValueMember = "FullName"
                    PlayList.DisplayMember = "Name"
                    Dim CMD As New OleDb.OleDbCommand("insert into tbplaylist (path) values(?)", myconnection.open)
                    CMD.Parameters.AddWithValue("@path", file.FullName)
                    Using CMD
                        CMD.ExecuteNonQuery()
                        myconnection.close()
                    End Using
                    myconnection.close()

                Next

                For Each file As IO.FileInfo In alldocs.GetFiles("*.avi*", IO.SearchOption.AllDirectories)


                    myconnection.close()
                    PlayList.ValueMember = "FullName"
                    PlayList.DisplayMember = "Name"
                    Dim CMD As New OleDb.OleDbCommand("insert into tbplaylist (path) values(?)", myconnection.open)
                    CMD.Parameters.AddWithValue("@path", file.FullName)
                    Using CMD
                        CMD.ExecuteNonQuery()
                        myconnection.close()
                    End Using
                    myconnection.close()

                Next

                ' Reached only if every insert succeeded. After a failure the rows inserted so far
                ' stay in the table, but the list is not rebuilt until the next reload.
                tambahplaylistdaridb()

            Catch ex As Exception
                myconnection.close()
            End Try

        End If

        myconnection.close()

    End Sub

    ''' <summary>
    ''' Split() with no arguments splits on whitespace. The set uses the default case-sensitive
    ''' comparer, so a file named SONG.MP3 (extension ".MP3") is not recognised.
    ''' </summary>
    Private _KnownExtensions As New HashSet(Of String)((".wav .mp3 .asf .wma .wmv .wm .asx .wax .wvx .wmx .wpl .dvr-ms .wmd .avi .mpg .mpeg .m1v .mp2 .mpa .mpe .m3u .mid .midi .rmi .aif .aifc .aiff .au .snd .cda .ivf .wmz .wms .mov .m4a .mp4 .m4v .mp4v .3g2 .3gp2 .3gp .3gpp .aac .adt .adts .m2ts").Split)

    ''' <summary>
    ''' Inserts each dropped file with a listed extension and skips the rest. A database failure
    ''' stops processing the remaining files.
    ''' </summary>
    Private Sub PlayList_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles PlayList.DragDrop

        For Each file As String In CType(e.Data.GetData(DataFormats.FileDrop), String())

            If _KnownExtensions.Contains(IO.Path.GetExtension(file)) Then

                Try

                    myconnection.close()
                    PlayList.ValueMember = "FullName"
                    PlayList.DisplayMember = "Name"
                    Dim CMD As New OleDb.OleDbCommand("insert into tbplaylist (path) values(?)", myconnection.open)
                    CMD.Parameters.AddWithValue("@path", file)
                    Using CMD
                        CMD.ExecuteNonQuery()
                        myconnection.close()
                    End Using
                    myconnection.close()

                    ' The entire playlist is rebuilt after each inserted file, so dropping N files
                    ' reads the table N times.
                    tambahplaylistdaridb()

                Catch ex As Exception
                    myconnection.close()
                    Exit For
                End Try

            End If

        Next

    End Sub

    Sub jmlhitemp()

        ' Count is an Integer, and VB converts it implicitly when assigning it to Text.
        LJMITEM.Text = PlayList.Items.Count

    End Sub

    Sub padaposisi()

        ' Resets the seek bar. main, maincari and the replay and advance paths call it when a new
        ' track starts.
        PCURRENTPOSISI.Value = 0

    End Sub

    Sub berhenti()

        ' Also clears PictureBox1, which Timer4 fills while playing.
        AxWindowsMediaPlayer1.Ctlcontrols.stop()

        PictureBox1.Image = Nothing

    End Sub

    ''' <summary>
    ''' Moves the selection one row up from the index stored in LINURUT. The caller then plays it
    ''' with main. The warning box is informational only, and execution continues after it.
    ''' </summary>
    Sub kembali()

        If PlayList.SelectedIndex < 0 Then

            MsgBox("No song above or selected !!" & vbNewLine & "Please select first song or others !!", vbInformation + vbOKOnly, "No song selected :)")

        End If

        berhenti()

        If AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsStopped Then

            ' LINURUT holds text, so VB converts it to a number. "3" selects index 2. From "0" the
            ' result is -1, which clears the selection, and main then finds nothing to play.
            PlayList.SelectedIndex = LINURUT.Text - 1

        End If

    End Sub

    ''' <summary>
    ''' Moves the selection one row down from LINURUT. The caller then plays it with main.
    ''' </summary>
    Sub terus()

        berhenti()

        If AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsStopped Then

            ' From the last row, for example "4" in a 5-item list, index 5 is out of range and
            ' throws. BTNext_Click catches this and returns to row 0.
            PlayList.SelectedIndex = LINURUT.Text + 1

        End If

    End Sub

    ''' <summary>
    ''' Called by WaktuSeek. It syncs the seek bar while playing. CInt rounds the duration, so 225.6
    ''' s gives a Maximum of 226. A position outside the range throws, and the empty Catch ignores
    ''' it.
    ''' </summary>
    Sub updateplayer()

        Try

            If AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsPlaying Then

                With PCURRENTPOSISI
                    .Minimum = 0
                    .Maximum = CInt(AxWindowsMediaPlayer1.currentMedia.duration)
                    .Value = CInt(AxWindowsMediaPlayer1.Ctlcontrols.currentPosition)
                End With

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows the duration and position labels only while a track is playing or paused, and hides
    ''' them in every other state, such as stopped or loading.
    ''' </summary>
    Sub updateplayersebelum()

        Try

            If AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsPlaying Then
                LBLDURASI.Visible = True
                LBLPOSISI.Visible = True
            ElseIf AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsPaused Then
                LBLDURASI.Visible = True
                LBLPOSISI.Visible = True
            Else
                LBLDURASI.Visible = False
                LBLPOSISI.Visible = False
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Does nothing when the dialog is cancelled. Otherwise it saves the chosen files first, then
    ''' rebuilds the list, so the new rows appear.
    ''' </summary>
    Sub masukkandanbuka()

        If import.ShowDialog = Windows.Forms.DialogResult.OK Then

            simpanini()
            tambahplaylistdaridb()

        End If

    End Sub

    Sub judulsdgmainxv()

        Dim fi As New System.IO.FileInfo(DirectCast(PlayList.SelectedItem, Mp3Song).FullName)
        Dim judul As String = System.IO.Path.GetFileNameWithoutExtension(fi.FullName)
        ' The trailing " | " separates repeats when Timer4 rotates the title. "Song" becomes "Song
        ' | ".
        Text = judul & " | "

    End Sub

    ''' <summary>
    ''' Same as judulsdgmainxv but reads the selected search result.
    ''' </summary>
    Sub judulsdgmainxw()

        Dim fi As New System.IO.FileInfo(DirectCast(LISTCARI.SelectedItem, Mp3Song).FullName)
        Dim judul As String = System.IO.Path.GetFileNameWithoutExtension(fi.FullName)
        Text = judul & " | "

    End Sub

    ''' <summary>
    ''' Plays PlayList's selected item and records its index in LINURUT for the back, next and
    ''' auto-advance code. With nothing selected, the DirectCast result is Nothing, the FullName
    ''' access throws, and the method exits after the seek bar reset and Timer2 start.
    ''' </summary>
    Sub main()

        Try

            padaposisi()

            Timer2.Start()

            ' Assigning URL loads the file. Playback starts on its own only if the control's
            ' autoStart setting is on, which is why urutlagu also calls play.
            AxWindowsMediaPlayer1.URL = DirectCast(PlayList.SelectedItem, Mp3Song).FullName

            AxWindowsMediaPlayer1.settings.volume = TrackbarVolumeku.Value

            ' Stored as text. kembali, terus and urutlagu convert it back to a number.
            LINURUT.Text = PlayList.SelectedIndex

            judulsdgmainxv()


        Catch ex As Exception
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Plays the selected search result. It does not update LINURUT or apply the trackbar volume,
    ''' so next and back continue from the last playlist row that main played.
    ''' </summary>
    Sub maincari()

        Try

            padaposisi()

            Timer2.Start()

            AxWindowsMediaPlayer1.URL = DirectCast(LISTCARI.SelectedItem, Mp3Song).FullName

            judulsdgmainxw()

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Called by Timer3 when LURUT is not "R". Once the player reports stopped, it advances to the
    ''' next row, or wraps to the first.
    ''' </summary>
    Sub urutlagu()

        If AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsStopped Then

            ' The check uses the current selection, but the move uses LINURUT. In a 5-item list, a
            ' selection at index 4 fails the test and wraps to 0.
            If PlayList.SelectedIndex < PlayList.Items.Count - 1 Then

                PlayList.SelectedIndex = LINURUT.Text + 1
                main()
                AxWindowsMediaPlayer1.Ctlcontrols.play()
                padaposisi()

            Else

                PlayList.SelectedIndex = 0
                main()
                AxWindowsMediaPlayer1.Ctlcontrols.play()
                padaposisi()

            End If

        End If


    End Sub

    ''' <summary>
    ''' Reloads the current media's own URL and plays it again once playback has stopped, so the
    ''' same track loops.
    ''' </summary>
    Sub ulanglagu()

        If AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsStopped Then
            AxWindowsMediaPlayer1.URL = AxWindowsMediaPlayer1.currentMedia.sourceURL
            AxWindowsMediaPlayer1.Ctlcontrols.play()
            padaposisi()
        End If

    End Sub

    ''' <summary>Raised when the Output Vol has changed.
    '''  This event is only raised if the value is changed by a external source else use  VolumeScalar and Muted.</summary>
    Private Event OutVolumeScalarChanged(value As Single)

    ''' <summary>
    ''' Last master volume scalar seen. tChecker_Tick raises OutVolumeScalarChanged only when the
    ''' live value differs from it.
    ''' </summary>
    Private OUTvScalarValue As Single

    ''' <summary>
    ''' Refreshes the meters on each tick, then compares the master scalar with the cached value.
    ''' This lets a volume change made outside the form raise the event once.
    ''' </summary>
    Private Sub tChecker_Tick()

        RefreshProgressbarValues()

        If OUTvScalarValue <> AudioAPI.OUT_MasterScalar Then
            OUTvScalarValue = AudioAPI.OUT_MasterScalar
            RaiseEvent OutVolumeScalarChanged(OUTvScalarValue)
        End If

    End Sub

    ''' <summary>
    ''' Reads the master, left and right peak levels into the three LED meters. Any failure leaves
    ''' the meters at their previous levels.
    ''' </summary>
    Private Sub RefreshProgressbarValues()

        Try

            LedLevelMeter3.Level = AudioAPI.GetPeakValue(SimplifiedAudioAPI.AudioChannels.GET_OUT_MasterPeak)

            LedLevelMeter1.Level = AudioAPI.GetPeakValue(SimplifiedAudioAPI.AudioChannels.GET_OUT_LeftPeak)
            LedLevelMeter2.Level = AudioAPI.GetPeakValue(SimplifiedAudioAPI.AudioChannels.GET_OUT_RightPeak)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Seeds OUTvScalarValue before the timer starts, so the first tick does not report the
    ''' starting volume as a change. It then starts a 10 ms UI timer for the meters.
    ''' </summary>
    Public Sub mainled()

        OUTvScalarValue = AudioAPI.OUT_MasterScalar
        RaiseEvent OutVolumeScalarChanged(OUTvScalarValue)

        _Timer = New Timer(New System.ComponentModel.Container)
        ' Windows Forms timers tick on the UI thread, and their actual rate is limited by the
        ' system timer resolution.
        _Timer.Interval = 10
        AddHandler _Timer.Tick, AddressOf tChecker_Tick
        _Timer.Enabled = True
    End Sub


#Region "MOUSEHOVER"

    ''' <summary>
    ''' Static keeps one ToolTip per handler across hovers, so repeated hovers reuse it instead of
    ''' creating a new one each time. The same pattern repeats for every button below.
    ''' </summary>
    Private Sub BTPlay_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTPlay.MouseHover

        BTPlay.BackColor = Color.Yellow


        Static tooltip1 As New ToolTip
        tooltip1.ToolTipTitle = "[Play/Pause Button]"
        tooltip1.UseFading = True
        tooltip1.UseAnimation = True
        tooltip1.IsBalloon = True
        tooltip1.ShowAlways = True

        tooltip1.AutoPopDelay = 5000
        tooltip1.InitialDelay = 1000
        tooltip1.ReshowDelay = 500

        tooltip1.SetToolTip(BTPlay, "Click here to play/pause your song !!")

    End Sub

    Private Sub BTStop_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTStop.MouseHover

        BTStop.BackColor = Color.Yellow


        Static tooltip2 As New ToolTip
        tooltip2.ToolTipTitle = "[Stop Button]"
        tooltip2.UseFading = True
        tooltip2.UseAnimation = True
        tooltip2.IsBalloon = True
        tooltip2.ShowAlways = True

        tooltip2.AutoPopDelay = 5000
        tooltip2.InitialDelay = 1000
        tooltip2.ReshowDelay = 500

        tooltip2.SetToolTip(BTStop, "Click here to stop your current playing song !!")

    End Sub

    Private Sub BTPause_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTPause.MouseHover

        BTPause.BackColor = Color.Yellow


        Static tooltip3 As New ToolTip
        tooltip3.ToolTipTitle = "[Seeking Button]"
        tooltip3.UseFading = True
        tooltip3.UseAnimation = True
        tooltip3.IsBalloon = True
        tooltip3.ShowAlways = True

        tooltip3.AutoPopDelay = 5000
        tooltip3.InitialDelay = 1000
        tooltip3.ReshowDelay = 500

        tooltip3.SetToolTip(BTPause, "Click here to seeking your current playing song !!")

    End Sub

    Private Sub BTBack_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTBack.MouseHover

        BTBack.BackColor = Color.Yellow


        Static tooltip4 As New ToolTip
        tooltip4.ToolTipTitle = "[Back Button]"
        tooltip4.UseFading = True
        tooltip4.UseAnimation = True
        tooltip4.IsBalloon = True
        tooltip4.ShowAlways = True

        tooltip4.AutoPopDelay = 5000
        tooltip4.InitialDelay = 1000
        tooltip4.ReshowDelay = 500

        tooltip4.SetToolTip(BTBack, "Click here to play previous song !!")

    End Sub

    Private Sub BTFile_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTFile.MouseHover

        BTFile.BackColor = Color.Yellow


        Static tooltip5 As New ToolTip
        tooltip5.ToolTipTitle = "[Add Song Button]"
        tooltip5.UseFading = True
        tooltip5.UseAnimation = True
        tooltip5.IsBalloon = True
        tooltip5.ShowAlways = True

        tooltip5.AutoPopDelay = 5000
        tooltip5.InitialDelay = 1000
        tooltip5.ReshowDelay = 500

        tooltip5.SetToolTip(BTFile, "Click here to add your playlist !!")

    End Sub

    Private Sub BTNext_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNext.MouseHover

        BTNext.BackColor = Color.Yellow


        Static tooltip6 As New ToolTip
        tooltip6.ToolTipTitle = "[Next Button]"
        tooltip6.UseFading = True
        tooltip6.UseAnimation = True
        tooltip6.IsBalloon = True
        tooltip6.ShowAlways = True

        tooltip6.AutoPopDelay = 5000
        tooltip6.InitialDelay = 1000
        tooltip6.ReshowDelay = 500

        tooltip6.SetToolTip(BTNext, "Click here to play next song !!")

    End Sub

    Private Sub BTPLUS_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTPLUS.MouseHover

        BTPLUS.BackColor = Color.Yellow


        Static tooltip7 As New ToolTip
        tooltip7.ToolTipTitle = "[Volume Up Button]"
        tooltip7.UseFading = True
        tooltip7.UseAnimation = True
        tooltip7.IsBalloon = True
        tooltip7.ShowAlways = True

        tooltip7.AutoPopDelay = 5000
        tooltip7.InitialDelay = 1000
        tooltip7.ReshowDelay = 500

        tooltip7.SetToolTip(BTPLUS, "Click here to increase speaker volume !!")

    End Sub

    Private Sub BTMUTE_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTMUTE.MouseHover

        BTMUTE.BackColor = Color.Yellow


        Static tooltip8 As New ToolTip
        tooltip8.ToolTipTitle = "[Mute Button]"
        tooltip8.UseFading = True
        tooltip8.UseAnimation = True
        tooltip8.IsBalloon = True
        tooltip8.ShowAlways = True

        tooltip8.AutoPopDelay = 5000
        tooltip8.InitialDelay = 1000
        tooltip8.ReshowDelay = 500

        tooltip8.SetToolTip(BTMUTE, "Click here to mute speaker volume !!")

    End Sub

    Private Sub BTMINS_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTMINS.MouseHover

        BTMINS.BackColor = Color.Yellow


        Static tooltip9 As New ToolTip
        tooltip9.ToolTipTitle = "[Volume Down Button]"
        tooltip9.UseFading = True
        tooltip9.UseAnimation = True
        tooltip9.IsBalloon = True
        tooltip9.ShowAlways = True

        tooltip9.AutoPopDelay = 5000
        tooltip9.InitialDelay = 1000
        tooltip9.ReshowDelay = 500

        tooltip9.SetToolTip(BTMINS, "Click here to reduce speaker volume !!")

    End Sub

    Private Sub BTACAK_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTACAK.MouseHover

        BTACAK.BackColor = Color.Yellow


        Static tooltip10 As New ToolTip
        tooltip10.ToolTipTitle = "[Forward Button]"
        tooltip10.UseFading = True
        tooltip10.UseAnimation = True
        tooltip10.IsBalloon = True
        tooltip10.ShowAlways = True

        tooltip10.AutoPopDelay = 5000
        tooltip10.InitialDelay = 1000
        tooltip10.ReshowDelay = 500

        tooltip10.SetToolTip(BTACAK, "Click here to forward your playing song !!")

    End Sub

    Private Sub BTACAKLAGU_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTACAKLAGU.MouseHover

        BTACAKLAGU.BackColor = Color.Yellow


        Static tooltip11 As New ToolTip
        tooltip11.ToolTipTitle = "[Replay Button]"
        tooltip11.UseFading = True
        tooltip11.UseAnimation = True
        tooltip11.IsBalloon = True
        tooltip11.ShowAlways = True

        tooltip11.AutoPopDelay = 5000
        tooltip11.InitialDelay = 1000
        tooltip11.ReshowDelay = 500

        tooltip11.SetToolTip(BTACAKLAGU, "Click here to replay your current playing song !!")

    End Sub

    ''' <summary>
    ''' LURUT's text is the playback mode that Timer3 reads. "F" shows yellow with the play-all tip,
    ''' and any other text shows green with the replay tip.
    ''' </summary>
    Private Sub LURUT_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LURUT.MouseHover

        Static tooltip12 As New ToolTip

        If LURUT.Text = "F" Then

            LURUT.BackColor = Color.Yellow

            tooltip12.ToolTipTitle = "[Playlist Status on Forward]"
            tooltip12.UseFading = True
            tooltip12.UseAnimation = True
            tooltip12.IsBalloon = True
            tooltip12.ShowAlways = True

            tooltip12.AutoPopDelay = 5000
            tooltip12.InitialDelay = 1000
            tooltip12.ReshowDelay = 500

            tooltip12.SetToolTip(LURUT, "Your playlist will be play all !!")

        Else

            LURUT.BackColor = Color.Green

            tooltip12.ToolTipTitle = "[Playlist Status on Replay]"
            tooltip12.UseFading = True
            tooltip12.UseAnimation = True
            tooltip12.IsBalloon = True
            tooltip12.ShowAlways = True

            tooltip12.AutoPopDelay = 5000
            tooltip12.InitialDelay = 1000
            tooltip12.ReshowDelay = 500

            tooltip12.SetToolTip(LURUT, "Your playlist will be play on current song !!")

        End If

    End Sub

#End Region

#Region "PICTUREBOX"

    Private Sub PictureBox1_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseHover

        ' Dims the whole form slightly while the pointer is over the picture. MouseLeave restores
        ' full opacity.
        Me.Opacity = 0.9

    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave

        Me.Opacity = 1

    End Sub
#End Region

#Region "MOUSELEAVE"

    Private Sub BTStop_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTStop.MouseLeave

        ' Color.Empty drops the explicit colour, so the button returns to its default look. Each
        ' MouseLeave handler undoes its MouseHover colour.
        BTStop.BackColor = Color.Empty

    End Sub

    Private Sub BTPlay_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTPlay.MouseLeave

        BTPlay.BackColor = Color.Empty

    End Sub

    Private Sub BTPause_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTPause.MouseLeave

        BTPause.BackColor = Color.Empty

    End Sub

    Private Sub BTBack_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTBack.MouseLeave

        BTBack.BackColor = Color.Empty

    End Sub

    Private Sub BTFile_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTFile.MouseLeave

        BTFile.BackColor = Color.Empty

    End Sub

    Private Sub BTNext_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNext.MouseLeave

        BTNext.BackColor = Color.Empty

    End Sub

    Private Sub BTPLUS_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTPLUS.MouseLeave

        BTPLUS.BackColor = Color.Empty

    End Sub

    Private Sub BTMUTE_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTMUTE.MouseLeave

        BTMUTE.BackColor = Color.Empty

    End Sub

    Private Sub BTMINS_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTMINS.MouseLeave

        BTMINS.BackColor = Color.Empty

    End Sub

    Private Sub BTACAK_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTACAK.MouseLeave

        BTACAK.BackColor = Color.Empty

    End Sub

    Private Sub BTACAKLAGU_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTACAKLAGU.MouseLeave

        BTACAKLAGU.BackColor = Color.Empty

    End Sub

    Private Sub LURUT_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LURUT.MouseLeave

        LURUT.BackColor = Color.Empty

    End Sub

#End Region

#Region "DIALOG BOX"

    Private Sub BTFile_Click_1(sender As System.Object, e As System.EventArgs) Handles BTFile.Click
        masukkandanbuka()
    End Sub

    ''' <summary>
    ''' Toggles pause and play. Timer2 is stopped with the pause, so the seek bar freezes at the
    ''' paused position.
    ''' </summary>
    Private Sub BTPlay_Click_1(sender As System.Object, e As System.EventArgs) Handles BTPlay.Click

        Try
            If AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsPlaying Then

                AxWindowsMediaPlayer1.Ctlcontrols.pause()
                Timer2.Stop()

            Else

                AxWindowsMediaPlayer1.Ctlcontrols.play()
                Timer2.Start()

            End If
        Catch ex As Exception
            Exit Sub
        End Try


    End Sub

    Private Sub BTStop_Click_1(sender As System.Object, e As System.EventArgs) Handles BTStop.Click

        ' Pauses rather than stops, so the player is not in the stopped state and Timer3 does not
        ' advance or replay the track.
        AxWindowsMediaPlayer1.Ctlcontrols.pause()
        Timer2.Stop()

    End Sub

    Private Sub BTPause_Click_1(sender As System.Object, e As System.EventArgs) Handles BTPause.Click

        Try

            AxWindowsMediaPlayer1.Ctlcontrols.fastForward()

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    Private Sub BTBack_Click_1(sender As System.Object, e As System.EventArgs) Handles BTBack.Click


        Try

            ' A non-numeric LINURUT throws in kembali, so "First song !!" appears instead.
            kembali()
            main()

        Catch ex As Exception

            MsgBox("First song !!", vbOKOnly + MsgBoxStyle.Information, "Message :)")


        End Try


    End Sub

    Private Sub BTNext_Click_1(sender As System.Object, e As System.EventArgs) Handles BTNext.Click

        Try

            terus()
            main()

        Catch ex As Exception

            ' Reached when terus runs past the last row. The selection goes back to row 0 but is
            ' not played.
            MsgBox("Back to first song !!", vbOKOnly + MsgBoxStyle.Information, "Message :)")
            PlayList.SelectedIndex = 0

        End Try

    End Sub

    Private Sub BTACAK_Click(sender As System.Object, e As System.EventArgs) Handles BTACAK.Click

        ' "F" makes Timer3 call urutlagu, which advances through the list. "R", set by BTACAKLAGU,
        ' makes it replay the current track.
        LURUT.Text = "F"

    End Sub


    Private Sub BTACAKLAGU_Click(sender As System.Object, e As System.EventArgs) Handles BTACAKLAGU.Click

        LURUT.Text = "R"

    End Sub

#End Region

#Region "TIMER"

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        updateplayersebelum()
        ' "hh" is the 12-hour clock, so 14:05:09 shows as "02 : 05 : 09" with no AM/PM marker.
        LBLJam.Text = Format(Now, "hh : mm : ss")
        LBLPOSISI.Text = AxWindowsMediaPlayer1.Ctlcontrols.currentPositionString

    End Sub


    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick

        Try

            ' Maximum is the track length in whole seconds, so Value maps one-to-one to
            ' currentPosition. The Double values convert implicitly to Integer. Any failure, such
            ' as there being no current item, just skips the tick.
            PCURRENTPOSISI.Maximum = AxWindowsMediaPlayer1.Ctlcontrols.currentItem.duration
            PCURRENTPOSISI.Increment(1)
            PCURRENTPOSISI.Maximum = AxWindowsMediaPlayer1.Ctlcontrols.currentItem.duration
            PCURRENTPOSISI.Value = AxWindowsMediaPlayer1.Ctlcontrols.currentPosition
            ' After the first tick, the interval is set to one second, matching the whole-second
            ' scale of the bar.
            Timer2.Interval = 1000

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Decides what happens when a track ends, then refreshes the play button and tray icons. A
    ''' failure in the first block exits before the icons are refreshed on that tick.
    ''' </summary>
    Private Sub Timer3_Tick(sender As System.Object, e As System.EventArgs) Handles Timer3.Tick

        Try

            If LURUT.Text = "R" Then
                ulanglagu()
            Else
                urutlagu()
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        Try

            If AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsPlaying Then

                ' While playing, the button shows the pause image. In any other state it shows the
                ' play image.
                BTPlay.BackgroundImage = My.Resources.pause
                Pausenfi.Image = My.Resources.pause_16

            Else

                BTPlay.BackgroundImage = My.Resources.play
                Pausenfi.Image = My.Resources.play_16

            End If

        Catch

        End Try


    End Sub

    ''' <summary>
    ''' While playing, it shows the animation image, scrolls the title and shows the meters. Stopped
    ''' and paused hide them both. Other states leave everything as it is.
    ''' </summary>
    Private Sub Timer4_Tick(sender As System.Object, e As System.EventArgs) Handles Timer4.Tick

        Try

            If AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsPlaying Then
                PictureBox1.Image = My.Resources.shock
                ' Moves the first character to the end, so "Song | " becomes "ong | S". An empty
                ' title throws, and the Catch ignores it.
                Text = Text.Substring(1) & Text.Substring(0, 1)
                LedLevelMeter1.Visible = True
                LedLevelMeter2.Visible = True
                LedLevelMeter3.Visible = True
            ElseIf AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsStopped Then
                PictureBox1.Image = Nothing
                LedLevelMeter1.Visible = False
                LedLevelMeter2.Visible = False
                LedLevelMeter3.Visible = False
            ElseIf AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsPaused Then
                PictureBox1.Image = Nothing
                LedLevelMeter1.Visible = False
                LedLevelMeter2.Visible = False
                LedLevelMeter3.Visible = False
            End If

        Catch ex As Exception

        End Try


    End Sub

    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox1.Click

        ' Opens the fixed web address with the shell's default handler.
        Process.Start("http://www.playerhome.example/")

    End Sub

#End Region

#Region "CONTEXT MENU STRIP"

    Private Sub TambahLaguToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TambahLaguToolStripMenuItem.Click
        masukkandanbuka()
    End Sub

    Private Sub AddFolderStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddFolderStripMenuItem.Click
        tambahconfolders()
    End Sub

    Private Sub HapusLaguToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HapusLaguToolStripMenuItem.Click
        ' Deletes from the table first, because the rebuild after it reloads from the table and
        ' would otherwise bring the row back.
        hapussatulagu()
        PlayList.Items.Remove(PlayList.SelectedItem)
        tambahplaylistdaridb()
    End Sub

    Private Sub Striphapusemua_Click(sender As System.Object, e As System.EventArgs) Handles Striphapusemua.Click
        ' Clears the table and the list. The rebuild then finds no rows.
        hapussemualagu()
        PlayList.Items.Clear()
        tambahplaylistdaridb()
    End Sub

    Private Sub TambahToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TambahToolStripMenuItem.Click


        ' Same action as BTPLUS_Click, from the context menu.
        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, CType(APPCOMMAND_VOLUME_UP, IntPtr))

        If TrackbarVolumeku.Visible = True Then

            TrackbarVolumeku.Visible = False

        Else

            TrackbarVolumeku.Visible = True

        End If

    End Sub

    Private Sub KurangToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles KurangToolStripMenuItem.Click

        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, CType(APPCOMMAND_VOLUME_DOWN, IntPtr))

        If TrackbarVolumeku.Visible = True Then

            TrackbarVolumeku.Visible = False

        Else

            TrackbarVolumeku.Visible = True

        End If

    End Sub

    Private Sub MuteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MuteToolStripMenuItem.Click

        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, CType(APPCOMMAND_VOLUME_MUTE, IntPtr))

    End Sub

    Private Sub UrutToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles UrutToolStripMenuItem.Click

        ' Same mode switches as BTACAK and BTACAKLAGU.
        LURUT.Text = "F"

    End Sub

    Private Sub AcakToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AcakToolStripMenuItem.Click

        LURUT.Text = "R"

    End Sub

    ''' <summary>
    ''' Unlike the Next button, a failure here only shows a message and does not return the
    ''' selection to row 0.
    ''' </summary>
    Private Sub NextToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NextToolStripMenuItem.Click

        Try

            terus()
            main()
            padaposisi()

        Catch ex As Exception

            MsgBox("Last song !!", vbOKOnly + MsgBoxStyle.Information, "Pesan :)")

        End Try


    End Sub

    Private Sub BackToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BackToolStripMenuItem.Click

        Try

            kembali()
            main()
            padaposisi()

        Catch ex As Exception

            MsgBox("First song !!", vbOKOnly + MsgBoxStyle.Information, "Pesan :)")

        End Try


    End Sub

    Private Sub MatikanHangToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MatikanHangToolStripMenuItem.Click
        ' Show on a VB default form instance reuses one window, so repeated clicks bring up the
        ' same help form.
        FormHelp.Show()
    End Sub

#End Region

#Region "FORMLOAD - FORMCLOSING - FORMENTER"

    ''' <summary>
    ''' Saves settings, then End terminates the process at once, without raising further form
    ''' events.
    ''' </summary>
    Private Sub PlayeriNaVB_Disposed(sender As System.Object, e As System.EventArgs) Handles Me.Disposed
        Try
            My.Settings.Save()
            End

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Each Enter event toggles between play and pause the same way the play button does.
    ''' </summary>
    Private Sub PlayerSkyNet_Enter(sender As Object, e As System.EventArgs) Handles MyBase.Enter

        Try
            If AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsPlaying Then

                AxWindowsMediaPlayer1.Ctlcontrols.pause()
                Timer2.Stop()

            Else

                AxWindowsMediaPlayer1.Ctlcontrols.play()
                Timer2.Start()

            End If
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    Private Sub PlayeriNaVB_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Giving the tray icon an image makes it visible while the form is hidden. The restore
        ' handlers clear it again.
        Nfi.Icon = My.Resources.ikonku
        ' Closing by the user only hides the form to the tray; a shutdown or logoff closes it.
        ' Exitnfi and ExitandOut end the process with End, which stops it without passing through
        ' this cancel.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Hide()
        ' The balloon is requested to stay for 8000 ms.
        Nfi.ShowBalloonTip(8000)


    End Sub

    ''' <summary>
    ''' Order matters: the styles are listed before one is applied, and the playlist is loaded
    ''' before the meters start. An exception skips every later step, including mainled.
    ''' </summary>
    Private Sub PlayerSkyNet_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            tampilkanwarna()
            pilihwarna()

            tambahplaylistdaridb()
            myconnection.close()


            mainled()

            ' Background mode plays the welcome sound without blocking the rest of the load.
            My.Computer.Audio.Play(My.Resources.selamat_fix, Microsoft.VisualBasic.AudioPlayMode.Background)


        Catch ex As Exception
            myconnection.close()
        End Try

    End Sub

    Private Sub CZWARNA_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CZWARNA.KeyPress
        ' Each typed character is replaced with a null character, so keystrokes do not enter text
        ' that pilihwarna would try to match.
        e.KeyChar = ControlChars.NullChar
    End Sub

    Private Sub CZWARNA_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CZWARNA.SelectedIndexChanged
        pilihwarna()
    End Sub

    Private Sub AxWindowsMediaPlayer1_MediaChange(sender As System.Object, e As AxWMPLib._WMPOCXEvents_MediaChangeEvent) Handles AxWindowsMediaPlayer1.MediaChange
        Try
            ' Shows the new media's length. When there is no current item, the label is blanked
            ' instead.
            LBLDURASI.Text = AxWindowsMediaPlayer1.Ctlcontrols.currentItem.durationString
        Catch ex As Exception
            LBLDURASI.Text = ""
        End Try
    End Sub

    Private Sub MainkanDariInternetToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles MainkanDariInternetToolStripMenuItem.Click
        FormInternet.Show()
    End Sub

    Private Sub WaktuSeek_Tick(sender As System.Object, e As System.EventArgs) Handles WaktuSeek.Tick
        ' Drives the seek bar sync on this timer's interval.
        updateplayer()
    End Sub

    Private Sub TCARI_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TCARI.MouseClick
        ' Clearing the box raises TextChanged with "", which hides LISTCARI.
        TCARI.Text = ""
    End Sub

    Private Sub TCARI_TextChanged(sender As System.Object, e As System.EventArgs) Handles TCARI.TextChanged

        ' Empty text hides the results. The placeholder does nothing. Any other text shows
        ' LISTCARI and runs a database search on every keystroke.
        If TCARI.Text = "" Then
            LISTCARI.Visible = False
        ElseIf TCARI.Text <> "" And TCARI.Text <> "Search ..." Then
            LISTCARI.Visible = True
            caridata()
        End If


    End Sub

    Private Sub PlayList_DoubleClick(sender As System.Object, e As System.EventArgs) Handles PlayList.DoubleClick

        Try
            ' Plays the double-clicked row, then resets the search box to its placeholder.
            main()
            padaposisi()

            ' Setting the placeholder fires TextChanged, which leaves LISTCARI as it is, so it is
            ' hidden right after.
            If TCARI.Text <> "Search ..." Then
                TCARI.Text = "Search ..."
                LISTCARI.Visible = False
            End If

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    Private Sub PlayList_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PlayList.DragEnter

        ' Check if the file being dragged into the form
        ' is a Windows file
        ' drop. If so return that the object being dragged has
        ' an Effect of All (Move, Copy and Link).

        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            e.Effect = DragDropEffects.All
        Else
            ' Otherwise the object being dragged into the form
            ' has no effect.
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub PlayList_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PlayList.DragOver

        ' Checks to see if the dragged shape or outline is being
        ' dragged over the target. If it is set the  effect to
        ' move.  Otherwise set it to none.

        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None

        End If

    End Sub

    Private Sub PlayList_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PlayList.KeyPress

        Try
            ' Enter (a carriage return) plays the selected row.
            If (e.KeyChar = ControlChars.Cr) Then

                main()
                padaposisi()

                If TCARI.Text <> "Search ..." Then
                    TCARI.Text = "Search ..."
                    LISTCARI.Visible = False

                End If

            End If

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Plays the chosen search result, then resets the search box and hides the results.
    ''' </summary>
    Private Sub LISTCARI_DoubleClick(sender As Object, e As System.EventArgs) Handles LISTCARI.DoubleClick


        Try
            maincari()
            padaposisi()
            ' Setting the placeholder raises TCARI_TextChanged, which neither shows LISTCARI nor
            ' searches; the list is hidden on the next line.
            TCARI.Text = "Search ..."
            LISTCARI.Visible = False

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Enter plays the selected search result. Other keys are left alone.
    ''' </summary>
    Private Sub LISTCARI_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles LISTCARI.KeyPress

        If (e.KeyChar = ControlChars.Cr) Then
            ' The placeholder text fires TextChanged, which leaves LISTCARI and its selection as
            ' they are for maincari.
            TCARI.Text = "Search ..."
            maincari()
            padaposisi()
            LISTCARI.Visible = False
        End If

    End Sub


    Private Sub PCURRENTPOSISI_Click(sender As Object, e As System.EventArgs) Handles PCURRENTPOSISI.Click

        Dim xClick As Point = PCURRENTPOSISI.PointToClient(Cursor.Position)
        ' Maps the click's x position to a value on the bar. With a width of 200, a Maximum of 240
        ' and a click at x = 50, the value is 240 × 50 / 200 = 60, so playback jumps to 60 s.
        PCURRENTPOSISI.Value = PCURRENTPOSISI.Minimum + (PCURRENTPOSISI.Maximum - PCURRENTPOSISI.Minimum) * xClick.X / PCURRENTPOSISI.Width

        Try
            ' Pausing before the seek and playing after it means a paused track also resumes from
            ' the clicked point.
            AxWindowsMediaPlayer1.Ctlcontrols.pause()
            AxWindowsMediaPlayer1.Ctlcontrols.currentPosition = PCURRENTPOSISI.Value
            AxWindowsMediaPlayer1.Ctlcontrols.play()
            updateplayer()
            Application.DoEvents()
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Paints each playlist row as text on the left and duration on the right, split at the "®"
    ''' marker. Rows whose Name lacks the marker get only the background.
    ''' </summary>
    Private Sub PlayList_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles PlayList.DrawItem

        e.DrawBackground()

        If e.Index > -1 Then

            Using sf As New StringFormat

                sf.Alignment = StringAlignment.Near
                ' Far line alignment puts the text at the bottom of each row. Ellipsis trimming
                ' shortens long names instead of wrapping them.
                sf.LineAlignment = StringAlignment.Far
                sf.Trimming = StringTrimming.EllipsisCharacter
                sf.FormatFlags = StringFormatFlags.NoWrap

                Using foreBrush As New SolidBrush(Color.Lime)

                    With e.Graphics

                        If DirectCast(PlayList.Items(e.Index), Mp3Song).Name.ToString.Contains("®") Then


                            Dim printlagu() As String
                            Dim printdurasi() As String

                            If (e.State And DrawItemState.Selected) <> 0 Then

                                printlagu = DirectCast(PlayList.Items(e.Index), Mp3Song).Name.ToString.Split("®"c)

                                ' Selected rows are white, and the name is laid out across the
                                ' full row width (Width \ 1).
                                .DrawString(printlagu(0),
                                            e.Font,
                                            Brushes.White,
                                            New Rectangle(0, e.Bounds.Y, e.Bounds.Width \ 1, e.Bounds.Height),
                                            sf)

                                ' Switching to Far right-aligns the duration drawn next. The
                                ' StringFormat is rebuilt for each row, so this change does not
                                ' carry over.
                                sf.Alignment = StringAlignment.Far

                                .DrawString(printlagu(1),
                                            e.Font,
                                            Brushes.White,
                                            New Rectangle(e.Bounds.Width \ 2, e.Bounds.Y, e.Bounds.Width \ 2, e.Bounds.Height),
                                            sf)

                            Else

                                printdurasi = DirectCast(PlayList.Items(e.Index), Mp3Song).Name.ToString.Split("®"c)

                                ' Unselected rows are lime, and the name is clipped to the left
                                ' half, so it does not run under the duration.
                                .DrawString(printdurasi(0),
                                            e.Font,
                                            foreBrush,
                                            New Rectangle(0, e.Bounds.Y, e.Bounds.Width \ 2, e.Bounds.Height),
                                            sf)

                                sf.Alignment = StringAlignment.Far

                                .DrawString(printdurasi(1),
                                            e.Font,
                                            foreBrush,
                                            New Rectangle(e.Bounds.Width \ 2, e.Bounds.Y, e.Bounds.Width \ 2, e.Bounds.Height),
                                            sf)

                            End If

                        End If

                    End With

                    foreBrush.Dispose()

                End Using

            End Using

        End If

    End Sub

#End Region

#Region "NOTIFY ICON"

    Private Sub Nfi_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Nfi.MouseDoubleClick
        ' Clearing the icon takes the tray entry away while the window is visible. FormClosing
        ' sets it again on the next hide.
        Nfi.Icon = Nothing
        Show()
    End Sub

    Private Sub ExitandOut_Click(sender As Object, e As System.EventArgs) Handles ExitandOut.Click
        ' Hides the form and the tray icon, saves settings and ends the process. End also runs
        ' when saving fails, so the program exits either way.
        Try
            Hide()
            Nfi.Visible = False
            My.Settings.Save()
            End
        Catch
            End
        End Try
    End Sub

    Private Sub Opennfi_Click(sender As Object, e As System.EventArgs) Handles Opennfi.Click
        Nfi.Icon = Nothing
        Show()
    End Sub

    Private Sub Helpnfi_Click(sender As Object, e As System.EventArgs) Handles Helpnfi.Click
        FormHelp.Show()
    End Sub

    Private Sub Exitnfi_Click(sender As Object, e As System.EventArgs) Handles Exitnfi.Click
        ' Stops playback, closes both database connections and saves settings before End. The
        ' Catch also ends the process.
        Try
            Nfi.Icon = Nothing
            Nfi.Visible = False
            AxWindowsMediaPlayer1.Ctlcontrols.stop()
            myconnection.close()
            sonikoneksi.koneksi.Close()
            My.Settings.Save()
            End

        Catch
            End
        End Try
    End Sub

    Private Sub Pausenfi_Click(sender As Object, e As System.EventArgs) Handles Pausenfi.Click

        Try

            ' The same play and pause toggle as the main play button, reached from the tray menu.
            If AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsPlaying Then

                AxWindowsMediaPlayer1.Ctlcontrols.pause()
                Timer2.Stop()

            Else

                AxWindowsMediaPlayer1.Ctlcontrols.play()
                Timer2.Start()

            End If
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Private Sub Mutenfi_Click(sender As Object, e As System.EventArgs) Handles Mutenfi.Click
        ' Same mute toggle as BTMUTE_Click.
        SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, CType(APPCOMMAND_VOLUME_MUTE, IntPtr))
    End Sub

    Private Sub ToolStripSettings_Click(sender As Object, e As System.EventArgs) Handles ToolStripSettings.Click

        ' Shows the default FormSetting instance.
        With FormSetting

            .Show()

        End With

    End Sub

#End Region

#Region "CLASS MP3Song"

    ''' <summary>
    ''' Playlist entry bound to PlayList and LISTCARI. ValueMember is FullName (the file path) and
    ''' DisplayMember is the composed Name.
    ''' </summary>
    Public Class Mp3Song

        Private _artist As String
        Private _songName As String
        Private _path As String
        Private _panjang As String

        Public Property Artist() As String
            Get
                Return _artist
            End Get
            Set(value As String)
                _artist = value
            End Set
        End Property

        Public Property SongName() As String
            Get
                Return _songName
            End Get
            Set(value As String)
                _songName = value
            End Set
        End Property

        Public Property FullName() As String
            Get
                Return _path
            End Get
            Set(value As String)
                _path = value
            End Set
        End Property

        ''' <summary>
        ''' Holds "®" plus the duration text, or Nothing for search results. Name appends it
        ''' unchanged.
        ''' </summary>
        Public Property Panjang() As String
            Get
                Return _panjang
            End Get
            Set(value As String)
                _panjang = value
            End Set
        End Property

        ''' <summary>
        ''' Declared without a type, so it is Object, and PlayList_DrawItem calls ToString on it. It
        ''' needs Artist and SongName to be non-null, or the Trim calls throw.
        ''' </summary>
        Public ReadOnly Property Name

            Get
                Dim x() As Char = New Char() {" "c, ControlChars.NullChar}
                ' The getter writes the trimmed values back, so reading Name also strips spaces
                ' and NULs from both ends of Artist and from the end of SongName.
                _artist = _artist.Trim(x)
                _songName = _songName.TrimEnd(x)

                Return _artist & " >> " & _songName & Panjang
            End Get
        End Property

    End Class

#End Region

End Class
