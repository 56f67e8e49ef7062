''' <summary>
''' Plays a sound file once, as soon as it is created (the page notification).
''' </summary>
Public Class clsAudio
    Public Sub New(ByVal fileName As String)
        Dim player As New System.Media.SoundPlayer(fileName)
        player.Play()
    End Sub
End Class
