Imports cylaTor

''' <summary>
''' Each test opens the help window from the main window's menu, then works its tabs, its scrolling
''' notice and its hover balloon through the default form instances.
''' </summary>
Public Class HelpTests

    ''' <summary>
    ''' Clicks the main window's help menu item and returns the default FormHelp instance that the
    ''' click showed. It must run inside Ui.Run, so that the instance is fresh for each test.
    ''' </summary>
    Private Shared Function OpenHelp() As FormHelp
        MainWindow.Start().MatikanHangToolStripMenuItem.PerformClick()
        Return App.MyProject.Forms.FormHelp
    End Function

    <Fact>
    Public Sub HelpOpensOnTheAboutTabAndTheHelpTabShowsTheShortcutKeys()
        Ui.Run(Sub()
                   Dim help As FormHelp = OpenHelp()
                   Assert.True(help.Visible)
                   Assert.True(help.TabItem1.IsSelected)
                   ' The panels are checked as well as the tab: the selected tab's panel is shown
                   ' and the other is hidden.
                   Assert.True(help.TabControlPanel1.Visible And Not help.TabControlPanel2.Visible)
                   help.TabControl1.SelectedTabIndex = 1
                   Assert.True(help.TabItem2.IsSelected)
                   Assert.True(help.TabControlPanel2.Visible And Not help.TabControlPanel1.Visible)
                   Assert.Contains("Ctrl+O", help.TextBoxX2.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheContributeNoticeMovesUpAPixelATickAndGoesBackDownPastMinus490()
        Ui.Run(Sub()
                   Dim help As FormHelp = OpenHelp()
                   Dim top As Integer = help.Label7.Top
                   ' Each raised tick lifts Label7 by one pixel. From -489 it reaches -490, and
                   ' only the next tick, which starts at -490, puts it back at 260.
                   Ui.Raise(help.TCONTRIBUTE, "OnTick", EventArgs.Empty)
                   Assert.Equal(top - 1, help.Label7.Top)
                   help.Label7.Top = -489
                   Ui.Raise(help.TCONTRIBUTE, "OnTick", EventArgs.Empty)
                   Assert.Equal(-490, help.Label7.Top)
                   Ui.Raise(help.TCONTRIBUTE, "OnTick", EventArgs.Empty)
                   Assert.Equal(260, help.Label7.Top)
               End Sub)
    End Sub

    <Fact>
    Public Sub HoveringTheNoticeShowsTheBalloonAndStopsTheScrollingUntilThePointerLeaves()
        Ui.Run(Sub()
                   Dim help As FormHelp = OpenHelp()
                   Ui.Raise(help.Label7, "OnMouseHover", EventArgs.Empty)
                   ' Single() also asserts that exactly one balloon form is open after the hover.
                   Dim balloon As DevComponents.DotNetBar.Balloon = Application.OpenForms.OfType(Of DevComponents.DotNetBar.Balloon)().Single()
                   Assert.True(balloon.Visible)
                   Assert.Equal("Tips and Information :)", balloon.CaptionText)
                   ' While the pointer is over the notice, its scroll timer is off and the text is
                   ' red. Leaving the notice restores both.
                   Assert.False(help.TCONTRIBUTE.Enabled)
                   Assert.Equal(Color.Red, help.Label7.ForeColor)
                   Ui.Raise(help.Label7, "OnMouseLeave", EventArgs.Empty)
                   Assert.True(help.TCONTRIBUTE.Enabled)
                   Assert.Equal(Color.Black, help.Label7.ForeColor)
               End Sub)
    End Sub

End Class
