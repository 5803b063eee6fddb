''' <summary>
''' Holds the park simulation's rules as lookups and formulas, plus the activation check and
''' player-setup helpers. Park data comes from data\park.ini, whose Öffnungszeiten string holds one
''' code character per day of a 366-day year. ÖffnungsCode and IstParkOffen read that string, and
''' the opening, closing and holiday helpers turn a code into times and a factor.
''' BerechneBesucherAndrang and UpdateBesucher chain these steps: day code, then daily demand times
''' every factor, then the opening-window check, then per-minute arrivals minus departures added to
''' the current crowd. The only shared state is the IniDatei in Ini, whose Pfad each reading method
''' sets itself before reading.
''' </summary>
Module Spiellogik

    ''' <summary>
    ''' Every INI read in the module shares this object, and each caller overwrites its Pfad, so a
    ''' method must set the path before calling WertLesen rather than rely on an earlier call.
    ''' </summary>
    Dim Ini As New IniDatei
    ''' <summary>
    ''' BerechneBesucherAndrang divides this yearly total by 298 to get the daily base before any
    ''' factor is applied.
    ''' </summary>
    Private Const JahresBesucher As Double = 2140000

    Public Function IstFreigeschaltet() As Boolean
        Dim Benutzer As String
        Dim Serie As String
        Dim KaufDatum As String
        Dim Code As String

        ' The activation file sits in the data folder beside the executable and is named after the
        ' application title.
        Ini.Pfad = My.Application.Info.DirectoryPath & "\data\" & My.Application.Info.Title & ".ini"
        Benutzer = Ini.WertLesen("Aktivierung", "Benutzer", "", 1024)
        Serie = Ini.WertLesen("Aktivierung", "Serie", "", 1024)
        KaufDatum = Ini.WertLesen("Aktivierung", "Datum", "", 1024)
        ' A missing date or the Lesefehler marker falls back to today's date, so the string
        ' checked below then contains today's date.
        If KaufDatum = "" Or KaufDatum = "Lesefehler" Then KaufDatum = Now.Date
        Code = Ini.WertLesen("Aktivierung", "Code", "", 1024)

        ' Title, user, serial and date are concatenated in this order into one string; the result
        ' is whatever PasswortOK decides for that string, the stored code and the date.
        Return FreischaltFenster.PasswortOK(My.Application.Info.Title & Benutzer & Serie & KaufDatum, Code, KaufDatum)

    End Function

    Public Function IstParkOffen() As Boolean
        Dim Tag As Integer
        Dim Öffnungszeiten As String
        Dim Code As Char

        Ini.Pfad = My.Application.Info.DirectoryPath & "\data\park.ini"
        Tag = Now.DayOfYear
        ' In non-leap years, days from March on shift by one so that each calendar date keeps one
        ' fixed position in the 366-character string: 1 March is day 60 in 2023 and becomes 61,
        ' its position in a leap year, which leaves 60 for 29 February.
        If Tag > 59 And Not DateTime.IsLeapYear(Now.Year) Then Tag += 1
        Öffnungszeiten = Ini.WertLesen("Basisdaten", "Öffnungszeiten", "", 1024)
        Code = Mid(Öffnungszeiten, Tag, 1)

        ' Only the character "!" marks a closed day; every other code counts as open, including
        ' codes that the time helpers don't know.
        Return Not Code = "!"

    End Function

    ''' <summary>
    ''' Advances the crowd by one per-minute step: the daily demand for the day code, weekday and
    ''' weather is spread over the time windows of BerechneAnkunft, and the departures from
    ''' BerechneAbgang are subtracted from the current count.
    ''' </summary>
    Public Function BerechneBesucherAndrang(ByVal AktuellesWetterCode As Integer,
                                            ByVal AktuelleTemperatur As Integer,
                                            ByVal AktuellerWind As Integer, ByVal AktuelleFeuchtigkeit As Integer,
                                            ByVal AktuelleBesucherImPark As Integer, ByVal Parkzeit As DateTime) As Integer

        Dim Tag As Integer
        Dim FerienCode As Char
        Dim ÖffnungsZeit As DateTime
        Dim SchließZeit As DateTime
        Dim MinutenSeitÖffnung As Integer
        Dim TagesBesucherBasiswert As Double
        Dim TagesBesucherMitFaktoren As Double
        Dim StündlicheAnkunft As Double
        Dim StündlicherAbgang As Double
        Dim AktuelleBesucherzahl As Integer

        Tag = Parkzeit.DayOfYear
        ' Same leap-year shift as in IstParkOffen, so the code is read for the same calendar date.
        If Tag > 59 And Not DateTime.IsLeapYear(Parkzeit.Year) Then Tag += 1
        FerienCode = ÖffnungsCode(Tag)
        ' Closed days return 0 before any factor is computed.
        If FerienCode = "!"c Then Return 0

        TagesBesucherBasiswert = JahresBesucher / 298

        ' The factors multiply. A Saturday (1.4) in the holidays (1.5) gives 7181.2 * 2.1 ≈ 15080
        ' before weather, temperature, wind and humidity are applied.
        TagesBesucherMitFaktoren = TagesBesucherBasiswert * HoleWochentagsFaktor(Parkzeit.DayOfWeek) * HoleFerienFaktor(FerienCode) *
                               HoleWetterFaktor(AktuellesWetterCode) * HoleTemperaturFaktor(AktuelleTemperatur) *
                               HoleWindFaktor(WindGeschwindigkeitAlsWindstärke(AktuellerWind)) * HoleFeuchtigkeitsFaktor(AktuelleFeuchtigkeit)

        ÖffnungsZeit = HoleÖffnungszeit(FerienCode, Parkzeit)
        SchließZeit = HoleSchließzeit(FerienCode, Parkzeit)
        MinutenSeitÖffnung = CInt((Parkzeit - ÖffnungsZeit).TotalMinutes)
        ' Before opening or after closing the result is 0. A code without times gets
        ' DateTime.MinValue as its closing time, which every Parkzeit exceeds, so such days also
        ' return 0.
        If MinutenSeitÖffnung < 0 Or Parkzeit > SchließZeit Then Return 0

        StündlicheAnkunft = BerechneAnkunft(TagesBesucherMitFaktoren, Parkzeit)
        StündlicherAbgang = BerechneAbgang(AktuelleBesucherImPark, Parkzeit, SchließZeit)
        ' CInt rounds to the nearest integer, with halves going to the even number. Example: 1000
        ' guests at 10:00 with 15080 daily visitors gives 1000 + 15080 * 0.55 / 120 (≈69.1) − 1000
        ' * 0.1 / 180 (≈0.56) ≈ 1068.6, returned as 1069.
        AktuelleBesucherzahl = CInt(AktuelleBesucherImPark + StündlicheAnkunft - StündlicherAbgang)

        Return AktuelleBesucherzahl

    End Function

    ''' <summary>
    ''' Reads the park.ini code string afresh on each call and returns the character at 1-based
    ''' position Tag; callers pass Tag after the leap-year shift.
    ''' </summary>
    Public Function ÖffnungsCode(ByVal Tag As Integer) As Char
        Dim Öffnungszeiten As String

        Ini.Pfad = My.Application.Info.DirectoryPath & "\data\park.ini"
        Öffnungszeiten = Ini.WertLesen("Basisdaten", "Öffnungszeiten", "", 1024)
        Return Mid(Öffnungszeiten, Tag, 1)

    End Function

    ''' <summary>
    ''' Codes # and $ open at 9:00 and % and &amp; at 11:00 on the date of parkzeit; any other code
    ''' gives DateTime.MinValue, which UpdateBesucher treats as closed.
    ''' </summary>
    Public Function HoleÖffnungszeit(ByVal Code As Char, ByVal parkzeit As DateTime) As DateTime

        Select Case Code
            Case "#"c, "$"c
                Return parkzeit.Date.AddHours(9)
            Case "%"c, "&"c
                Return parkzeit.Date.AddHours(11)
            Case Else
                Return DateTime.MinValue
        End Select

    End Function

    ''' <summary>
    ''' Closing hours per code: # and &amp; at 18:00, $ at 19:00, % at 20:00. Unknown codes yield
    ''' DateTime.MinValue, so the after-closing checks of the callers reject every time.
    ''' </summary>
    Public Function HoleSchließzeit(ByVal Code As Char, ByVal Parkzeit As DateTime) As DateTime

        Select Case Code
            Case "#"c
                Return Parkzeit.Date.AddHours(18)
            Case "$"c
                Return Parkzeit.Date.AddHours(19)
            Case "%"c
                Return Parkzeit.Date.AddHours(20)
            Case "&"c
                Return Parkzeit.Date.AddHours(18)
            Case Else
                Return DateTime.MinValue
        End Select

    End Function

    ''' <summary>
    ''' Friday and the Case Else arm both give the neutral 1.0; weekends raise demand and Monday to
    ''' Thursday lower it.
    ''' </summary>
    Public Function HoleWochentagsFaktor(ByVal Tag As DayOfWeek) As Double

        Select Case Tag
            Case DayOfWeek.Monday, DayOfWeek.Tuesday, DayOfWeek.Wednesday, DayOfWeek.Thursday
                Return 0.8
            Case DayOfWeek.Friday
                Return 1.0
            Case DayOfWeek.Saturday
                Return 1.4
            Case DayOfWeek.Sunday
                Return 1.3
            Case Else
                Return 1.0
        End Select

    End Function

    ''' <summary>
    ''' Only the code $ raises demand, by half; every other code, including closed or unknown ones,
    ''' leaves it unchanged.
    ''' </summary>
    Public Function HoleFerienFaktor(ByVal code As Char) As Double

        If code = "$" Then
            Return 1.5
        Else
            Return 1.0
        End If

    End Function

    ''' <summary>
    ''' Code 0 is the only value above 1.0; the listed codes scale demand down to as low as 0.2 for
    ''' 32, and any unlisted code falls through to the neutral 1.0 below.
    ''' </summary>
    Public Function HoleWetterFaktor(ByVal WetterCode As Integer) As Double

        Select Case WetterCode
            Case 0
                Return 1.2
            Case 1
                Return 0.8
            Case 2
                Return 0.7
            Case 10
                Return 0.9
            Case 11
                Return 0.75
            Case 12
                Return 0.6
            Case 20
                Return 0.95
            Case 21
                Return 0.85
            Case 22
                Return 0.7
            Case 30
                Return 0.8
            Case 31
                Return 0.5
            Case 32
                Return 0.2
            Case 40
                Return 0.9
            Case 41
                Return 0.75
            Case 42
                Return 0.5
        End Select

        Return 1.0

    End Function

    Public Function HoleTemperaturFaktor(ByVal Temperatur As Integer) As Double

        ' Bell curve peaking at 1.2 for 23 degrees: ten degrees away (13 or 33) it drops to 1.2 *
        ' e^-1 ≈ 0.44, and twenty away to about 0.02.
        Return 1.2 * Math.Exp(-((Temperatur - 23) ^ 2) / 100)

    End Function

    Public Function HoleWindFaktor(ByVal Windstärke As Integer)

        ' Bell curve peaking at 1.2 for strength 2: five steps away, at 7, it is 1.2 * e^-1 ≈
        ' 0.44.
        Return 1.2 * Math.Exp(-((Windstärke - 2) ^ 2) / 25)

    End Function

    Public Function HoleFeuchtigkeitsFaktor(ByVal Feuchte As Integer)

        ' Up to 85 the result is 1. Above 85, the share (Feuchte − 85) / 15 of the NebelFaktor
        ' reduction applies: 95 gives 1 − (10/15) * 0.15 = 0.9, and 100 gives 1 − 1 * 0.3 = 0.7,
        ' equal to NebelFaktor there.
        Return 1 - Math.Max(0, (Feuchte - 85) / 15) * (1 - NebelFaktor(Feuchte))

    End Function

    ''' <summary>
    ''' Each window's share of the daily visitors is divided by that window's length in minutes,
    ''' giving arrivals per minute. Only the hour is used, and hours before opening also fall into
    ''' the first window, so callers check the opening time first.
    ''' </summary>
    Public Function BerechneAnkunft(ByVal TagesBesucher As Double, ByVal Zeitpunkt As DateTime) As Double

        Select Case Zeitpunkt.Hour
            Case < 11
                Return (TagesBesucher * 0.55) / 120 ' Vormittag bis 11 Uhr
            Case < 14
                Return (TagesBesucher * 0.3) / 180 ' Mittag von 11 bis 14 Uhr
            Case < 16
                Return (TagesBesucher * 0.1) / 120 ' Nachmittag von 14 bis 16 Uhr
            Case Else
                Return (TagesBesucher * 0.05) / 120 ' Nach 16 Uhr
        End Select

    End Function

    ''' <summary>
    ''' Returns departures per minute as a share of the current crowd: 10% spread over 180 minutes
    ''' before 15:00, 20% over 120 minutes until 17:00, then nothing until the last hour before
    ''' closing.
    ''' </summary>
    Public Function BerechneAbgang(ByVal AktuellImPark As Integer, ByVal Zeitpunkt As DateTime, ByVal Schließzeit As DateTime) As Double

        Dim MinutenBisSchließzeit As Integer

        MinutenBisSchließzeit = CInt((Schließzeit - Zeitpunkt).TotalMinutes)

        Select Case Zeitpunkt.Hour
            Case < 15
                Return (AktuellImPark * 0.1) / 180 ' Vormittag bis 15 Uhr
            Case < 17
                Return (AktuellImPark * 0.2) / 120 ' Von 15 bis 17 Uhr
            Case Else
                ' From 17:00 on, only the final 60 minutes empty the park. With closing at 18:00
                ' and 1000 guests, 17:30 gives 1000 * 0.7 / 60 ≈ 11.7 per minute. With closing at
                ' 20:00, hours 17 and 18 give 0, and at 19:00 exactly 60 minutes remain, so the
                ' departures start.
                If MinutenBisSchließzeit > 60 Then
                    Return 0 ' Nach 17 Uhr
                Else
                    Return (AktuellImPark * 0.7) / 60 ' Schließzeit naht (< 1 Stunde)
                End If
        End Select

    End Function

    ''' <summary>
    ''' Performs the same step as the end of BerechneBesucherAndrang, but the caller supplies the
    ''' daily demand and day code, nothing is rounded and the crowd is a Double, so fractions carry
    ''' over between calls.
    ''' </summary>
    Public Function UpdateBesucher(ByVal TagesBesucher As Double, ByVal AktuellImPark As Double,
                                   ByVal Code As Char, ByVal Parkzeit As DateTime) As Double

        Dim Öffnungszeit As DateTime
        Dim SchließZeit As DateTime

        Öffnungszeit = HoleÖffnungszeit(Code, Parkzeit)
        SchließZeit = HoleSchließzeit(Code, Parkzeit)

        ' Nothing compared with a DateTime is DateTime.MinValue, the value HoleÖffnungszeit gives
        ' for codes without times, so such days return 0 here.
        If Öffnungszeit = Nothing Then Return 0
        Select Case Parkzeit
            ' The exact opening and closing instants are not rejected and still compute a step.
            Case < Öffnungszeit, > SchließZeit
                Return 0
        End Select

        Dim Ankunft = BerechneAnkunft(TagesBesucher, Parkzeit)
        Dim Abgang = BerechneAbgang(AktuellImPark, Parkzeit, SchließZeit)
        ' AktuellImPark is rounded to an Integer when passed to BerechneAbgang, while the returned
        ' sum keeps the unrounded value.
        Return AktuellImPark + Ankunft - Abgang

    End Function

    ''' <summary>
    ''' The ranges stop at 100; values of 85 and below, or above 100, give 1.0, meaning no fog
    ''' reduction.
    ''' </summary>
    Public Function NebelFaktor(ByVal Feuchte As Integer) As Double
        Select Case Feuchte
            Case 86 To 90
                Return 0.95
            Case 91 To 95
                Return 0.85
            Case 96 To 100
                Return 0.7
            Case Else
                Return 1.0
        End Select


    End Function

    ''' <summary>
    ''' Each selection rule reduces its input to a number by Mod 14 and then picks one of the first
    ''' 14 names in Farbname order, so the chosen color's Farbnummer is Nummer + 1.
    ''' </summary>
    Public Function Spielerfarbe(ByVal Auswahl As Integer, ByVal SpielerNr As Integer, ByVal SpielerDatum As Date,
                                 ByVal SpielerGröße As Byte, ByVal SpielerName As String) As String

        Dim Nummer As Integer
        Dim Summe As Integer
        Dim Buchstabe As Integer

        Select Case Auswahl
            Case 1    ' Geburtsdatum
                ' Int floors the OLE date serial, so only the calendar day counts.
                Nummer = Int(SpielerDatum.ToOADate) Mod 14
            Case 2    ' Größe
                Nummer = SpielerGröße Mod 14
            Case 3    ' Name
                Summe = 0
                For Buchstabe = 1 To Len(SpielerName)
                    Summe += AscW(Mid(SpielerName, Buchstabe, 1))
                Next
                ' Sums the UTF-16 code units: "Al" gives 65 + 108 = 173, and 173 Mod 14 = 5, which
                ' is "Grün".
                Nummer = Summe Mod 14
            Case 4    ' Zufall
                Nummer = Zufallszahl(0, 14)
            Case Else ' Reihenfolge
                ' Player 1 gets "Beige", and player 15 starts over at "Beige".
                Nummer = (SpielerNr - 1) Mod 14
        End Select

        Select Case Nummer
            Case 0
                Return "Beige"
            Case 1
                Return "Blau"
            Case 2
                Return "Braun"
            Case 3
                Return "Gelb"
            Case 4
                Return "Grau"
            Case 5
                Return "Grün"
            Case 6
                Return "Lila"
            Case 7
                Return "Magenta"
            Case 8
                Return "Orange"
            Case 9
                Return "Pink"
            Case 10
                Return "Rosa"
            Case 11
                Return "Rot"
            Case 12
                Return "Schwarz"
            Case 13
                Return "Türkis"
            ' Weiß is reached only when Nummer lies outside 0 to 13, such as a negative remainder:
            ' SpielerNr 0 gives (0 − 1) Mod 14 = −1.
            Case Else
                Return "Weiß"
        End Select

    End Function

    Public Function ErmittleStartPosition(ByVal Auswahl As String) As String

        Dim Welt As Integer

        Select Case Auswahl
            Case "Zufällig"
                Welt = Zufallszahl(1, 3)
                ' Any result of Zufallszahl other than 1 or 2 becomes Mystery.
                Select Case Welt
                    Case 1
                        Return "Berlin"
                    Case 2
                        Return "China Town"
                    Case Else
                        Return "Mystery"
                End Select

            Case Else
                ' Every other Auswahl reads the start world from the new-game form's selection
                ' rather than from Auswahl itself, so an item is expected to be selected there.
                Return NeuesSpielFenster.ComboBox3.SelectedItem.ToString
        End Select

    End Function

    ''' <summary>
    ''' CodierteZeiten is a run of two-character entries, each decoded by ZeichenAlsZahl into
    ''' minutes after midnight.
    ''' </summary>
    Public Function NächsteShow(ByVal AktuelleZeit As DateTime, ByVal CodierteZeiten As String) As DateTime

        Dim Minuten As Integer
        Dim Zeitpunkt As DateTime
        Dim UhrzeitGefunden As Boolean
        Dim Position As Integer

        UhrzeitGefunden = False
        For Position = 1 To Len(CodierteZeiten) Step 2
            Minuten = ZeichenAlsZahl(Mid(CodierteZeiten, Position, 2))
            ' Int of the OLE date is the current day's midnight, and adding minutes / 1440 gives
            ' that entry's time today; 900, for example, gives 15:00.
            Zeitpunkt = DateTime.FromOADate(Int(AktuelleZeit.ToOADate) + Minuten / 1440)
            ' The comparison is strict, so a show at exactly AktuelleZeit is skipped. The first
            ' later entry in string order wins, so entries must be ascending for the result to be
            ' the earliest show.
            If Zeitpunkt > AktuelleZeit Then
                UhrzeitGefunden = True
                Exit For
            End If
        Next

        ' If no entry is later today, the first entry of the string is scheduled on the next day:
        ' at 23:00 with entries 600 and 900, the result is 10:00 tomorrow.
        If Not UhrzeitGefunden Then
            Minuten = ZeichenAlsZahl(Mid(CodierteZeiten, 1, 2))
            Zeitpunkt = DateTime.FromOADate(Int(AktuelleZeit.ToOADate) + 1 + Minuten / 1440)
        End If

        Return Zeitpunkt

    End Function

    ''' <summary>
    ''' Hours from the start hour up to, but not including, the end hour count as day. The windows
    ''' widen from December (8 to 16) to June (4 to 23), and months outside 1 to 12 always give Tag.
    ''' </summary>
    Public Function Tageszeit(ByVal Monat As Integer, ByVal Stunde As Integer) As String

        Select Case Monat
            Case 1, 11
                If Stunde >= 8 And Stunde < 17 Then
                    Return "Tag"
                Else
                    Return "Nacht"
                End If
            Case 2, 10
                If Stunde >= 7 And Stunde < 18 Then
                    Return "Tag"
                Else
                    Return "Nacht"
                End If
            Case 3, 9
                If Stunde >= 6 And Stunde < 18 Then
                    Return "Tag"
                Else
                    Return "Nacht"
                End If
            Case 4, 8
                If Stunde >= 6 And Stunde < 20 Then
                    Return "Tag"
                Else
                    Return "Nacht"
                End If
            Case 5, 7
                If Stunde >= 5 And Stunde < 22 Then
                    Return "Tag"
                Else
                    Return "Nacht"
                End If
            Case 6
                If Stunde >= 4 And Stunde < 23 Then
                    Return "Tag"
                Else
                    Return "Nacht"
                End If
            Case 12
                If Stunde >= 8 And Stunde < 16 Then
                    Return "Tag"
                Else
                    Return "Nacht"
                End If
            Case Else
                Return "Tag"
        End Select

    End Function

    ''' <summary>
    ''' These boundaries (11, 14, 17) differ from those of BerechneAnkunft (11, 14, 16) and
    ''' BerechneAbgang (15, 17).
    ''' </summary>
    Public Function HoleZeitabschnitt(ByVal stunde As Integer) As String

        If stunde < 11 Then Return "Vormittag"
        If stunde < 14 Then Return "Mittag"
        If stunde < 17 Then Return "Nachmittag"
        Return "Abend"

    End Function

    Public Function HoleZeitfaktor(ByVal typ As String, ByVal zeitabschnitt As String) As Double

        ' Demand of a ride type in a part of the day from HoleZeitabschnitt. Types are matched as in
        ' HoleBasisgewicht; types without their own rows keep a factor of 1.
        Select Case typ.ToLower() & " " & zeitabschnitt
            Case "thrill Vormittag" : Return 0.8
            Case "thrill Mittag" : Return 1.0
            Case "thrill Nachmittag" : Return 1.3
            Case "thrill Abend" : Return 1.1
            Case "family Vormittag" : Return 1.0
            Case "family Mittag" : Return 1.1
            Case "family Nachmittag" : Return 1.2
            Case "family Abend" : Return 0.7
            Case "kinder Vormittag" : Return 1.3
            Case "kinder Mittag" : Return 1.0
            Case "kinder Nachmittag" : Return 1.0
            Case "kinder Abend" : Return 0.4
            Case "show Vormittag" : Return 0.6
            Case "show Mittag" : Return 1.1
            Case "show Nachmittag" : Return 1.3
            Case "show Abend" : Return 1.2
            Case "restaurant Vormittag" : Return 0.3
            Case "restaurant Mittag" : Return 1.8
            Case "restaurant Nachmittag" : Return 0.6
            Case "restaurant Abend" : Return 1.4
            Case "imbiss Vormittag" : Return 0.6
            Case "imbiss Mittag" : Return 1.5
            Case "imbiss Nachmittag" : Return 1.1
            Case "imbiss Abend" : Return 0.8
            Case "shop Vormittag" : Return 0.5
            Case "shop Mittag" : Return 0.8
            Case "shop Nachmittag" : Return 1.1
            Case "shop Abend" : Return 1.5
        End Select

        ' Reached for unknown types, and for part-of-day strings not spelled exactly as
        ' HoleZeitabschnitt returns them, because only typ is lower-cased; "Restaurant" with
        ' "Mittag" matches 1.8 above, but with "mittag" it ends here.
        Return 1.0

    End Function

    Public Function IstPunktNrInListe(ByVal PunktNr As Integer, ByVal Liste As String) As Boolean

        Dim PunktNummer As String
        Dim Position As Integer
        Dim Vorhanden As Boolean

        ' Only characters 3 and 4 of the ZahlAlsZeichen result are compared, so the list holds
        ' two-character codes.
        PunktNummer = Mid(ZahlAlsZeichen(PunktNr), 3, 2)
        Vorhanden = False
        ' Stepping by 2 compares only aligned pairs, so a code straddling two entries is never
        ' matched, and an empty list returns False.
        For Position = 1 To Len(Liste) Step 2
            If Mid(Liste, Position, 2) = PunktNummer Then
                Vorhanden = True
                Exit For
            End If
        Next

        Return Vorhanden

    End Function

    ''' <summary>
    ''' Inverse of Farbname: names map to 1 to 15 and need exact case and spelling; any other name
    ''' returns 0.
    ''' </summary>
    Public Function Farbnummer(Farbname As String) As Integer

        Select Case Farbname
            Case "Beige"
                Return 1
            Case "Blau"
                Return 2
            Case "Braun"
                Return 3
            Case "Gelb"
                Return 4
            Case "Grau"
                Return 5
            Case "Grün"
                Return 6
            Case "Lila"
                Return 7
            Case "Magenta"
                Return 8
            Case "Orange"
                Return 9
            Case "Pink"
                Return 10
            Case "Rosa"
                Return 11
            Case "Rot"
                Return 12
            Case "Schwarz"
                Return 13
            Case "Türkis"
                Return 14
            Case "Weiß"
                Return 15
        End Select

        Return 0

    End Function

    Public Function Farbname(ByVal Farbnummer As Integer) As String

        ' Numbers outside 1 to 15 give an empty string.
        Select Case Farbnummer
            Case 1
                Return "Beige"
            Case 2
                Return "Blau"
            Case 3
                Return "Braun"
            Case 4
                Return "Gelb"
            Case 5
                Return "Grau"
            Case 6
                Return "Grün"
            Case 7
                Return "Lila"
            Case 8
                Return "Magenta"
            Case 9
                Return "Orange"
            Case 10
                Return "Pink"
            Case 11
                Return "Rosa"
            Case 12
                Return "Rot"
            Case 13
                Return "Schwarz"
            Case 14
                Return "Türkis"
            Case 15
                Return "Weiß"
            Case Else
                Return ""
        End Select

    End Function


End Module
