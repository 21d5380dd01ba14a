''' <summary>
''' Plays a wave file without waiting for it to end. As on the device, a sound file that is not
''' there plays nothing and the program goes on.
''' </summary>
Public Class Sound

    Public Sub Play(ByVal fileName As String)
        If IO.File.Exists(fileName) Then
            Dim player As New System.Media.SoundPlayer(fileName)
            player.Play()
        End If
    End Sub

End Class
