' Stand-in for the Windows Media Player ActiveX control (AxWMPLib, WMPLib): a renderer, so it
' plays nothing aloud. It keeps time as the player would: the position runs with the clock
' while playing, and the state becomes stopped when the position reaches the duration. A local
' file's duration is read with TagLibSharp; where none can be read it is 0 and playing goes on
' until stopped.
Imports System.ComponentModel

Namespace WMPLib

    ''' <summary>
    ''' Only four states exist here. WMP also reports states such as scan forward, media ended,
    ''' transitioning and ready, and this stub never gives them.
    ''' </summary>
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
    End Enum

    Public Interface IWMPMedia
        ReadOnly Property duration As Double
        ReadOnly Property durationString As String
        ReadOnly Property sourceURL As String
    End Interface

    Public Class IWMPSettings
        Public Property volume As Integer = 50
        Public Property balance As Integer
    End Class

    Public Class IWMPControls
        Private ReadOnly player As AxWMPLib.AxWindowsMediaPlayer

        Friend Sub New(owner As AxWMPLib.AxWindowsMediaPlayer)
            player = owner
        End Sub

        Public Sub play()
            player.Run(WMPPlayState.wmppsPlaying, 1)
        End Sub

        Public Sub pause()
            player.Run(WMPPlayState.wmppsPaused, 1)
        End Sub

        Public Sub [stop]()
            player.Run(WMPPlayState.wmppsStopped, 1)
            player.Seek(0)
        End Sub

        ''' <summary>
        ''' Runs at five times the speed while still reporting the playing state. WMP reports the
        ''' scan-forward state while fast-forwarding.
        ''' </summary>
        Public Sub fastForward()
            player.Run(WMPPlayState.wmppsPlaying, 5)
        End Sub

        Public Property currentPosition As Double
            Get
                Return player.Position
            End Get
            Set(value As Double)
                player.Seek(value)
            End Set
        End Property

        Public ReadOnly Property currentPositionString As String
            Get
                If player.playState = WMPPlayState.wmppsStopped OrElse player.currentMedia Is Nothing Then Return ""
                Return Media.Clock(player.Position)
            End Get
        End Property

        Public ReadOnly Property currentItem As IWMPMedia
            Get
                Return player.currentMedia
            End Get
        End Property
    End Class

    Friend Class Media
        Implements IWMPMedia

        Private ReadOnly url As String
        Private ReadOnly length As Double

        Friend Sub New(source As String)
            url = source
            Try
                length = TagLib.File.Create(source).Properties.Duration.TotalSeconds
            Catch
                length = 0
            End Try
        End Sub

        Friend Shared Function Clock(seconds As Double) As String
            Dim whole As Integer = CInt(Math.Floor(seconds))
            Return (whole \ 60).ToString("00") & ":" & (whole Mod 60).ToString("00")
        End Function

        Public ReadOnly Property duration As Double Implements IWMPMedia.duration
            Get
                Return length
            End Get
        End Property

        Public ReadOnly Property durationString As String Implements IWMPMedia.durationString
            Get
                Return Clock(length)
            End Get
        End Property

        Public ReadOnly Property sourceURL As String Implements IWMPMedia.sourceURL
            Get
                Return url
            End Get
        End Property
    End Class

End Namespace

Namespace AxWMPLib

    Public Class _WMPOCXEvents_MediaChangeEvent
    End Class

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Private state As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsUndefined
        Private media As WMPLib.Media
        Private basePosition As Double
        Private rate As Double = 1
        Private ReadOnly clock As New Diagnostics.Stopwatch

        Public Event MediaChange(sender As Object, e As _WMPOCXEvents_MediaChangeEvent)

        Public ReadOnly Property Ctlcontrols As WMPLib.IWMPControls
        Public ReadOnly Property settings As New WMPLib.IWMPSettings
        Public Property OcxState As AxHost.State

        Public Sub New()
            Ctlcontrols = New WMPLib.IWMPControls(Me)
        End Sub

        ' Loads the media and starts playing it, as the player's autoStart does.
        Public Property URL As String
            Get
                Return If(media Is Nothing, "", media.sourceURL)
            End Get
            Set(value As String)
                media = New WMPLib.Media(value)
                RaiseEvent MediaChange(Me, New _WMPOCXEvents_MediaChangeEvent())
                Seek(0)
                Run(WMPLib.WMPPlayState.wmppsPlaying, 1)
            End Set
        End Property

        Public ReadOnly Property currentMedia As WMPLib.IWMPMedia
            Get
                Return media
            End Get
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                ' Reading the position stops a player that has reached the end.
                Dim unused As Double = Position
                Return state
            End Get
        End Property

        Public Function newMedia(mediaUrl As String) As WMPLib.IWMPMedia
            Return New WMPLib.Media(mediaUrl)
        End Function

        ' The position so far; reaching the duration stops the player at 0.
        Friend ReadOnly Property Position As Double
            Get
                Dim now As Double = basePosition + clock.Elapsed.TotalSeconds * rate
                If media IsNot Nothing AndAlso media.duration > 0 AndAlso now >= media.duration Then
                    ' At the end of the media the state goes straight from playing to stopped. WMP
                    ' passes through the media-ended state in between.
                    Run(WMPLib.WMPPlayState.wmppsStopped, 1)
                    Seek(0)
                    Return 0
                End If
                Return now
            End Get
        End Property

        Friend Sub Seek(seconds As Double)
            basePosition = seconds
            If clock.IsRunning Then clock.Restart() Else clock.Reset()
        End Sub

        Friend Sub Run(newState As WMPLib.WMPPlayState, newRate As Double)
            If media Is Nothing Then Return
            basePosition += clock.Elapsed.TotalSeconds * rate
            clock.Reset()
            rate = newRate
            state = newState
            If state = WMPLib.WMPPlayState.wmppsPlaying Then clock.Start()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
