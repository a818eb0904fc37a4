''' <summary>
''' Opens clsSound on the program's own executable and reads back the volume it set. It then checks
''' that IsPlaying holds only between MMPlay and MMStop, and not after MMClose.
''' </summary>
Public Class SoundTests

    <Fact>
    Public Sub PlaysFromOpenUntilStoppedAndNotAfterClose()
        Dim sound As New clsSound
        sound.SoundName = "soundtest"
        sound.FileName = Application.StartupPath & "\TankVsUFO.exe"
        sound.MMOpen()
        sound.Volume = 800
        Assert.Equal(800, sound.Volume)
        sound.MMPlay(Nothing)
        Assert.True(sound.IsPlaying)
        sound.MMStop()
        Assert.False(sound.IsPlaying)
        sound.MMPlay(Nothing)
        sound.MMClose()
        Assert.False(sound.IsPlaying)
    End Sub

End Class
