''' <summary>
''' The program as a process of its own, for the exit tests (Exit ends the process). "volume"
''' prints the saved volume; an exit item's name (Exitnfi, ExitandOut) starts the program, shows the
''' volume bar and sets it to the value given, and clicks that item once the main window shows.
''' </summary>
Public Module ExitHost

    <STAThread>
    Public Sub Main(args As String())
        If args(0) = "volume" Then
            Console.WriteLine(App.MySettings.Default.TRBRVOLME)
            Return
        End If
        Dim form As cylaTor.PlayeriNaVB = App.MyProject.Forms.PlayeriNaVB
        AddHandler form.Shown, Sub()
                                   Ui.Click(form.BTPLUS)
                                   form.TrackbarVolumeku.Value = CInt(args(1))
                                   If args(0) = "Exitnfi" Then form.Exitnfi.PerformClick() Else form.ExitandOut.PerformClick()
                               End Sub
        App.MyApplication.Main(args)
    End Sub

End Module
