' Stand-in for the wrapper of the sound device's meter (a device): the master scalar is 1 and
' the peak levels, 0 to 100, stay 0 with no sound device here unless a test sets them.
Public Class SimplifiedAudioAPI

    Public Enum AudioChannels
        GET_OUT_MasterPeak
        GET_OUT_LeftPeak
        GET_OUT_RightPeak
    End Enum

    Private ReadOnly peaks As New Dictionary(Of AudioChannels, Integer)

    Public ReadOnly Property OUT_MasterScalar As Single = 1

    Public Function GetPeakValue(channel As AudioChannels) As Integer
        Dim value As Integer
        peaks.TryGetValue(channel, value)
        Return value
    End Function

    Public Sub SetPeakValue(channel As AudioChannels, value As Integer)
        peaks(channel) = Math.Max(0, Math.Min(100, value))
    End Sub

End Class
