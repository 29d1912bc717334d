Public Class FormHelp

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub FormHelp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The designer selects index 1, so the form opens on the About tab.
        TabControl1.SelectedTabIndex = If(TabItem1.IsSelected, -1, 0)
    End Sub
#Region "Contribute Vertical Image Tick 1sec"
    ''' <summary>
    ''' Each tick raises the label 1 px. Once Top reaches -490, its 481 px height is fully above the
    ''' form, and adding 750 returns it to 260, its starting point below the 262 px client area. One
    ''' full cycle is 751 ticks.
    ''' </summary>
    Private Sub TCONTRIBUTE_Tick(sender As Object, e As EventArgs) Handles TCONTRIBUTE.Tick
        If Label7.Top > -490 Then
            Label7.Top = Label7.Top - 1
        Else
            Label7.Top = Label7.Top + 750
        End If
    End Sub
#End Region
#Region "Contribute MouseHover Image"
    Private Sub Label7_MouseHover(sender As Object, e As EventArgs) Handles Label7.MouseHover
        balloonTipFocus.Enabled = True
        BalloonTipHover.Enabled = True
        Dim Balloon As New DevComponents.DotNetBar.Balloon
        ' Use something that looks like a standard tooltip
        Balloon.Style = DevComponents.DotNetBar.eBallonStyle.Alert
        ' Use caption image just like we did with BalloonTip
        Balloon.CaptionImage = CType(balloonTipFocus.CaptionImage.Clone(), Image)
        ' Generic common caption text
        Balloon.CaptionText = "Tips and Information :)"
        ' Main ToolTip text  
        Balloon.Text = "Do you want your name and your web/blog URL here? Make a donation and please click this link."
        Balloon.AlertAnimation = DevComponents.DotNetBar.eAlertAnimation.TopToBottom
        ' We need to tell it to do the auto resize to calculate the right size to use.
        Balloon.AutoResize()
        ' Automatically close based on the Timeout value
        Balloon.AutoClose = True
        Balloon.AutoCloseTimeOut = 7
        ' Make sure to use Owner so that ToolTip gets closed
        ' when our container is not active anymore
        Balloon.Owner = Me
        ' Show the tooltip for the label
        Balloon.Show(Label7, False)
        ' Scrolling pauses while the pointer is over the notice; MouseLeave restarts it.
        TCONTRIBUTE.Enabled = False
        Label7.ForeColor = Color.Red
    End Sub
#End Region
#Region "Contribute MouseLeave Image"
    Private Sub Label7_MouseLeave(sender As Object, e As EventArgs) Handles Label7.MouseLeave
        TCONTRIBUTE.Enabled = True
        Label7.ForeColor = Color.Black
    End Sub
#End Region
#Region "BalloonTipHover_BalloonDisplaying"
    Private Sub BalloonTipHover_BalloonDisplaying(ByVal sender As Object, ByVal e As EventArgs) Handles BalloonTipHover.BalloonDisplaying
        Dim temp As Point = Control.MousePosition
        ' Shifts the balloon left by TipOffset and down by TipLength plus 4 px, so its tip points
        ' at the cursor.
        temp.Offset(-BalloonTipHover.BalloonControl.TipOffset, BalloonTipHover.BalloonControl.TipLength + 4)
        BalloonTipHover.BalloonControl.Location = temp
    End Sub
#End Region
#Region "Click Contribute Image"
    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click
        System.Diagnostics.Process.Start("http://www.donate-site.example/donation")
    End Sub
#End Region

End Class
