''' <summary>
''' Sends this form's stereo balance controls to the Windows Media Player control on PlayeriNaVB;
''' any error is silently ignored.
''' </summary>
Public Class FormSetting

    Private Sub TBALANCE_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBALANCE.Scroll
        Try
            PlayeriNaVB.AxWindowsMediaPlayer1.settings.balance = TBALANCE.Value
        Catch ex As Exception
            'Balance Value
        End Try
    End Sub

    Private Sub CRESET_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CRESET.CheckedChanged
        Try
            ' Runs on both checking and unchecking, so either toggle centers the balance, while
            ' the slider keeps its old position.
            PlayeriNaVB.AxWindowsMediaPlayer1.settings.balance = 0
        Catch ex As Exception
            'Reset Function
        End Try
    End Sub
End Class
