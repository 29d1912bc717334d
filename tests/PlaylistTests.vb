Imports System.IO
Imports cylaTor

''' <summary>
''' Checks how songs enter and leave the stored playlist (Db) and its list box, through the file and
''' folder dialogs, drag and drop, deletion and search.
''' </summary>
Public Class PlaylistTests

    ''' <summary>
    ''' Gives the display name of each row, reading the rows as Mp3Song items.
    ''' </summary>
    Private Shared Function Listed(list As ListBox) As String()
        Return list.Items.Cast(Of PlayeriNaVB.Mp3Song).Select(Function(song) CStr(song.Name)).ToArray()
    End Function

    <Fact>
    Public Sub AddSongStoresThePickedFilesAndListsThemByTagOrFileName()
        Dim folder As String = TestMedia.Folder()
        Dim tagged As String = TestMedia.Wav(Path.Combine(folder, "tagged.wav"), 2, "Some Artist", "Some Title")
        Dim plain As String = TestMedia.Wav(Path.Combine(folder, "plain song.wav"), 3)
        ' Db.Reset() empties the store so that only the picked files count; Db.Reset with paths
        ' presets those rows instead.
        Db.Reset()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Open()
                   form.import.InitialDirectory = folder
                   ' Both names go into the file box, each one quoted, to pick two files at once.
                   Ui.AnswerDialog(form.import, """tagged.wav"" ""plain song.wav""", Sub() Ui.Click(form.BTFile))
                   ' A tagged row shows "N. Artist >> Title®mm:ss". An untagged row shows No
                   ' Artist and the file name without its extension.
                   Assert.Equal({"1. Some Artist >> Some Title®00:02", "2. No Artist >> plain song®00:03"}, Listed(form.PlayList))
                   Assert.Equal("2", form.LJMITEM.Text)
               End Sub)
        ' The paths are checked after the UI thread ends, in pick order. A fresh window lists both
        ' rows again, so the rows are stored and not only shown.
        Assert.Equal({tagged, plain}, Db.Paths())
        Ui.Run(Sub() Assert.Equal(2, MainWindow.Open().PlayList.Items.Count))
    End Sub

    <Fact>
    Public Sub AddFolderStoresTheMediaOfTheFolderAndItsSubfoldersGroupedByPattern()
        Dim folder As String = TestMedia.Folder()
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        Dim wav As String = TestMedia.Wav(Path.Combine(folder, "a.wav"), 1)
        Dim mp3 As String = TestMedia.Wav(Path.Combine(folder, "sub", "b.mp3"), 1)
        Dim avi As String = TestMedia.Wav(Path.Combine(folder, "c.avi"), 1)
        File.WriteAllText(Path.Combine(folder, "notes.txt"), "not media")
        Db.Reset()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Open()
                   form.FolderBdialog.SelectedPath = folder
                   ' An empty typed text keeps the dialog's preset folder.
                   Ui.AnswerDialog(form.FolderBdialog, "", Sub() form.AddFolderStripMenuItem.PerformClick())
                   Assert.Equal(3, form.PlayList.Items.Count)
               End Sub)
        ' b.mp3 lies in a subfolder yet comes first, because paths are grouped by extension
        ' pattern (mp3, then wav, then avi) rather than by folder. notes.txt is left out.
        Assert.Equal({mp3, wav, avi}, Db.Paths())
    End Sub

    <Fact>
    Public Sub DroppedFilesWithAKnownExtensionAreStoredAndOthersSkipped()
        Dim folder As String = TestMedia.Folder()
        Dim song As String = TestMedia.Wav(Path.Combine(folder, "song.wav"), 1)
        ' other.txt holds the same audio as song.wav, so the extension alone decides: the dropped
        ' .txt is skipped and song.wav is stored.
        Dim other As String = TestMedia.Wav(Path.Combine(folder, "other.txt"), 1)
        Db.Reset()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Open()
                   Dim drop As New DataObject(DataFormats.FileDrop, {other, song})
                   Ui.Raise(form.PlayList, "OnDragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
                   Assert.Equal({"1. No Artist >> song®00:01"}, Listed(form.PlayList))
               End Sub)
        Assert.Equal({song}, Db.Paths())
    End Sub

    <Fact>
    Public Sub DeleteSongRemovesTheSelectedRowAndDeleteAllEmptiesTheList()
        Dim folder As String = TestMedia.Folder()
        Dim first As String = TestMedia.Wav(Path.Combine(folder, "first.wav"), 1)
        Dim second As String = TestMedia.Wav(Path.Combine(folder, "second.wav"), 1)
        Db.Reset(first, second, TestMedia.Wav(Path.Combine(folder, "third.wav"), 1))
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Open()
                   ' Index 2 is the third row. Deleting it removes it from both the list and the
                   ' stored paths.
                   form.PlayList.SelectedIndex = 2
                   form.HapusLaguToolStripMenuItem.PerformClick()
                   Assert.Equal({"1. No Artist >> first®00:01", "2. No Artist >> second®00:01"}, Listed(form.PlayList))
                   Assert.Equal({first, second}, Db.Paths())
                   form.Striphapusemua.PerformClick()
                   Assert.Empty(form.PlayList.Items)
               End Sub)
        ' Delete all also clears the store, as seen after the thread ends.
        Assert.Empty(Db.Paths())
    End Sub

    <Fact>
    Public Sub SearchListsTheMatchingPathsAndAnEmptyTextHidesTheList()
        Dim folder As String = TestMedia.Folder()
        Db.Reset(TestMedia.Wav(Path.Combine(folder, "rain song.wav"), 1), TestMedia.Wav(Path.Combine(folder, "sun.wav"), 1), TestMedia.Wav(Path.Combine(folder, "brain.wav"), 1))
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Open()
                   form.TCARI.Text = "rain"
                   Assert.True(form.LISTCARI.Visible)
                   ' The search matches part of the path, so "rain" also finds brain but not sun.
                   ' Hits show as " >> name", with no number or artist.
                   Assert.Equal({" >> rain song", " >> brain"}, Listed(form.LISTCARI))
                   form.TCARI.Text = ""
                   Assert.False(form.LISTCARI.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub AQuoteInAFileNameIsStoredAndARowWhoseFileIsGoneIsSkippedButKept()
        Dim folder As String = TestMedia.Folder()
        Dim gone As String = Path.Combine(folder, "gone.wav")
        Dim quoted As String = TestMedia.Wav(Path.Combine(folder, "rock'n'roll.wav"), 1)
        ' gone.wav is stored but never created.
        Db.Reset(gone)
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Open()
                   form.import.InitialDirectory = folder
                   Ui.AnswerDialog(form.import, "rock'n'roll.wav", Sub() form.TambahLaguToolStripMenuItem.PerformClick())
                   ' The missing file gets no row, so the new file is listed as 1. The missing
                   ' file's path still stays in the store ahead of the new one, and the quotes in
                   ' rock'n'roll survive storage.
                   Assert.Equal({"1. No Artist >> rock'n'roll®00:01"}, Listed(form.PlayList))
               End Sub)
        Assert.Equal({gone, quoted}, Db.Paths())
    End Sub

    <Fact>
    Public Sub DeleteSongWithNothingSelectedDeletesNothing()
        Dim song As String = TestMedia.Wav(Path.Combine(TestMedia.Folder(), "kept.wav"), 1)
        Db.Reset(song)
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Open()
                   ' SelectedIndex -1 means no row is chosen, so Delete leaves both the list and
                   ' the store untouched.
                   form.PlayList.SelectedIndex = -1
                   form.HapusLaguToolStripMenuItem.PerformClick()
                   Assert.Equal(1, form.PlayList.Items.Count)
               End Sub)
        Assert.Equal({song}, Db.Paths())
    End Sub

    <Fact>
    Public Sub ASearchWithNoMatchLeavesThePreviousHitsListed()
        Db.Reset(TestMedia.Wav(Path.Combine(TestMedia.Folder(), "blue.wav"), 1))
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Open()
                   form.TCARI.Text = "blue"
                   ' A text with no match does not clear the hit list, which keeps the hits for
                   ' "blue".
                   form.TCARI.Text = "nothing like it"
                   Assert.Equal({" >> blue"}, Listed(form.LISTCARI))
               End Sub)
    End Sub

End Class
