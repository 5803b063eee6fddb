''' <summary>
''' Tests the module's park functions: whether the park is open, how many visitors arrive and leave,
''' show times, daylight, player colours, start worlds, number coding and the INI reader. The
''' opening-hours tests write a park.ini through MitDatei whose Öffnungszeiten value has one
''' character per calendar day, so the test chooses each day's code, and the shipped file is put
''' back afterwards. The other tests call the functions directly with fixed times and values.
''' </summary>
Public Class ParkTests
    ''' <summary>
    ''' A park.ini with nothing but the Öffnungszeiten key in [Basisdaten].
    ''' </summary>
    Private Shared Function ParkIni(öffnungszeiten As String) As String
        Return "[Basisdaten]" & vbCrLf & "Öffnungszeiten=" & öffnungszeiten & vbCrLf
    End Function

    <Fact>
    Public Sub IstParkOffen_ReadsTodaysSlot()
        ' With all 366 slots "#" the park is open on any day; with all "!" it is closed.
        MitDatei("park.ini", ParkIni(New String("#"c, 366)), Sub() Assert.True(IstParkOffen()))
        MitDatei("park.ini", ParkIni(New String("!"c, 366)), Sub() Assert.False(IstParkOffen()))
    End Sub

    <Fact>
    Public Sub BerechneBesucherAndrang_ComputesTheCrowdOfAnOpenDay()
        MitDatei("park.ini", ParkIni(New String("#"c, 366)),
            Sub()
                ' A Wednesday at 10:00: 2140000 / 298 · 0.8 (weekday) · 1.2 (23 °C) · 1.2 (10 km/h is
                ' force 2) arrive at 55% over 120 minutes; 10% of 1000 leave over 180 minutes.
                Assert.Equal(1037, BerechneBesucherAndrang(99, 23, 10, 50, 1000, #10/13/2027 10:00:00 AM#))
                ' Rain, heat, wind or fog make fewer come; before opening and after closing there is nobody.
                Assert.True(BerechneBesucherAndrang(32, 23, 10, 50, 1000, #10/13/2027 10:00:00 AM#) < 1037)
                ' Each of these calls changes just one argument of the baseline call that gives
                ' 1037.
                Assert.True(BerechneBesucherAndrang(99, 35, 10, 50, 1000, #10/13/2027 10:00:00 AM#) < 1037)
                Assert.True(BerechneBesucherAndrang(99, 23, 80, 50, 1000, #10/13/2027 10:00:00 AM#) < 1037)
                Assert.True(BerechneBesucherAndrang(99, 23, 10, 100, 1000, #10/13/2027 10:00:00 AM#) < 1037)
                ' 8:00 and 18:30 lie outside a "#" day's hours, so even with 1000 present the
                ' result is 0.
                Assert.Equal(0, BerechneBesucherAndrang(99, 23, 10, 50, 1000, #10/13/2027 8:00:00 AM#))
                Assert.Equal(0, BerechneBesucherAndrang(99, 23, 10, 50, 1000, #10/13/2027 6:30:00 PM#))
            End Sub)
    End Sub

    <Fact>
    Public Sub BerechneBesucherAndrang_ReadsTheLeapYearSlotAndTheHolidayCode()
        ' Slot 60 is February 29 (closed), slot 61 March 1 (holidays, "$").
        MitDatei("park.ini", ParkIni(New String("#"c, 59) & "!$" & New String("#"c, 305)),
            Sub()
                ' 2028 is a leap year, so its February 29 reads slot 60, the "!".
                Assert.Equal(0, BerechneBesucherAndrang(99, 23, 10, 50, 0, #2/29/2028 10:00:00 AM#))
                ' The day before 2 March in 2027 still reads slot 61, although 2027 has no
                ' February 29, so slots follow the calendar day.
                Assert.True(BerechneBesucherAndrang(99, 23, 10, 50, 0, #3/1/2027 10:00:00 AM#) > BerechneBesucherAndrang(99, 23, 10, 50, 0, #3/2/2027 10:00:00 AM#))
                Assert.Equal(BerechneBesucherAndrang(99, 23, 10, 50, 0, #3/1/2027 10:00:00 AM#), BerechneBesucherAndrang(99, 23, 10, 50, 0, #3/1/2028 10:00:00 AM#))
            End Sub)
    End Sub

    <Fact>
    Public Sub UpdateBesucher_AddsArrivalsAndTakesDeparturesWithinOpeningHours()
        ' Before 11: 55% of the day over 120 minutes arrive, 10% of those present leave over 180.
        Assert.Equal(1000 + 1200 * 0.55 / 120 - 1000 * 0.1 / 180, UpdateBesucher(1200, 1000, "#"c, #10/13/2027 10:00:00 AM#), 6)
        ' In the last hour 70% of those present leave over 60 minutes.
        Assert.Equal(600 + 1200 * 0.05 / 120 - 600 * 0.7 / 60, UpdateBesucher(1200, 600, "#"c, #10/13/2027 5:30:00 PM#), 6)
        ' Outside the opening hours the result is 0, not the 1000 present; a "%" day does not open
        ' before 11.
        Assert.Equal(0, UpdateBesucher(1200, 1000, "%"c, #10/13/2027 10:00:00 AM#))
        ' A "!" day is closed even at noon.
        Assert.Equal(0, UpdateBesucher(1200, 1000, "!"c, #10/13/2027 12:00:00 PM#))
    End Sub

    <Fact>
    Public Sub NächsteShow_TakesTheNextTimeOrTomorrowsFirst()
        Dim zeiten = Code(660) & Code(840) & Code(990)
        ' After 12:00 the next code is 840 (14:00); after 17:00 nothing is left, so the next day's
        ' first, 660, gives 11:00.
        Assert.Equal(#10/13/2027 2:00:00 PM#, NächsteShow(#10/13/2027 12:00:00 PM#, zeiten))
        Assert.Equal(#10/14/2027 11:00:00 AM#, NächsteShow(#10/13/2027 5:00:00 PM#, zeiten))
    End Sub

    <Fact>
    Public Sub Tageszeit_FollowsTheMonthsDaylight()
        Assert.Equal("Tag", Tageszeit(6, 22))
        Assert.Equal("Nacht", Tageszeit(12, 16))
        Assert.Equal("Nacht", Tageszeit(1, 7))
        Assert.Equal("Tag", Tageszeit(13, 3))
    End Sub

    <Fact>
    Public Sub Spielerfarbe_MapsEachChoiceToAColourThatFarbnummerKnows()
        Assert.Equal("Grau", Spielerfarbe(2, 1, Today, 130, ""))
        Assert.Equal("Beige", Spielerfarbe(3, 1, Today, 0, "F"))
        Assert.Equal("Blau", Spielerfarbe(5, 2, Today, 0, ""))
        Assert.Equal("Weiß", Spielerfarbe(5, 0, Today, 0, ""))
        ' Choice 1 derives the colour from the date: its OLE day number mod 14, plus 1, so always
        ' 1 to 14.
        Assert.Equal(Farbname(((#1/1/2000#).ToOADate() Mod 14) + 1), Spielerfarbe(1, 1, #1/1/2000#, 0, ""))
        For n = 1 To 15
            ' Farbname and Farbnummer are inverse on 1 to 15.
            Assert.Equal(n, Farbnummer(Farbname(n)))
        Next
        ' An unknown name gives a number that Farbname turns into an empty string.
        Assert.Equal("", Farbname(Farbnummer("Ocker")))
        Assert.InRange(Farbnummer(Spielerfarbe(4, 1, Today, 0, "")), 1, 15)
    End Sub

    <Fact>
    Public Sub ErmittleStartPosition_ReturnsTheChosenOrARandomWorld()
        ' The world name comes from the default NeuesSpielFenster's combo box.
        BrideNia.My.MyProject.Forms.NeuesSpielFenster.ComboBox3.SelectedItem = "China Town"
        Assert.Equal("China Town", ErmittleStartPosition(BrideNia.My.MyProject.Forms.NeuesSpielFenster.ComboBox3.SelectedItem.ToString()))
        ' "Zufällig" yields one of the three worlds.
        Assert.Contains(ErmittleStartPosition("Zufällig"), {"Berlin", "China Town", "Mystery"})
    End Sub

    <Fact>
    Public Sub Allgemein_CodesNumbersTimesAndText()
        Assert.Equal("!!##", ZahlAlsZeichen(215))
        Assert.Equal(215, ZeichenAlsZahl("!!##"))
        Assert.Equal(45000, ZeichenAlsZahl(ZahlAlsZeichen(45000)))
        ' Code keeps only characters 3 and 4, yet 45000 decodes the same, so its first two
        ' characters add nothing.
        Assert.Equal(45000, ZeichenAlsZahl(Code(45000)))
        Assert.Equal("00FF", ZahlAlsHex(255, 4))
        ' 3725 seconds are 1 hour, 2 minutes and 5 seconds.
        Assert.Equal("01:02:05", UhrzeitAusZahl(3725))
        Assert.Equal(3725, ZahlAusUhrzeit(1, 2, 5))
        Assert.Equal(5, WindGeschwindigkeitAlsWindstärke(36))
        ' The character codes are summed: 65 + 66 = 131.
        Assert.Equal(131, QuersummeAusZeichenkette("AB"))
        ' Positions are 1-based and inclusive: 2 to 2 removes the "a", 1 to 2 removes "Ha", and 4
        ' to 5 removes "lo".
        Assert.Equal("Hlo", ZeichenLöschen("Hallo", 2, 2))
        Assert.Equal("llo", ZeichenLöschen("Hallo", 1, 2))
        Assert.Equal("Hal", ZeichenLöschen("Hallo", 4, 5))
        For i = 1 To 20
            Assert.InRange(Zufallszahl(3, 5), 3, 5)
        Next
    End Sub

    <Fact>
    Public Sub IniDatei_ReadsAsWindowsDoes()
        ' The path is set before the file exists; the last read, after MitDatei has removed or
        ' restored test.ini, gives Lesefehler.
        Dim ini As New IniDatei With {.Pfad = Ordner & "test.ini"}
        MitDatei("test.ini", "[Zeichen1]" & vbCrLf & "Name=Alt" & vbCrLf & "[zeichen2]" & vbCrLf & "Zeiten=%4=;[]" & vbCrLf & "MinGröße=120" & vbCrLf,
            Sub()
                ' Section and key match in any case, and the value keeps "=", ";" and the
                ' brackets.
                Assert.Equal("%4=;[]", ini.WertLesen("ZEICHEN2", "zeiten", "", 1024))
                Assert.Equal("120", ini.WertLesen("Zeichen2", "MinGröße", "", 1024))
                ' A size of 2 cuts the value to two characters.
                Assert.Equal("%4", ini.WertLesen("Zeichen2", "Zeiten", "", 2))
                ' A missing key returns the default, here the number 255 as text.
                Assert.Equal("255", ini.WertLesen("Zeichen2", "MaxGröße", 255, 1024))
                Assert.Equal("", ini.WertLesen("Zeichen3", "Name", "", 1024))
            End Sub)
        Assert.Equal("Lesefehler", ini.WertLesen("Zeichen1", "Name", "", 1024))
    End Sub
End Class
