' Plays four kinds of audio through NAudio, each with its own reader and output device: music,
' looping ambience, a one-shot intro and overlapping sound effects. Music runs either as one
' repeating track or as a playlist whose entries are switched on and off by the late-bound
' PlaylistAktiv flags of GameSettings.Instance. MusikFertig is hooked to the music player's stop
' event; it picks the next track and restarts playback on a worker thread. StopMusic, StopAtmo and
' StopIntro each dispose the player before the reader and clear both fields, and StopAll calls all
' three and also stops every running effect.
Imports NAudio.Wave
Imports System.IO
Imports System.Threading

Public Class SoundManager
    Private MusikReader As AudioFileReader
    Private MusikPlayer As WaveOutEvent
    ' The music is started and stopped on the UI thread and on the worker threads of MusikFertig,
    ' so each takes this lock while it changes MusikReader and MusikPlayer.
    Private ReadOnly MusikSperre As New Object
    Private AtmoReader As AudioFileReader
    Private AtmoPlayer As WaveOutEvent
    Private IntroReader As AudioFileReader
    Private IntroPlayer As WaveOutEvent

    ''' <summary>
    ''' Holds the players of effects that are still sounding so StopAll can stop them; each one
    ''' removes itself when its playback ends.
    ''' </summary>
    Private EventPlayers As New List(Of WaveOutEvent)

    Private MusikPlaylist As New List(Of String)
    Private MusikIndex As Integer = 0
    Public PlaylistAktiv As Boolean = False

    ''' <summary>
    ''' When set, MusikFertig returns at once, so neither a stop nor the end of a track starts music
    ''' again.
    ''' </summary>
    Public IsShuttingDown As Boolean = False

    Public Property IsMusicPlaying As Boolean = False
    Public Property IsAtmoPlaying As Boolean = False
    Public Property IsEreignisPlaying As Boolean = False

    ''' <summary>
    ''' Declared As Object, so PlaylistAktiv is resolved at run time. It must be indexable with at
    ''' least one entry per playlist file.
    ''' </summary>
    Dim Setting As Object = GameSettings.Instance


    ' === Musik ===
    Public Sub PlayMusic(datei As String, Optional volume As Single = 0.6)
        ' A missing file leaves any current music playing as it is and only clears IsMusicPlaying.
        If Not IO.File.Exists(datei) Then
            IsMusicPlaying = False
            Return
        End If
        SyncLock MusikSperre
            ' SyncLock is reentrant on the same thread, so StopMusic can take MusikSperre again
            ' here, as can PlayMusic when the worker in MusikFertig calls it while holding the
            ' lock.
            StopMusic()

            MusikReader = New AudioFileReader(datei)
            MusikReader.Volume = volume
            MusikPlayer = New WaveOutEvent()
            MusikPlayer.Init(MusikReader)

            AddHandler MusikPlayer.PlaybackStopped, AddressOf MusikFertig
            IsMusicPlaying = True
            MusikPlayer.Play()
        End SyncLock
    End Sub

    Public Sub StopMusic()
        SyncLock MusikSperre
            If MusikPlayer IsNot Nothing Then
                ' The handler is detached before Stop, so a deliberate stop does not reach
                ' MusikFertig and advance or restart the playlist.
                RemoveHandler MusikPlayer.PlaybackStopped, AddressOf MusikFertig
                MusikPlayer.Stop()
                MusikPlayer.Dispose()
                MusikPlayer = Nothing
            End If

            If MusikReader IsNot Nothing Then
                MusikReader.Dispose()
                MusikReader = Nothing
            End If

            IsMusicPlaying = False
        End SyncLock

    End Sub

    ' === Atmosphäre ===
    Public Sub PlayAtmo(datei As String, Optional volume As Single = 0.5)

        StopAtmo()

        AtmoReader = New AudioFileReader(datei)
        AtmoReader.Volume = volume
        AtmoPlayer = New WaveOutEvent()
        AtmoPlayer.Init(AtmoReader)
        AtmoPlayer.Play()
        ' The handler reads the fields rather than locals. When playback ends, it rewinds the
        ' current reader to 0 and plays again, looping the ambience until StopAtmo sets AtmoReader
        ' to Nothing.
        AddHandler AtmoPlayer.PlaybackStopped, Sub()
                                                   If AtmoReader IsNot Nothing Then
                                                       AtmoReader.Position = 0
                                                       AtmoPlayer.Play()
                                                   End If
                                               End Sub

    End Sub

    Public Sub StopAtmo()
        If AtmoPlayer IsNot Nothing Then
            AtmoPlayer.Stop()
            AtmoPlayer.Dispose()
            AtmoPlayer = Nothing
        End If

        If AtmoReader IsNot Nothing Then
            AtmoReader.Dispose()
            AtmoReader = Nothing
        End If
    End Sub


    ' === Intro ===
    Public Sub PlayIntro(datei As String, Optional volume As Single = 1)

        StopIntro()

        IntroReader = New AudioFileReader(datei)
        IntroReader.Volume = volume
        IntroPlayer = New WaveOutEvent()
        IntroPlayer.Init(IntroReader)
        IntroPlayer.Play()
        ' Only the intro that is still current stops itself; one replaced by a new PlayIntro does not.
        AddHandler IntroPlayer.PlaybackStopped, Sub(sender, e)
                                                    If IntroPlayer Is sender Then StopIntro()
                                                End Sub

    End Sub

    Public Sub StopIntro()
        If IntroPlayer IsNot Nothing Then
            IntroPlayer.Stop()
            IntroPlayer.Dispose()
            IntroPlayer = Nothing
        End If

        If IntroReader IsNot Nothing Then
            IntroReader.Dispose()
            IntroReader = Nothing
        End If
    End Sub
    ' === Ereignisse (Soundeffekte) ===
    Public Sub PlayEvent(datei As String, Optional volume As Single = 1.0F)
        ' Each effect gets its own reader and player, so effects overlap. The closure captures
        ' these locals, so the stop handler disposes exactly this pair and drops the player from
        ' EventPlayers.
        Dim reader As New AudioFileReader(datei)
        reader.Volume = volume

        Dim player As New WaveOutEvent()
        player.Init(reader)
        player.Play()

        EventPlayers.Add(player)
        AddHandler player.PlaybackStopped, Sub()
                                               player.Dispose()
                                               reader.Dispose()
                                               EventPlayers.Remove(player)
                                           End Sub
    End Sub


    Public Sub StopAll()
        IsMusicPlaying = False
        StopMusic()
        StopAtmo()
        StopIntro()
        For Each player In EventPlayers
            player.Stop()
            player.Dispose()
        Next
        EventPlayers.Clear()
    End Sub

    ' === Playlist-Funktion ===
    Public Sub PlayMusicPlaylist(dateien As List(Of String), Optional volume As Single = 0.6)
        ' The list is stored by reference. An empty list throws at index 0. Play starts at the
        ' first entry whose PlaylistAktiv flag is on, or at the first entry when none is.
        MusikPlaylist = dateien
        ' For example, with flags False, True, True the search returns 1, so the second file plays
        ' first; the -1 from an all-False search is mapped to 0 below.
        MusikIndex = Setting.PlaylistAktiv.IndexOf(True, 0, dateien.Count)
        If MusikIndex < 0 Then MusikIndex = 0
        PlaylistAktiv = True
        IsMusicPlaying = True
        PlayMusic(MusikPlaylist(MusikIndex), volume)
    End Sub

    Private Sub MusikFertig(sender As Object, e As StoppedEventArgs)
        If IsShuttingDown Then Return

        Dim AnzahlMusikAktiv As Integer = 0

        ' Counts how many of the playlist's entries are switched on; with none on, playlist mode
        ' ends and the else branch repeats the track that just finished.
        For Musik As Integer = 1 To MusikPlaylist.Count
            If Setting.PlaylistAktiv(Musik - 1) Then
                AnzahlMusikAktiv += 1
            End If
        Next

        If PlaylistAktiv = True AndAlso AnzahlMusikAktiv = 0 Then PlaylistAktiv = False

        If PlaylistAktiv = True AndAlso MusikPlaylist.Count > 0 Then

            ' Steps cyclically to the next active entry. With three tracks flagged True, False,
            ' True, index 2 wraps to 0, and index 0 skips 1 and lands on 2. The count above
            ' guarantees the loop finds an active entry.
            Do
                MusikIndex += 1
                If MusikIndex >= MusikPlaylist.Count Then MusikIndex = 0

            Loop While Setting.PlaylistAktiv(MusikIndex) = False

            ' Runs on a worker thread after 100 ms, at the volume of the track that ended, unless
            ' the music was stopped or replaced by hand in the meantime.
            Task.Run(Sub()

                         Thread.Sleep(100)
                         SyncLock MusikSperre
                             If MusikPlayer Is sender Then
                                 IsMusicPlaying = True
                                 PlayMusic(MusikPlaylist(MusikIndex), MusikReader.Volume)
                             End If
                         End SyncLock

                     End Sub)

        Else

            ' Outside playlist mode the same player and reader are reused: rewinding to 0 and
            ' playing again loops a single track started by PlayMusic.
            Task.Run(Sub()
                         Thread.Sleep(100)
                         SyncLock MusikSperre
                             If MusikPlayer Is sender Then
                                 MusikReader.Position = 0
                                 IsMusicPlaying = True
                                 MusikPlayer.Play()
                             End If
                         End SyncLock
                     End Sub)


        End If

    End Sub

    Public Sub UpdateMusicVolume(newVolume As Single)
        SyncLock MusikSperre
            If MusikReader IsNot Nothing Then
                ' A changed volume carries over to later playlist tracks, because MusikFertig
                ' starts the next track with the current reader's volume.
                MusikReader.Volume = newVolume
            End If
        End SyncLock
    End Sub
    Public Sub UpdateAtmoVolume(newVolume As Single)
        ' This affects only the running ambience; a later PlayAtmo uses its own volume argument.
        If AtmoReader IsNot Nothing Then
            AtmoReader.Volume = newVolume
        End If
    End Sub

End Class
