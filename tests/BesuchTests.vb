''' <summary>
''' The visits, on the shipped data\park.ini and data\felder.ini. 15 October 2027 is a "%" day
''' (11 to 20 o'clock); the player list holds two-character place codes.
''' </summary>
Public Class BesuchTests
    ''' <summary>
    ''' Code of 301, the number that GastronomieBesuchen and Übernachten receive for Hotel
    ''' Drachenburg below; hotel calls pass when the player's list holds it and are refused when it
    ''' does not.
    ''' </summary>
    Private Shared ReadOnly Hotel As String = Code(301)

    ''' <summary>
    ''' What a refused or declined ride says; the player keeps waiting for nothing.
    ''' </summary>
    Private Shared Function Abgelehnt(figur As Hauptfenster.tSpielerdaten, nr As Integer, knopf As String) As String
        ' Filled inside the callback that MitFenster runs, with each dialog as title|text.
        Dim gesagt As List(Of String) = Nothing
        MitFenster(#10/15/2027 11:00:00 AM#, figur,
            Sub(f)
                ' The ride is always "Bahn" with 5 minutes; only nr changes, and knopf answers the
                ' single dialog, which must end with False.
                gesagt = Antworten(Sub() Assert.False(f.AttraktionBesuchen("Bahn", 5, nr)), knopf)
                ' A refused or declined ride leaves WartetBis at Date.MinValue, the value of a
                ' fresh player from Spieler.
                Assert.Equal(Date.MinValue, Spieler(f).WartetBis)
            End Sub)
        ' Only the first text is needed; Antworten has already asserted that exactly one dialog
        ' appeared.
        Return gesagt(0)
    End Function

    <Fact>
    Public Sub AttraktionBesuchen_ChecksSizeAndAgeAndMayBeDeclined()
        ' Each case changes one value of the default player (150 tall, age 30), so the refusal
        ' names that value; the last passes every check and is declined with Nein at the
        ' confirmation.
        Assert.StartsWith("zu klein|", Abgelehnt(Spieler(größe:=119), 101, "OK"))
        Assert.StartsWith("zu groß|", Abgelehnt(Spieler(größe:=196), 102, "OK"))
        Assert.StartsWith("zu jung|", Abgelehnt(Spieler(alter:=7), 101, "OK"))
        Assert.StartsWith("Attraktion besuchen: Bahn|", Abgelehnt(Spieler(), 104, "Nein"))
    End Sub

    <Fact>
    Public Sub AttraktionBesuchen_QueuesFromTheFirstRideWithTheCurrentWaitAndLeavesByTheExit()
        ' The player arrives at 9:30 with 20000 visitors set, and is 130 tall and 6 years old.
        MitFenster(#10/15/2027 9:30:00 AM#, Spieler(größe:=130, alter:=6),
            Sub(f)
                Dim karussell = CType(Lies(f, "Attraktionendaten"), List(Of Attraktion)).Find(Function(a) a.Name = "Drachenkarussell")
                ' The expected wait comes from the same method with 20000 visitors, hour 9 and a
                ' fresh Attraktivität, looked up for the carousel.
                Dim wartezeit = f.BerechneWartezeiten(CType(Lies(f, "Attraktionendaten"), List(Of Attraktion)), 20000, 9, New Attraktivität)(karussell)
                ' A zero wait would make the queue end equal the first ride and hide a wrong start
                ' time.
                Assert.True(wartezeit > 0)
                Dim gesagt = Antworten(Sub() Assert.True(f.AttraktionBesuchen("Drachenkarussell", 5, 103)), "Ja")
                ' The first ride is 10:00, not the arrival at 9:30, so the wait starts from there.
                Assert.Contains("Erste Fahrt: " & CStr(#10/15/2027 10:00:00 AM#) & vbNewLine & "Aktuelle Wartezeit: " & wartezeit & " Min.", gesagt(0))
                ' Worked: 10:00 plus the wait plus the 5 minutes passed in; a 25-minute wait gives
                ' 10:30.
                Assert.Equal(#10/15/2027 10:00:00 AM#.AddMinutes(wartezeit + 5), Spieler(f).WartetBis)
                ' Afterwards the player stands on field 12 instead of the starting field 0.
                Assert.Equal(12, Spieler(f).Feld)
            End Sub, besucher:=20000)
    End Sub

    <Fact>
    Public Sub AttraktionBesuchen_OffersTheOnrideVideo()
        Dim video As String = ""
        ' VideoFenster is no MeldungDialog, so Antworten cannot answer it; this timer runs on the
        ' UI thread during the dialogs and closes it.
        Dim uhr As New Timer With {.Interval = 200}
        AddHandler uhr.Tick, Sub()
                                 ' ToList copies OpenForms first, because closing a form changes
                                 ' the collection being enumerated.
                                 For Each fenster In Application.OpenForms.OfType(Of VideoFenster)().ToList()
                                     ' Title and URL are kept so they can be checked after the
                                     ' window is gone.
                                     video = fenster.Text & " " & fenster.VideoUrl
                                     fenster.Close()
                                 Next
                             End Sub
        uhr.Start()
        MitFenster(#10/15/2027 11:00:00 AM#, Spieler(),
            Sub(f)
                ' Two dialogs: Ja to the ride, then Ja to the video offer, which opens
                ' VideoFenster.
                Dim gesagt = Antworten(Sub() Assert.True(f.AttraktionBesuchen("Drachenflug", 4, 101)), "Ja", "Ja")
                Assert.StartsWith("Onride-Video anschauen|", gesagt(1))
            End Sub)
        ' Stopped once MitFenster returns, so later tests keep their video windows.
        uhr.Stop()
        Assert.Equal("Drachenflug https://www.spiele.example/onride/drachenflug", video)
    End Sub

    <Fact>
    Public Sub ShowBesuchen_OffersTheNextShowOfTheDay()
        ' Minutes after midnight as codes: the results below show 660, 840 and 990 as 11:00, 14:00
        ' and 16:30.
        Dim zeiten = Code(660) & Code(840) & Code(990)
        MitFenster(#10/15/2027 11:30:00 AM#, Spieler(),
            Sub(f)
                Dim gesagt = Antworten(Sub() Assert.True(f.ShowBesuchen("Piratenshow", 30, zeiten)), "Ja")
                Assert.StartsWith("Show besuchen: Piratenshow|Nächste Show: 14:00", gesagt(0))
                ' At 11:30 the 11:00 show is over, so the next is 14:00, and 30 minutes of show
                ' give 14:30.
                Assert.Equal(#10/15/2027 2:30:00 PM#, Spieler(f).WartetBis)
            End Sub)
        ' At 17:00 the last time, 16:30, is past; NächsteShow alone would give the next day's
        ' 11:00, but the visit is refused.
        MitFenster(#10/15/2027 5:00:00 PM#, Spieler(),
            Sub(f) Assert.Equal("Zu spät|Heute findet keine Show mehr statt.", Antworten(Sub() Assert.False(f.ShowBesuchen("Piratenshow", 30, zeiten)), "OK")(0)))
    End Sub

    <Fact>
    Public Sub GastronomieBesuchen_WantsAHotelGuestWhereTheHotelIsTheCondition()
        ' The condition "301" names the hotel; a list without its code gets the Kein Hotelgast
        ' message.
        MitFenster(#10/15/2027 12:00:00 PM#, Spieler(liste:="$×"),
            Sub(f) Assert.StartsWith("Kein Hotelgast im Hotel Drachenburg|", Antworten(Sub() Assert.False(f.GastronomieBesuchen("Burgschänke", 45, "301")), "OK")(0)))
        ' The same list with Hotel appended passes, and the 45-minute meal runs from 12:00 to
        ' 12:45.
        MitFenster(#10/15/2027 12:00:00 PM#, Spieler(liste:="$×" & Hotel),
            Sub(f)
                Antworten(Sub() Assert.True(f.GastronomieBesuchen("Burgschänke", 45, "301")), "Ja")
                Assert.Equal(#10/15/2027 12:45:00 PM#, Spieler(f).WartetBis)
            End Sub)
        ' Condition "0" asks for no hotel, so the empty default list is accepted.
        MitFenster(#10/15/2027 12:00:00 PM#, Spieler(),
            Sub(f) Assert.StartsWith("Du besuchst: Imbiss|", Antworten(Sub() Assert.True(f.GastronomieBesuchen("Imbiss", 10, "0")), "Ja")(0)))
    End Sub

    <Fact>
    Public Sub Übernachten_EndsTheDayInAHotelOfTheListUntilTomorrowsOpening()
        MitFenster(#10/15/2027 7:00:00 PM#, Spieler(liste:="$×E"),
            Sub(f) Assert.StartsWith("Kein Hotelzimmer in Hotel Drachenburg reserviert.|", Antworten(Sub() Assert.False(f.Übernachten("Hotel Drachenburg", 301)), "OK")(0)))
        ' With a list of three characters the stay is taken without asking; the 16th opens at 11.
        MitFenster(#10/15/2027 7:00:00 PM#, Spieler(liste:=Hotel & "E"),
            Sub(f)
                ' No buttons are given, so Antworten asserts that no dialog appears at all.
                Antworten(Sub() Assert.True(f.Übernachten("Hotel Drachenburg", 301)))
                Assert.Equal(#10/16/2027 11:00:00 AM#, Spieler(f).WartetBis)
                Assert.True(Spieler(f).Hotel)
                Assert.False(Spieler(f).Aktiv)
            End Sub)
        ' 30 June 2027 is a "#" day, 1 July in the holidays ("$", from 9 o'clock).
        MitFenster(#6/30/2027 7:00:00 PM#, Spieler(liste:=Hotel & "$×E"),
            Sub(f)
                ' With the longer list a confirmation appears; WartetBis follows the next day's
                ' "$" code (9 o'clock), not today's "#".
                Antworten(Sub() Assert.True(f.Übernachten("Hotel Drachenburg", 301)), "Ja")
                Assert.Equal(#7/1/2027 9:00:00 AM#, Spieler(f).WartetBis)
            End Sub)
    End Sub

    <Fact>
    Public Sub EventBesuchen_TakesItsDauerFromTheParkData()
        MitFenster(#10/15/2027 12:00:00 PM#, Spieler(liste:="$×E"),
            Sub(f)
                ' Dauer 90 is no argument here, so 12:00 plus 90 minutes gives 13:30 only if it is
                ' read from the park data.
                Assert.StartsWith("Du besuchst: Festhalle|Dauer: 90 Minuten", Antworten(Sub() Assert.True(f.EventBesuchen("Festhalle", 401)), "Ja")(0))
                Assert.Equal(#10/15/2027 1:30:00 PM#, Spieler(f).WartetBis)
            End Sub)
        ' Declining with Nein makes the visit return False.
        MitFenster(#10/15/2027 12:00:00 PM#, Spieler(liste:="$×E"),
            Sub(f) Antworten(Sub() Assert.False(f.EventBesuchen("Festhalle", 401)), "Nein"))
    End Sub

    <Fact>
    Public Sub ParkEinrichtungBesuchen_ClosesAt16OnSuchFieldsAndMayEndTheDay()
        ' At exactly 16:00 the facility on field 5 already counts as closed.
        MitFenster(#10/15/2027 4:00:00 PM#, Spieler(feld:=5),
            Sub(f) Assert.Equal("Zu spät|Diese Parkeinrichtung hat schon geschlossen.", Antworten(Sub() Assert.False(f.ParkEinrichtungBesuchen("Fundbüro", 10, 502)), "OK")(0)))
        MitFenster(#10/15/2027 3:00:00 PM#, Spieler(feld:=5),
            Sub(f)
                ' At 15:00 the 10-minute visit is allowed; its one dialog is answered OK, and
                ' WartetBis becomes 15:10.
                Antworten(Sub() Assert.True(f.ParkEinrichtungBesuchen("Fundbüro", 10, 502)), "OK")
                Assert.Equal(#10/15/2027 3:10:00 PM#, Spieler(f).WartetBis)
            End Sub)
        MitFenster(#10/15/2027 5:00:00 PM#, Spieler(),
            Sub(f)
                ' The park exit on the default field 0 is still open at 17:00, and visiting it
                ' makes the player inactive.
                Assert.StartsWith("Du besuchst: Parkausgang|", Antworten(Sub() Assert.True(f.ParkEinrichtungBesuchen("Parkausgang", 15, 501)), "Ja")(0))
                Assert.False(Spieler(f).Aktiv)
                Assert.Equal(#10/15/2027 5:15:00 PM#, Spieler(f).WartetBis)
            End Sub)
    End Sub

    <Fact>
    Public Sub AufDemBusWarten_WaitsForTheNextDepartureUntilTheLastBus()
        ' Buses leave every 30 minutes from 9:30 to 19:30.
        MitFenster(#10/15/2027 10:10:00 AM#, Spieler(),
            Sub(f)
                ' At 10:10 the next bus is 10:30; the message warns of places not yet visited.
                Assert.StartsWith("Warten auf dem Bus|Du hast noch unbesuchte Orte", Antworten(Sub() Assert.True(f.AufDemBusWarten(601)), "Ja")(0))
                Assert.Equal(#10/15/2027 10:30:00 AM#, Spieler(f).WartetBis)
            End Sub)
        MitFenster(#10/15/2027 7:30:00 PM#, Spieler(liste:=Hotel),
            Sub(f)
                ' 19:30 is the last departure and still offered; answering Nein returns False and
                ' leaves WartetBis unset.
                Assert.StartsWith("Warten auf dem Bus|Der nächste Bus kommt am: " & CStr(#10/15/2027 7:30:00 PM#), Antworten(Sub() Assert.False(f.AufDemBusWarten(601)), "Nein")(0))
                Assert.Equal(Date.MinValue, Spieler(f).WartetBis)
            End Sub)
        ' One minute after the last bus there is no offer at all.
        MitFenster(#10/15/2027 7:31:00 PM#, Spieler(),
            Sub(f) Assert.Equal("Zu spät|Der letzte Bus ist bereits abgefahren.", Antworten(Sub() Assert.False(f.AufDemBusWarten(601)), "OK")(0)))
        MitFenster(#10/15/2027 10:10:00 AM#, Spieler(),
            Sub(f)
                ' Number 602 returns False even after Ja, yet it still ends the player's turn and
                ' waits to 10:30.
                Antworten(Sub() Assert.False(f.AufDemBusWarten(602)), "Ja")
                Assert.False(Spieler(f).Aktiv)
                Assert.Equal(#10/15/2027 10:30:00 AM#, Spieler(f).WartetBis)
            End Sub)
    End Sub
End Class
