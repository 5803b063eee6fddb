' Handles the current player, Spielerdaten(Reihe), arriving at a park point that is a ride, show,
' restaurant, hotel or event location. Each function uses the shared MeldungDialog in one of two
' ways: as a notice with only OK visible, or as a question with only Button2 and Button3 visible,
' followed by a check for DialogResult.Yes. When a visit is accepted, WartetBis is set from the
' park clock Parkdaten.Zeit to the moment the player is free again. The Boolean result tells the
' caller whether the visit was taken. Point settings come through the shared Ini object, whose
' Pfad most functions point at park.ini before reading.
Partial Public Class Hauptfenster
    Inherits System.Windows.Forms.Form

    'Spielerdaten-Struktur
    Structure tSpielerdaten
        'Speichert die Nummer, in der sich der Besucher befindet.
        Dim Feld As Integer
        ''' <summary>
        ''' Set to False by Übernachten, together with Hotel, when the player stays overnight.
        ''' </summary>
        Dim Aktiv As Boolean
        ''' <summary>
        ''' Every visit function writes this as the moment the player is busy until: ride end, show
        ''' end, meal end, event end or next morning's opening.
        ''' </summary>
        Dim WartetBis As Date
        ''' <summary>
        ''' Searched by IstPunktNrInListe for point numbers; its length also decides whether
        ''' Übernachten asks for confirmation and whether EventBesuchen proceeds without a Yes.
        ''' </summary>
        Dim Liste As String
        ''' <summary>
        ''' Compared against a ride's MinGröße and MaxGröße; Alter is compared against MinAlter.
        ''' </summary>
        Dim Größe As Byte
        Dim Alter As Byte
        Dim Hotel As Boolean
    End Structure

    ''' <summary>
    ''' Zeit is the park clock, and its Date plus a minute count gives a time of day. Besucherzahl
    ''' feeds the waiting-time calculation.
    ''' </summary>
    Structure tParkdaten
        Dim Zeit As Date
        Dim Besucherzahl As Integer
    End Structure

    ''' <summary>
    ''' Checks height and age limits, then offers to queue with the expected wait. On Yes it books
    ''' the player until the end of the ride, may move them to an exit field and may offer a video.
    ''' It returns False for a failed limit or a declined offer.
    ''' </summary>
    Public Function AttraktionBesuchen(Punktname As String, Dauer As Integer, ZeichenNr As Integer) As Boolean
        Dim Ankunft As Date
        Dim Meldung, ErsteFahrt As String
        Dim Wartezeit, ErsteFahrtMinute As Integer
        Dim Onride As String
        Dim WartezeitProAttraktion As Dictionary(Of Attraktion, Integer)
        Dim ausgewaehlteAttraktion As Attraktion = Nothing

        ' Read before Ini.Pfad is set below, so it comes from whatever file Ini points at on
        ' entry. The result is used as minutes after midnight.
        ErsteFahrt = Ini.WertLesen("Basisdaten", "ErsteFahrt", "", 1024)
        ErsteFahrtMinute = ZeichenAlsZahl(ErsteFahrt)
        'Punktdaten aus der INI holen
        Meldung = ""
        AttraktionBesuchen = False
        Ini.Pfad = My.Application.Info.DirectoryPath & "\data\park.ini"
        'Einschränkungen beachten
        Dim MinGröße As Byte = Val(Ini.WertLesen("Zeichen" & ZeichenNr, "MinGröße", 0, 1024))
        ' When a key is missing, the defaults 0, 255 and 0 let everyone ride. Each value read must
        ' fit a Byte (0–255).
        Dim MaxGröße As Byte = Val(Ini.WertLesen("Zeichen" & ZeichenNr, "MaxGröße", 255, 1024))
        Dim MinAlter As Byte = Val(Ini.WertLesen("Zeichen" & ZeichenNr, "MinAlter", 0, 1024))
        ' 0 means the player keeps their current field after the ride.
        Dim Ausgang As Integer = Val(Ini.WertLesen("Zeichen" & ZeichenNr, "Ausgang", 0, 1024))
        ' An empty link means no video offer later.
        Onride = Ini.WertLesen("Zeichen" & ZeichenNr, "Link", "", 1024)
        ' Only the first failing limit is reported, checked in the order: too small, too tall, too
        ' young. Each failure shows a notice and returns False without booking anything.
        If Spielerdaten(Reihe).Größe < MinGröße Then
            'Information: Du bist zu klein für diese Attraktion!
            MeldungDialog.Text = "zu klein"
            MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/information.png")
            MeldungDialog.Label1.Text = "Du bist zu klein, um bei " & Punktname & " mitzufahren."
            MeldungDialog.Cancel_Button.Visible = False
            MeldungDialog.OK_Button.Visible = True
            MeldungDialog.Button1.Visible = False
            MeldungDialog.Button2.Visible = False
            MeldungDialog.Button3.Visible = False
            MeldungDialog.ShowDialog()
            Return False
        ElseIf Spielerdaten(Reihe).Größe > MaxGröße Then
            'Information: Du bist zu groß für diese Attraktion!
            MeldungDialog.Text = "zu groß"
            MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/information.png")
            MeldungDialog.Label1.Text = "Du bist zu groß, um bei " & Punktname & " mitzufahren."
            MeldungDialog.Cancel_Button.Visible = False
            MeldungDialog.OK_Button.Visible = True
            MeldungDialog.Button1.Visible = False
            MeldungDialog.Button2.Visible = False
            MeldungDialog.Button3.Visible = False
            MeldungDialog.ShowDialog()
            Return False
        ElseIf Spielerdaten(Reihe).Alter < MinAlter Then
            'Information: Du bist zu jung für diese Attraktion!
            MeldungDialog.Text = "zu jung"
            MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/information.png")
            MeldungDialog.Label1.Text = "Du bist zu jung, um bei " & Punktname & " mitzufahren."
            MeldungDialog.Cancel_Button.Visible = False
            MeldungDialog.OK_Button.Visible = True
            MeldungDialog.Button1.Visible = False
            MeldungDialog.Button2.Visible = False
            MeldungDialog.Button3.Visible = False
            MeldungDialog.ShowDialog()
            Return False
        Else
            'Ankunftszeit setzten
            If Parkdaten.Zeit < Parkdaten.Zeit.Date.AddMinutes(ErsteFahrtMinute) Then
                ' Before the first ride of the day the queue starts at that time. For example,
                ' with ErsteFahrtMinute 600 at 09:15 the arrival is 10:00 and the message shows
                ' it. Otherwise arrival is now.
                Ankunft = Parkdaten.Zeit.Date.AddMinutes(ErsteFahrtMinute)
                Meldung = "Erste Fahrt: " & Ankunft & vbNewLine
            Else
                Ankunft = Parkdaten.Zeit
            End If
            'Wartezeit setzen
            Dim Punkt As Double
            Punkt = AttraktivitätAusAttraktionendaten(Punktname)
            ' Waits for all attractions are computed from the current hour and visitor count, not
            ' from the possibly later arrival time.
            WartezeitProAttraktion = BerechneWartezeiten(Attraktionendaten, Parkdaten.Besucherzahl, Parkdaten.Zeit.Hour, GlobaleAttraktivität)
            For Each Platz As Attraktion In Attraktionendaten
                ' Names match case-insensitively, and the first match wins.
                If Platz.Name.Equals(
                    Punktname, StringComparison.OrdinalIgnoreCase) Then
                    ausgewaehlteAttraktion = Platz
                    Exit For
                End If
            Next
            ' No matching attraction leaves Wartezeit at its default of 0, so the booking covers
            ' only the ride length.
            If ausgewaehlteAttraktion Is Nothing Then
                Meldung = Meldung & "Aktuelle Wartezeit: unbekannt" & vbNewLine
            Else
                Wartezeit = WartezeitProAttraktion(ausgewaehlteAttraktion)
                Meldung = Meldung & "Aktuelle Wartezeit: " & Wartezeit & " Min." & vbNewLine
            End If

            Meldung = Meldung & "Dauer: " & Dauer & " Min." & vbNewLine
            Meldung = Meldung & "Möchtest Du anstehen?"
            MeldungDialog.Text = "Attraktion besuchen: " & Punktname
            MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/frage.png")
            MeldungDialog.Label1.Text = Meldung
            MeldungDialog.Cancel_Button.Visible = False
            MeldungDialog.OK_Button.Visible = False
            MeldungDialog.Button1.Visible = False
            MeldungDialog.Button2.Visible = True
            MeldungDialog.Button3.Visible = True
            MeldungDialog.ShowDialog()
            If MeldungDialog.DialogResult = DialogResult.Yes Then
                ' Example: arrival 10:00, wait 25 and Dauer 5 give WartetBis 10:30.
                Spielerdaten(Reihe).WartetBis = Ankunft.AddMinutes(Wartezeit + Dauer)
                If Ausgang <> 0 Then
                    Spielerdaten(Reihe).Feld = Ausgang
                End If
                ' The result is already True here, so declining or watching the video does not
                ' change it.
                AttraktionBesuchen = True
                'Video anbieten, aber nur, wenn es eines gibt
                If Onride <> "" Then
                    MeldungDialog.Text = "Onride-Video anschauen"
                    MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/frage.png")
                    MeldungDialog.Label1.Text = "Es gibt ein Onride-Video zu dieser Attraktion. Möchtest du es dir anschauen?"
                    MeldungDialog.Cancel_Button.Visible = False
                    MeldungDialog.OK_Button.Visible = False
                    MeldungDialog.Button1.Visible = False
                    MeldungDialog.Button2.Visible = True
                    MeldungDialog.Button3.Visible = True
                    MeldungDialog.ShowDialog()
                    If MeldungDialog.DialogResult = DialogResult.Yes Then
                        Dim VideoFenster As New VideoFenster
                        VideoFenster.VideoUrl = Onride
                        VideoFenster.Text = Punktname
                        VideoFenster.ShowDialog()
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Offers the next performance from Zeiten, a string of two-character time codes, each decoded
    ''' to minutes after midnight. On Yes the player is booked until the show ends. Returns True
    ''' only when the player chooses to watch.
    ''' </summary>
    Public Function ShowBesuchen(Punktname As String, Dauer As Integer, Zeiten As String) As Boolean
        Dim Vorstellung As Boolean = False
        Dim Zeit As Integer
        Dim Uhrzeit As Date
        Dim Schauen As Boolean = False
        ' Scans the codes in string order and stops at the first time strictly after now. An
        ' odd-length string leaves a single-character last code.
        For Position = 1 To Len(Zeiten) Step 2
            Zeit = ZeichenAlsZahl(Mid(Zeiten, Position, 2))
            Uhrzeit = Parkdaten.Zeit.Date.AddMinutes(Zeit)
            If Uhrzeit > Parkdaten.Zeit Then
                Vorstellung = True
                MeldungDialog.Text = "Show besuchen: " & Punktname
                MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/frage.png")
                ' Characters 12 to 16 of the converted date are shown as the start. In a
                ' "dd.MM.yyyy HH:mm:ss" format, "05.07.2024 14:30:00" yields "14:30". Other date
                ' formats give a different slice.
                MeldungDialog.Label1.Text = "Nächste Show: " & Mid(Uhrzeit, 12, 5) & vbNewLine & "Dauer: " & Dauer & vbNewLine & "Möchtest Du auf den Showbeginn warten?"
                MeldungDialog.Cancel_Button.Visible = False
                MeldungDialog.OK_Button.Visible = False
                MeldungDialog.Button1.Visible = False
                MeldungDialog.Button2.Visible = True
                MeldungDialog.Button3.Visible = True
                MeldungDialog.ShowDialog()
                If MeldungDialog.DialogResult = DialogResult.Yes Then
                    ' The wait until the show starts counts as busy time as well: now 13:50, start
                    ' 14:30 and Dauer 20 give 14:50.
                    Spielerdaten(Reihe).WartetBis = Uhrzeit.AddMinutes(Dauer)

                    Schauen = True
                End If
                ' Leaves after the first later show even when it is declined, so later
                ' performances are not offered in the same call.
                Exit For
            End If
        Next
        'Es sind nach parkzeit keine Shows mehr in der Liste
        If Vorstellung = False Then
            ' Reached only when no code gives a time after now, including an empty Zeiten.
            MeldungDialog.Text = "Zu spät"
            MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/information.png")
            MeldungDialog.Label1.Text = "Heute findet keine Show mehr statt."
            MeldungDialog.Cancel_Button.Visible = False
            MeldungDialog.OK_Button.Visible = True
            MeldungDialog.Button1.Visible = False
            MeldungDialog.Button2.Visible = False
            MeldungDialog.Button3.Visible = False
            MeldungDialog.ShowDialog()
        End If
        Return Schauen
    End Function

    ''' <summary>
    ''' Offers a meal break, possibly restricted to guests of the point whose number is in
    ''' Bedingung. Returns True only when the player accepts.
    ''' </summary>
    Public Function GastronomieBesuchen(Punktname As String, Dauer As Integer, Bedingung As String) As Boolean
        Dim Punkt As String
        Dim PunktNr As Integer
        Ini.Pfad = My.Application.Info.DirectoryPath & "\data\park.ini"
        ' Val gives 0 for an empty or non-numeric Bedingung, which means no restriction. Any other
        ' number must appear in the player's Liste.
        PunktNr = Val(Bedingung)
        GastronomieBesuchen = False
        'Keine Bedingung
        If PunktNr = 0 OrElse IstPunktNrInListe(PunktNr, Spielerdaten(Reihe).Liste) Then
            MeldungDialog.Text = "Du besuchst: " & Punktname
            MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/frage.png")
            MeldungDialog.Label1.Text = "Dauer: " & Dauer & " Minuten" & vbNewLine & "Möchtest Du eine kulinarische Pause einlegen?"
            MeldungDialog.Cancel_Button.Visible = False
            MeldungDialog.OK_Button.Visible = False
            MeldungDialog.Button1.Visible = False
            MeldungDialog.Button2.Visible = True
            MeldungDialog.Button3.Visible = True
            MeldungDialog.ShowDialog()
            If MeldungDialog.DialogResult = DialogResult.Yes Then
                ' The meal starts now, with no queue: 12:10 plus Dauer 30 gives 12:40.
                Spielerdaten(Reihe).WartetBis = Parkdaten.Zeit.AddMinutes(Dauer)
                GastronomieBesuchen = True
            End If
        Else 'Hier braucht die Figur ein Zimmer im Hotel
            ' Looks up the required point's name only to word the refusal.
            Punkt = Ini.WertLesen("Zeichen" & PunktNr, "Name", "", 1024)
            MeldungDialog.Text = "Kein Hotelgast im " & Punkt
            MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/information.png")
            MeldungDialog.Label1.Text = "Um diese Gastronomie zu besuchen must du Gast im " & Punkt & " sein."
            MeldungDialog.Cancel_Button.Visible = False
            MeldungDialog.OK_Button.Visible = True
            MeldungDialog.Button1.Visible = False
            MeldungDialog.Button2.Visible = False
            MeldungDialog.Button3.Visible = False
            MeldungDialog.ShowDialog()
            GastronomieBesuchen = False
        End If

    End Function

    ''' <summary>
    ''' Lets a player with this hotel in their Liste sleep until the next day's opening hour. It
    ''' marks the player as in the hotel and inactive. Returns True when the stay is booked.
    ''' </summary>
    Public Function Übernachten(Punktname As String, PunktNr As Integer) As Boolean
        Dim Tag, StundenIndex, Stunden As Integer
        Dim Öffnungszeiten, Öffnungsstunden As String
        Dim Zeichen As Char
        Übernachten = False
        If IstPunktNrInListe(PunktNr, Spielerdaten(Reihe).Liste) = False Then
            MeldungDialog.Text = "Kein Hotelzimmer in " & Punktname & " reserviert."
            MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/information.png")
            MeldungDialog.Label1.Text = "Du hast keine Zimmerreservierung in diesem Hotel." & vbNewLine & _
                "Daher ist hier keine Übernachtung möglich."
            MeldungDialog.Cancel_Button.Visible = False
            MeldungDialog.OK_Button.Visible = True
            MeldungDialog.Button1.Visible = False
            MeldungDialog.Button2.Visible = False
            MeldungDialog.Button3.Visible = False
            MeldungDialog.ShowDialog()
        Else
            ' A longer Liste leads to a question first. At length 3 the stay is booked without
            ' asking.
            If Len(Spielerdaten(Reihe).Liste) > 3 Then
                MeldungDialog.Text = "Du besuchst: " & Punktname
                MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/frage.png")
                MeldungDialog.Label1.Text = "Du hast noch unbesuchte Orte in deiner Liste." & vbNewLine & _
                       "Möchtest Du trotzdem hier übernachten?"
                MeldungDialog.Cancel_Button.Visible = False
                MeldungDialog.OK_Button.Visible = False
                MeldungDialog.Button1.Visible = False
                MeldungDialog.Button2.Visible = True
                MeldungDialog.Button3.Visible = True
                MeldungDialog.ShowDialog()
            End If
            ' The Len = 3 case books the stay without a Yes from this dialog.
            If MeldungDialog.DialogResult = DialogResult.Yes Or Len(Spielerdaten(Reihe).Liste) = 3 Then
                ' Index of the next day in Öffnungszeiten, which holds one character per day of a
                ' leap year. In other years days after February 28 shift up by one: a night
                ' starting on March 1 gives 61 + 1 = 62, the position of March 2 in a 366-day
                ' year. A night starting on December 31 reads January 1, position 1.
                Tag = Parkdaten.Zeit.AddDays(1).DayOfYear
                If Tag > 59 And Date.IsLeapYear(Parkdaten.Zeit.AddDays(1).Year) = False Then
                    Tag = Tag + 1
                End If

                Ini.Pfad = My.Application.Info.DirectoryPath & "\data\park.ini"
                Öffnungszeiten = Ini.WertLesen("Basisdaten", "Öffnungszeiten", "", 1024)
                ' Tag selects the day's character. StundenIndex then chooses which "Zeit" key
                ' holds that day's hours.
                Zeichen = Mid(Öffnungszeiten, Tag, 1)
                StundenIndex = ZeichenAlsZahl(Zeichen)
                Öffnungsstunden = Ini.WertLesen("Basisdaten", "Zeit" & StundenIndex, "", 1024)
                ' Only the first character of the hours string is decoded, as the opening hour.
                Stunden = ZeichenAlsZahl(Mid(Öffnungsstunden, 1, 1))
                ' Midnight of today plus 24 + Stunden hours is the next day at the opening hour.
                ' For example, Stunden 9 gives 09:00 tomorrow, whatever the current time.
                Spielerdaten(Reihe).WartetBis = Parkdaten.Zeit.Date.AddHours(24 + Stunden)
                Übernachten = True
                Spielerdaten(Reihe).Hotel = True
                ' Hotel and Aktiv are set only on a booked stay, never on a refusal or decline.
                Spielerdaten(Reihe).Aktiv = False
            End If
        End If

    End Function

    ''' <summary>
    ''' Offers a visit to an event location whose duration comes from park.ini. On Yes the player is
    ''' booked for that long from now, and the function returns True.
    ''' </summary>
    Public Function EventBesuchen(PunktName As String, PunktNr As Integer) As Boolean
        Dim Dauer As Integer

        Ini.Pfad = My.Application.Info.DirectoryPath & "\data\park.ini"
        ' A missing Dauer key reads as "", which Val turns into 0. The visit then ends at the
        ' current time.
        Dauer = Val(Ini.WertLesen("Zeichen" & PunktNr, "Dauer", "", 1024))

        EventBesuchen = False

        MeldungDialog.Text = "Du besuchst: " & PunktName
        MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/frage.png")
        MeldungDialog.Label1.Text = "Dauer: " & Dauer & " Minuten" & vbNewLine & "Möchtest Du die Eventlocation besuchen?"
        MeldungDialog.Cancel_Button.Visible = False
        MeldungDialog.OK_Button.Visible = False
        MeldungDialog.Button1.Visible = False
        MeldungDialog.Button2.Visible = True
        MeldungDialog.Button3.Visible = True
        MeldungDialog.ShowDialog()
        ' A Liste of exactly one character books the visit even when the player declines.
        If MeldungDialog.DialogResult = DialogResult.Yes Or Len(Spielerdaten(Reihe).Liste) = 1 Then
            Spielerdaten(Reihe).WartetBis = Parkdaten.Zeit.AddMinutes(Dauer)
            EventBesuchen = True
        End If

    End Function

End Class
