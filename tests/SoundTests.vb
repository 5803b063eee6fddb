''' <summary>
''' Sound runs through NAudio on the winmm stand-in, which plays silently at about the real pace.
''' As in the program, the SoundManager is made on a thread with the Windows Forms context, so its
''' PlaybackStopped handlers run in that thread's message loop.
''' </summary>
Public Class SoundTests
    Private Shared Function Neu() As SoundManager
        ' The context is installed on the calling test thread itself, so the PlaybackStopped
        ' handlers only run while Warten pumps that thread's messages.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Return New SoundManager
    End Function

    Private Shared Function Wav(name As String) As String
        Dim pfad = IO.Path.Combine(IO.Path.GetTempPath(), "BrideNia-" & name & ".wav")
        ' 8000 samples per second at 16-bit mono is 16000 bytes per second, so the 4800 bytes of
        ' silence make a file of 0.3 s.
        Using datei As New WaveFileWriter(pfad, New WaveFormat(8000, 16, 1))
            Dim stille(4799) As Byte
            datei.Write(stille, 0, stille.Length)
        End Using
        Return pfad
    End Function

    ''' <summary>
    ''' Polls the condition, calling DoEvents between 20 ms sleeps so that posted playback handlers
    ''' can run. It returns the condition's final value, so the result is False if the condition
    ''' never held within the time limit.
    ''' </summary>
    Private Shared Function Warten(bis As Func(Of Boolean), Optional sekunden As Double = 10) As Boolean
        Dim ende = Now.AddSeconds(sekunden)
        Do Until bis() OrElse Now > ende
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return bis()
    End Function

    Private Shared Function Gespielt(sound As SoundManager) As String
        Dim reader = CType(Lies(sound, "MusikReader"), AudioFileReader)
        ' When no reader is loaded, this returns the empty string, which the tests treat as
        ' nothing playing.
        Return If(reader Is Nothing, "", reader.FileName)
    End Function

    <Fact>
    Public Sub PlayMusicPlaylist_StepsToTheNextEnabledTrack()
        Dim titel = {Wav("eins"), Wav("zwei"), Wav("drei")}.ToList()
        ' Track two is disabled, so after the first track ends the playlist should jump to track
        ' three and then wrap round to track one.
        GameSettings.Instance.PlaylistAktiv = New List(Of Boolean) From {True, False, True}
        Dim sound = Neu()
        sound.PlayMusicPlaylist(titel, 0.3)
        Assert.Equal(titel(0), Gespielt(sound))
        Assert.True(Warten(Function() Gespielt(sound) = titel(2)))
        Assert.True(Warten(Function() Gespielt(sound) = titel(0) AndAlso sound.IsMusicPlaying))
        sound.UpdateMusicVolume(0.2)
        Assert.Equal(0.2F, CType(Lies(sound, "MusikReader"), AudioFileReader).Volume)
        sound.StopAll()
        Assert.False(sound.IsMusicPlaying)
        Assert.Equal("", Gespielt(sound))
    End Sub

    <Fact>
    Public Sub PlayMusicPlaylist_LoopsTheTrackWhenNoneIsEnabled()
        Dim titel = {Wav("eins"), Wav("zwei")}.ToList()
        GameSettings.Instance.PlaylistAktiv = New List(Of Boolean) From {False, False}
        Dim sound = Neu()
        ' Set by hand so that the failed load of a file in a missing folder has a flag to clear.
        sound.IsMusicPlaying = True
        sound.PlayMusic(IO.Path.Combine(IO.Path.GetTempPath(), "BrideNia-fehlt", "titel.wav"))
        Assert.False(sound.IsMusicPlaying)
        sound.PlayMusicPlaylist(titel)
        Dim player = CType(Lies(sound, "MusikPlayer"), WaveOutEvent)
        Assert.True(Warten(Function() Not sound.PlaylistAktiv))
        ' Waits one track length, so the track has had time to end before the checks.
        Warten(Function() False, 0.3)
        Assert.Equal(titel(0), Gespielt(sound))
        ' With no track enabled, the same player instance is expected to keep playing the first
        ' track instead of being replaced.
        Assert.Same(player, Lies(sound, "MusikPlayer"))
        Assert.True(Warten(Function() player.PlaybackState = PlaybackState.Playing))
        sound.StopAll()
    End Sub

    <Fact>
    Public Sub AtmoIntroAndEffects_LoopEndAndCleanUp()
        Dim sound = Neu()
        sound.PlayAtmo(Wav("atmo"))
        sound.PlayIntro(Wav("intro"))
        sound.PlayEvent(Wav("effekt"))
        sound.UpdateAtmoVolume(0.1)
        Assert.Equal(0.1F, CType(Lies(sound, "AtmoReader"), AudioFileReader).Volume)
        Assert.Single(CType(Lies(sound, "EventPlayers"), List(Of WaveOutEvent)))
        ' The intro and the effect end after 0.3 s and clear themselves; the ambience starts again.
        Assert.True(Warten(Function() Lies(sound, "IntroPlayer") Is Nothing AndAlso CType(Lies(sound, "EventPlayers"), List(Of WaveOutEvent)).Count = 0))
        Warten(Function() False, 0.3)
        Assert.True(Warten(Function() CType(Lies(sound, "AtmoPlayer"), WaveOutEvent).PlaybackState = PlaybackState.Playing))
        sound.PlayEvent(Wav("effekt"))
        ' Stopping right after starting an effect must still leave no ambience player and an empty
        ' effect list.
        sound.StopAll()
        Assert.Null(Lies(sound, "AtmoPlayer"))
        Assert.Empty(CType(Lies(sound, "EventPlayers"), List(Of WaveOutEvent)))
    End Sub
End Class
