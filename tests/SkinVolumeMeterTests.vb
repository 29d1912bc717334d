Imports cylaTor
Imports SkinSoft.OSSkin

''' <summary>
''' Covers the skin chooser, the volume buttons and bar, and the level meters. Settings are saved on
''' one UI thread and reloaded before the next.
''' </summary>
Public Class SkinVolumeMeterTests

    <Fact>
    Public Sub ChoosingASkinSetsItsStyleSwallowsTypedKeysAndIsRestoredAtTheNextStart()
        ' With Default as the saved skin, Start applies Office2010Blue.
        App.MySettings.Default.COMBOTXT = "Default"
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Start()
                   Assert.Equal(SkinStyle.Office2010Blue, form.SoNiCz.Style)
                   form.CZWARNA.SelectedIndex = form.CZWARNA.Items.IndexOf("MacOS Leopard")
                   Assert.Equal(SkinStyle.MacOSLeopard, form.SoNiCz.Style)
                   Dim typed As New KeyPressEventArgs("x"c)
                   Ui.Raise(form.CZWARNA, "OnKeyPress", typed)
                   ' The key-press handler sets KeyChar to zero, so typed letters never reach the
                   ' combo box text.
                   Assert.Equal(ChrW(0), typed.KeyChar)
                   App.MySettings.Default.Save()
               End Sub)
        ' Reload re-reads the saved settings, so the second window gets what Save wrote rather
        ' than values left in memory.
        App.MySettings.Default.Reload()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Open()
                   Assert.Equal("MacOS Leopard", form.CZWARNA.Text)
                   Assert.Equal(SkinStyle.MacOSLeopard, form.SoNiCz.Style)
               End Sub)
    End Sub

    <Fact>
    Public Sub VolumeButtonsToggleTheBarMuteRunsAndTheBarSetsTheSavedVolume()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Start()
                   Ui.Click(form.BTPLUS)
                   Assert.True(form.TrackbarVolumeku.Visible)
                   Ui.Click(form.BTMINS)
                   Assert.False(form.TrackbarVolumeku.Visible)
                   form.TambahToolStripMenuItem.PerformClick()
                   Assert.True(form.TrackbarVolumeku.Visible)
                   form.KurangToolStripMenuItem.PerformClick()
                   Assert.False(form.TrackbarVolumeku.Visible)
                   ' The three mute commands are checked only to run without throwing.
                   Ui.Click(form.BTMUTE)
                   form.MuteToolStripMenuItem.PerformClick()
                   form.Mutenfi.PerformClick()
                   Ui.Click(form.BTPLUS)
                   form.TrackbarVolumeku.Value = 64
                   ' The player's volume follows the bar on Scroll. The value is then saved, and a
                   ' reopened window restores the bar at 64.
                   Ui.Raise(form.TrackbarVolumeku, "OnScroll", EventArgs.Empty)
                   Assert.Equal(64, form.AxWindowsMediaPlayer1.settings.volume)
                   App.MySettings.Default.Save()
               End Sub)
        App.MySettings.Default.Reload()
        Ui.Run(Sub() Assert.Equal(64, MainWindow.Open().TrackbarVolumeku.Value))
    End Sub

    <Fact>
    Public Sub WhilePlayingTheMetersShowTheDevicesLevelsAndPausedTheyHide()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = MainWindow.Start(30)
                   ' The peak values are set on the form's AudioAPI before playing. Meters 1, 2
                   ' and 3 then show the left, right and master peaks.
                   form.AudioAPI.SetPeakValue(SimplifiedAudioAPI.AudioChannels.GET_OUT_LeftPeak, 40)
                   form.AudioAPI.SetPeakValue(SimplifiedAudioAPI.AudioChannels.GET_OUT_RightPeak, 60)
                   form.AudioAPI.SetPeakValue(SimplifiedAudioAPI.AudioChannels.GET_OUT_MasterPeak, 50)
                   MainWindow.PlayRow(form, 0)
                   Assert.True(Ui.Until(Function() form.LedLevelMeter1.Visible And form.LedLevelMeter2.Visible And form.LedLevelMeter3.Visible, 1500))
                   Assert.Equal({40, 60, 50}, {form.LedLevelMeter1.Level, form.LedLevelMeter2.Level, form.LedLevelMeter3.Level})
                   ' Pausing with BTPlay hides all three meters within 1.5 s.
                   Ui.Click(form.BTPlay)
                   Assert.True(Ui.Until(Function() Not (form.LedLevelMeter1.Visible Or form.LedLevelMeter2.Visible Or form.LedLevelMeter3.Visible), 1500))
               End Sub)
    End Sub

End Class
