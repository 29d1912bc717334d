Imports System.IO
Imports cylaTor

''' <summary>
''' Checks the main window's start-up, its tray behaviour, and the exit commands, which run in a
''' separate mono process.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartListsSkinsAppliesTheSavedSkinAndListsThePlaylist()
        Dim folder As String = TestMedia.Folder()
        Db.Reset(TestMedia.Wav(Path.Combine(folder, "b.wav"), 1), TestMedia.Wav(Path.Combine(folder, "a.wav"), 2))
        App.MySettings.Default.COMBOTXT = "Vista Black"
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = App.MyProject.Forms.PlayeriNaVB
                   ' Showing the form and pumping for 1.2 s lets its load work and timers run, and
                   ' no message box may appear.
                   Dim shown As List(Of String) = Ui.Messages(Sub()
                                                                  form.Show()
                                                                  Ui.Pump(1200)
                                                              End Sub)
                   Assert.Empty(shown)
                   ' Twenty-three skin names are listed and the saved Vista Black is applied. The
                   ' rows keep their stored order, b before a, rather than name order.
                   Assert.Equal(23, form.CZWARNA.Items.Count)
                   Assert.Equal(SkinSoft.OSSkin.SkinStyle.VistaBlack, form.SoNiCz.Style)
                   Assert.Equal({"1. No Artist >> b®00:01", "2. No Artist >> a®00:02"}, form.PlayList.Items.Cast(Of PlayeriNaVB.Mp3Song).Select(Function(song) CStr(song.Name)))
                   Assert.Equal("2", form.LJMITEM.Text)
                   Assert.Matches("^\d\d : \d\d : \d\d$", form.LBLJam.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingHidesToTheTrayAndTheTrayBringsTheWindowBackOrOpensHelpButAShutdownCloses()
        Db.Reset()
        Ui.Run(Sub()
                   Dim form As PlayeriNaVB = App.MyProject.Forms.PlayeriNaVB
                   form.Show()
                   ' Close only hides the window and puts the ikonku icon in the tray; only the
                   ' types of the icons are compared.
                   form.Close()
                   Assert.False(form.Visible)
                   Assert.Same(App.Resources.ikonku.GetType(), form.Nfi.Icon.GetType())
                   ' Bringing the window back, by the menu item or by a left double-click on the
                   ' tray icon, clears the tray icon.
                   form.Opennfi.PerformClick()
                   Assert.True(form.Visible)
                   Assert.Null(form.Nfi.Icon)
                   form.Close()
                   Ui.Raise(form.Nfi, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                   Assert.True(form.Visible)
                   Assert.Null(form.Nfi.Icon)
                   form.Helpnfi.PerformClick()
                   Assert.True(App.MyProject.Forms.FormHelp.Visible)
                   Dim shutdown As New FormClosingEventArgs(CloseReason.WindowsShutDown, False)
                   ' A close for a Windows shutdown is not cancelled, unlike the user close above.
                   Ui.Raise(form, "OnFormClosing", shutdown)
                   Assert.False(shutdown.Cancel)
               End Sub)
    End Sub

    <Theory>
    <InlineData("Exitnfi")>
    <InlineData("ExitandOut")>
    Public Sub ExitSavesTheSettingsAndEndsTheProgram(item As String)
        ' A random volume from 1 to 99 makes a match with a value left over from an earlier run
        ' unlikely. The first child process exits through the given item, and the second prints
        ' the saved volume.
        Dim volume As String = New Random().Next(1, 100).ToString()
        Assert.Equal(0, Host(item, volume).ExitCode)
        Dim report As Process = Host("volume")
        Assert.Equal(volume, report.StandardOutput.ReadToEnd().Trim())
    End Sub

    Private Function Host(ParamArray args As String()) As Process
        ' Starts this test assembly under mono with the given arguments. If it has not ended after
        ' 60 s, it is killed and the test fails.
        Dim info As New ProcessStartInfo("mono", """" & GetType(StartTests).Assembly.Location & """ " & String.Join(" ", args)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Dim child As Process = Process.Start(info)
        If Not child.WaitForExit(60000) Then
            child.Kill()
            Assert.Fail("the program did not end")
        End If
        Return child
    End Function

End Class
