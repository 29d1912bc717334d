Imports System.IO
Imports cylaTor
Imports WMPLib

''' <summary>
''' Drives playback on the main window: playing rows, the pause and seek buttons, next and back,
''' end-of-track modes, the position display, search hits and the balance.
''' </summary>
Public Class PlayerTests

    <Fact>
    Public Sub PlayingTheSelectedRowPlaysItAtTheTrackbarVolumeAndScrollsItsTitle()
        Ui.Run(Sub()
                   ' The arguments to Start match the row lengths in seconds, as Start(20) later
                   ' shows a duration of 00:20. The rows are named song0, song1 and so on.
                   Dim form As PlayeriNaVB = MainWindow.Start(30, 30)
                   ' The volume is set on the bar before playing, and the player takes it up when
                   ' the row starts.
                   form.TrackbarVolumeku.Value = 35
                   MainWindow.PlayRow(form, 1)
                   Assert.Equal("song1", MainWindow.Playing(form))
                   Assert.Equal(35, form.AxWindowsMediaPlayer1.settings.volume)
                   Assert.Equal("1", form.LINURUT.Text)
                   Assert.Equal("song1 | ", form.Text)
                   ' The title scrolls one character to the left per step: "song1 | " becomes
                   ' "ong1 | s" within 1.5 seconds.
                   Assert.True(Ui.Until(Function() form.Text = "ong1 | s", 1500))
                   Assert.NotNull(form.PictureBox1.Image)
                   form.PlayList.SelectedIndex = 0
                   ' ChrW(13) is Enter. Pressing it on the list plays the selected row, so LINURUT
                   ' then reads 0.
                   Ui.PressKey(form.PlayList, ChrW(13))
                   Assert.Equal("song0", MainWindow.Playing(form))
                   Assert.Equal("0", form.LINURUT.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub PlayPauseToggleStopPausesAndSeekFastForwards()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Start(60)
                   MainWindow.PlayRow(form, 0)
                   Ui.Click(form.BTPlay)
                   Assert.Equal(WMPPlayState.wmppsPaused, form.AxWindowsMediaPlayer1.playState)
                   ' Raising the form's Enter event resumes a paused track.
                   Ui.Raise(form, "OnEnter", EventArgs.Empty)
                   Assert.Equal(WMPPlayState.wmppsPlaying, form.AxWindowsMediaPlayer1.playState)
                   form.Pausenfi.PerformClick()
                   Assert.Equal(WMPPlayState.wmppsPaused, form.AxWindowsMediaPlayer1.playState)
                   Ui.Click(form.BTPlay)
                   ' BTStop pauses rather than stops, so the state after it is wmppsPaused.
                   Ui.Click(form.BTStop)
                   Assert.Equal(WMPPlayState.wmppsPaused, form.AxWindowsMediaPlayer1.playState)
                   Ui.Click(form.BTPlay)
                   Dim before As Double = form.AxWindowsMediaPlayer1.Ctlcontrols.currentPosition
                   Ui.Click(form.BTPause)
                   Ui.Pump(1000)
                   ' In one second of pumping, the position moves 4 to 7 seconds, far more than
                   ' playback alone would, so BTPause carries playback forward.
                   Assert.InRange(form.AxWindowsMediaPlayer1.Ctlcontrols.currentPosition - before, 4, 7)
               End Sub)
    End Sub

    <Fact>
    Public Sub NextAndBackStepFromTheLastStartedRowNextPastTheLastGoesBackToTheFirstAndBackFromTheFirstStops()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Start(30, 30, 30)
                   MainWindow.PlayRow(form, 0)
                   Ui.Click(form.BTNext)
                   Assert.Equal("song1", MainWindow.Playing(form))
                   form.NextToolStripMenuItem.PerformClick()
                   Assert.Equal("2", form.LINURUT.Text)
                   ' Next on the last row shows one box, and song0 then starts within a second,
                   ' hence the wait with Until.
                   Assert.Equal({"Back to first song !!"}, Ui.Messages(Sub() Ui.Click(form.BTNext)))
                   Assert.True(Ui.Until(Function() MainWindow.Playing(form) = "song0", 1000))
                   Ui.Click(form.BTBack)
                   ' Back from the first row stops playback instead of wrapping to the last row.
                   Assert.Equal("(not playing)", MainWindow.Playing(form))
                   MainWindow.PlayRow(form, 2)
                   ' Back steps from the row last started (2), so it lands on song1.
                   Ui.Click(form.BTBack)
                   Assert.Equal("song1", MainWindow.Playing(form))
                   form.BackToolStripMenuItem.PerformClick()
                   Assert.Equal("song0", MainWindow.Playing(form))
               End Sub)
    End Sub

    <Fact>
    Public Sub AtATracksEndForwardModePlaysTheNextRowWrappingAndReplayModeReplaysIt()
        Ui.Run(Sub()
                   ' Two one-second rows mean a track ends well within the 3 s waits. After
                   ' BTACAK, song0 leads to song1 and then wraps to song0.
                   Dim form As PlayeriNaVB = MainWindow.Start(1, 1)
                   MainWindow.PlayRow(form, 0)
                   Ui.Click(form.BTACAK)
                   Assert.True(Ui.Until(Function() MainWindow.Playing(form) = "song1", 3000))
                   Assert.True(Ui.Until(Function() MainWindow.Playing(form) = "song0", 3000))
                   form.AcakToolStripMenuItem.PerformClick()
                   ' The Acak menu item shows R, and after 2.5 s (more than two track lengths) row
                   ' 0 is the one playing.
                   Assert.Equal("R", form.LURUT.Text)
                   Ui.Pump(2500)
                   Assert.True(Ui.Until(Function() MainWindow.Playing(form) = "song0", 1000))
                   Assert.Equal("0", form.LINURUT.Text)
                   ' The Urut menu item returns to stepping forward through the rows.
                   form.UrutToolStripMenuItem.PerformClick()
                   Assert.True(Ui.Until(Function() MainWindow.Playing(form) = "song1", 3000))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheProgressBarAndLabelsFollowThePlayerAndAClickOnTheBarSeeks()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Start(20)
                   MainWindow.PlayRow(form, 0)
                   Assert.Equal("00:20", form.LBLDURASI.Text)
                   Ui.Pump(2300)
                   Assert.True(form.LBLDURASI.Visible And form.LBLPOSISI.Visible)
                   ' After 2.3 s the position label reads 00:01 or 00:02, which allows for timer
                   ' lag. The bar's Maximum is the track length in seconds.
                   Assert.Matches("^00:0[12]$", form.LBLPOSISI.Text)
                   Assert.Equal(20, form.PCURRENTPOSISI.Maximum)
                   Assert.InRange(form.PCURRENTPOSISI.Value, 1, 3)
                   ' Click passes no coordinates, so the real pointer is placed at three quarters
                   ' of the bar's width. Three quarters of 20 s is 15 s, hence the range 14 to 16,
                   ' and playback continues.
                   Cursor.Position = form.PCURRENTPOSISI.PointToScreen(New Point(form.PCURRENTPOSISI.Width * 3 \ 4, 3))
                   Ui.Click(form.PCURRENTPOSISI)
                   Assert.InRange(form.AxWindowsMediaPlayer1.Ctlcontrols.currentPosition, 14, 16)
                   Assert.Equal(WMPPlayState.wmppsPlaying, form.AxWindowsMediaPlayer1.playState)
                   form.Striphapusemua.PerformClick()
                   ' Once the playlist is emptied and the player stopped, both labels are hidden
                   ' within 1.2 s.
                   form.AxWindowsMediaPlayer1.Ctlcontrols.stop()
                   Ui.Pump(1200)
                   Assert.False(form.LBLDURASI.Visible Or form.LBLPOSISI.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub PlayingASearchHitPlaysThatFileAndHidesTheHits()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Start(30, 30)
                   form.TCARI.Text = "song1"
                   form.LISTCARI.SelectedIndex = 0
                   ' A double-click on a hit plays it, hides the hit list and resets the search
                   ' box to "Search ...". Enter on a hit does the same.
                   Ui.Raise(form.LISTCARI, "OnDoubleClick", EventArgs.Empty)
                   Assert.Equal("song1", MainWindow.Playing(form))
                   Assert.False(form.LISTCARI.Visible)
                   Assert.Equal("Search ...", form.TCARI.Text)
                   form.TCARI.Text = "song0"
                   form.LISTCARI.SelectedIndex = 0
                   Ui.PressKey(form.LISTCARI, ChrW(13))
                   Assert.Equal("song0", MainWindow.Playing(form))
                   Assert.False(form.LISTCARI.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheSettingsWindowSetsTheBalanceAndResetRecentresIt()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Start()
                   form.ToolStripSettings.PerformClick()
                   Dim settings As FormSetting = App.MyProject.Forms.FormSetting
                   Assert.True(settings.Visible)
                   settings.TBALANCE.Value = -30
                   ' The player takes the balance when Scroll is raised, and checking CRESET sets
                   ' it back to 0.
                   Ui.Raise(settings.TBALANCE, "OnScroll", EventArgs.Empty)
                   Assert.Equal(-30, form.AxWindowsMediaPlayer1.settings.balance)
                   settings.CRESET.Checked = True
                   Assert.Equal(0, form.AxWindowsMediaPlayer1.settings.balance)
               End Sub)
    End Sub

End Class
