' Plays a song URL on PlayeriNaVB's AxWindowsMediaPlayer1 from this form's buttons. The play
' button checks the internet connection first, but skips that check when stopping. It then rejects
' the sample placeholder text and any URL without a recognized media extension, and after that
' switches between starting the URL and stopping it. The button labels "Play"/"Stop" and
' "Pause"/"Resume" hold the state that decides which branch runs. Pausing goes by the player's own
' state and keeps Timer2 in step with it.
Imports System.Net

Public Class FormInternet

    Sub hentaks()
        Try
            ' This switches on the player's actual state, not on a button label, so Timer2 runs
            ' only while media is playing.
            If PlayeriNaVB.AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                PlayeriNaVB.AxWindowsMediaPlayer1.Ctlcontrols.pause()
                PlayeriNaVB.Timer2.Stop()
            Else
                PlayeriNaVB.AxWindowsMediaPlayer1.Ctlcontrols.play()
                PlayeriNaVB.Timer2.Start()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Sub main()
        Try
            ' Setting URL loads the media from the address typed in TURL, and play then starts it.
            PlayeriNaVB.AxWindowsMediaPlayer1.URL = TURL.Text
            PlayeriNaVB.AxWindowsMediaPlayer1.Ctlcontrols.play()
        Catch ex As Exception

        End Try
    End Sub

    Sub berhenti()
        PlayeriNaVB.AxWindowsMediaPlayer1.Ctlcontrols.stop()
    End Sub

    Sub mainkanhabis()
        Try
            ' The play button's label picks the action: "Play" starts the URL and changes the
            ' label to "Stop", and any other label stops playback and changes it back to "Play".
            If TURL.Text = "" Then
                MsgBox("Insert your song URLs, Ex: http://musicsite.example/yoursong.mp3 !!", MsgBoxStyle.Critical, "Notice !!")
            ElseIf TURL.Text <> "" And TPLAY.Text = "Play" Then
                TPLAY.Text = "Stop"
                main()
            Else
                TPLAY.Text = "Play"
                berhenti()
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Any failure, including an error status from the site, counts as offline; the error's response
    ''' is closed. The request runs on the calling thread, so the form waits for it.
    ''' </summary>
    Public Function IsConnectionAvailable() As Boolean
        ' Start the HTTP web request to an
        ' actual internet site
        Dim objUrl As New System.Uri("http://www.musicsite.example")
        Dim objWebReq As System.Net.WebRequest
        ' GetResponse below blocks until the site answers or the request times out.
        objWebReq = System.Net.WebRequest.Create(objUrl)
        Dim objResp As System.Net.WebResponse
        Try
            ' If a response is received
            ' a connection is available
            objResp = objWebReq.GetResponse
            objResp.Close()
            objResp = Nothing
            Return True
        Catch ex As Exception
            ' If an exception is thrown
            ' then a connection is not available
            If TypeOf ex Is WebException AndAlso CType(ex, WebException).Response IsNot Nothing Then CType(ex, WebException).Response.Close()
            objResp = Nothing
            objWebReq = Nothing
            Return False
        End Try
    End Function

    Private Sub TPLAY_Click(sender As System.Object, e As System.EventArgs) Handles TPLAY.Click
        ' Stopping needs no connection.
        If TPLAY.Text = "Stop" OrElse IsConnectionAvailable() = True Then
            Try
                If TURL.Text = "Ex: http://www.musicsite.example/yoursong.mp3" Then
                    MsgBox("Input your valid URLs !!" & vbCrLf & "Example of song URLs:" & vbCrLf & "http://www.musicsite.example/yoursong.mp3", MsgBoxStyle.Critical, "Notice !!")
                    Exit Sub
                End If
                LK.Text = StrReverse(LCase(TURL.Text))
                LK.Text = Mid(LK.Text, 1, 4)
                ' LK keeps only four characters, so the two five-character checks read the
                ' reversed URL again to match the longer extensions .mpeg and .3gp2.
                If (LK.Text = "3pm." Or LK.Text = "vaw." Or LK.Text = "4pm." Or LK.Text = "pg3." Or LK.Text = "vmw." Or LK.Text = "iva." Or LK.Text = "gpm." Or LK.Text = "amw." Or Mid(StrReverse(LCase(TURL.Text)), 1, 5) = "gepm." Or Mid(StrReverse(LCase(TURL.Text)), 1, 5) = "2pg3." Or LK.Text = "2g3." Or LK.Text = "e4m." Or LK.Text = "smw.") And (TPLAY.Text = "Play" Or TPLAY.Text = "Stop") Then
                    mainkanhabis()
                Else
                    MsgBox("Format is not supported !!" & vbCrLf & "Example of song URLs:" & vbCrLf & "http://www.musicsite.example/yoursong.mp3", MsgBoxStyle.Critical, "Notice !!")
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
        Else
            MsgBox("No internet connection !!" & vbCrLf & "Please check your internet connection and try again !!", MsgBoxStyle.Information, "Notice !!")
            Exit Sub
        End If
    End Sub

    Private Sub TPAUSE_Click(sender As System.Object, e As System.EventArgs) Handles TPAUSE.Click
        Try
            ' Both branches call hentaks, which picks pause or play from the player's state; only
            ' the label text differs.
            If TPAUSE.Text = "Pause" Then
                TPAUSE.Text = "Resume"
                hentaks()
            Else
                TPAUSE.Text = "Pause"
                hentaks()
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
