Imports System.Net.Sockets
Imports cylaTor
Imports WMPLib

''' <summary>
''' Plays addresses through the Play from URLs window while a MusicSite listens on the proxy port,
''' checking the player state and any message boxes shown.
''' </summary>
Public Class InternetTests

    ' The program reaches the music site through the http_proxy setting, pointed here at the
    ' stand-in on this machine.
    Private Shared ReadOnly port As Integer
    ''' <summary>
    ''' Replaced on every WithPlayFromUrls call, so a test body can stop the very site it runs
    ''' against, as the first test does.
    ''' </summary>
    Private Shared site As MusicSite

    Shared Sub New()
        ' Binding to port 0 lets the system pick a free loopback port. The listener is stopped at
        ' once so MusicSite can take that port, and http_proxy is set once for the class before
        ' any of its tests runs.
        Dim probe As New TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & port & "/")
    End Sub

    ' Opens Play from URLs on the main window with the site up or down, and types the address.
    Private Shared Sub WithPlayFromUrls(siteUp As Boolean, address As String, body As Action(Of PlayeriNaVB, FormInternet))
        site = New MusicSite(port)
        If siteUp Then site.Start()
        Try
            Ui.Run(Sub()
                       Dim form As PlayeriNaVB = MainWindow.Start()
                       form.MainkanDariInternetToolStripMenuItem.PerformClick()
                       Dim web As FormInternet = App.MyProject.Forms.FormInternet
                       ' Nothing leaves the address box holding the text the form starts with,
                       ' which the theory uses as its first case.
                       If address IsNot Nothing Then web.TURL.Text = address
                       body(form, web)
                   End Sub)
        Finally
            ' The site is stopped even when the body fails, so the port is free for the next test.
            If siteUp Then site.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub WithTheSiteUpASupportedAddressPlaysPausesResumesAndStopsAlsoWhenTheSiteGoesDown()
        WithPlayFromUrls(True, "http://www.musicsite.example/song.mp3",
                         Sub(form, web)
                             ' A successful play shows no message box; the Play button then reads
                             ' Stop and the player holds the typed address.
                             Assert.Empty(Ui.Messages(Sub() web.TPLAY.PerformClick()))
                             Assert.Equal("Stop", web.TPLAY.Text)
                             Assert.Equal(WMPPlayState.wmppsPlaying, form.AxWindowsMediaPlayer1.playState)
                             Assert.Equal("http://www.musicsite.example/song.mp3", form.AxWindowsMediaPlayer1.URL)
                             web.TPAUSE.PerformClick()
                             Assert.Equal("Resume", web.TPAUSE.Text)
                             Assert.Equal(WMPPlayState.wmppsPaused, form.AxWindowsMediaPlayer1.playState)
                             web.TPAUSE.PerformClick()
                             Assert.Equal("Pause", web.TPAUSE.Text)
                             Assert.Equal(WMPPlayState.wmppsPlaying, form.AxWindowsMediaPlayer1.playState)
                             ' With the site gone, pressing Stop still stops playback without any
                             ' message.
                             site.Stop()
                             Assert.Empty(Ui.Messages(Sub() web.TPLAY.PerformClick()))
                             Assert.Equal("Play", web.TPLAY.Text)
                             Assert.Equal(WMPPlayState.wmppsStopped, form.AxWindowsMediaPlayer1.playState)
                         End Sub)
    End Sub

    <Theory>
    <InlineData(Nothing, "Input your valid URLs !!")>
    <InlineData("", "Format is not supported !!")>
    <InlineData("http://www.musicsite.example/notes.txt", "Format is not supported !!")>
    Public Sub TheSampleTextAnEmptyFieldOrAnUnsupportedEndingGivesItsMessageAndPlaysNothing(address As String, message As String)
        WithPlayFromUrls(True, address,
                         Sub(form, web)
                             ' Messages collects every box shown. Single() demands exactly one,
                             ' StartsWith allows text after the expected prefix, and
                             ' wmppsUndefined shows the player was never given any media.
                             Dim shown As List(Of String) = Ui.Messages(Sub() web.TPLAY.PerformClick())
                             Assert.StartsWith(message, shown.Single())
                             Assert.Equal(WMPPlayState.wmppsUndefined, form.AxWindowsMediaPlayer1.playState)
                         End Sub)
    End Sub

    <Fact>
    Public Sub WithTheSiteDownItSaysThereIsNoConnectionAndPlaysNothing()
        ' Without the site started, nothing listens on the proxy port, and the window reports this
        ' as no connection.
        WithPlayFromUrls(False, "http://www.musicsite.example/song.mp3",
                         Sub(form, web)
                             Dim shown As List(Of String) = Ui.Messages(Sub() web.TPLAY.PerformClick())
                             Assert.StartsWith("No internet connection !!", shown.Single())
                             Assert.Equal(WMPPlayState.wmppsUndefined, form.AxWindowsMediaPlayer1.playState)
                         End Sub)
    End Sub

End Class
