' Main game window that loads attraction records from park.ini on start, estimates each
' attraction's demand and queue time from visitor count, hour and type weights, lists upcoming
' show times and current waits in a separate window, and handles visiting a park facility or
' waiting for the bus. Load must run first, because it fills the attraction list, the weight
' object and the one-slot player array that later methods index through Reihe. The INI reader is
' shared, so each method sets its path before reading; the facility visit switches it to
' felder.ini and back. Player choices come from the shared message dialog and are written back as
' WartetBis and Aktiv.
Partial Public Class Hauptfenster
    Inherits System.Windows.Forms.Form


    ' Attraktionsanalyse
    Private GlobaleAttraktivität As Attraktivität
    ''' <summary>
    ''' Player records; the dialog methods read and write the entry at index Reihe, so Reihe must
    ''' stay within the array bounds (Load creates one entry at index 0).
    ''' </summary>
    Private Spielerdaten() As tSpielerdaten
    ''' <summary>
    ''' Index of the current player in Spielerdaten; as a Byte it holds 0 to 255.
    ''' </summary>
    Private Reihe As Byte
    ''' <summary>
    ''' Single INI reader shared by all methods; it reads whichever file Pfad was last set to, so
    ''' Pfad is reassigned before each group of reads.
    ''' </summary>
    Private Ini As New IniDatei
    ''' <summary>
    ''' Game clock and visitor count; Zeit is the reference for show times, bus departures, the
    ''' closing check and WartetBis.
    ''' </summary>
    Private Parkdaten As tParkdaten
    ''' <summary>
    ''' Attractions loaded once at start; the same instances are used as keys in the demand and wait
    ''' dictionaries.
    ''' </summary>
    Private Attraktionendaten As List(Of Attraktion)

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

    Private Sub Hauptfenster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitGame(Me)
        GlobaleAttraktivität = New Attraktivität
        Attraktionendaten = LadeAttraktionenAusIni()
        ' Creates a single player slot at index 0, matching Reihe = 0.
        ReDim Spielerdaten(0)
        Reihe = 0
        ' The park clock starts at the real current time, so show and bus times are placed on
        ' today's date.
        Parkdaten.Zeit = Now
    End Sub

    Private Sub Hauptfenster_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RestoreSystem()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ShowzeitenAuflisten()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        SpielladenFenster.ShowDialog()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        CreditFenster.ShowDialog()
    End Sub

    ''' <summary>
    ''' Splits besucher across the attractions in proportion to each one's weight, which is the
    ''' type's base weight times the time factor for the hour's period. Example: weights 2.0 and 1.0
    ''' with 300 visitors give demands of 200 and 100, which add up to besucher.
    ''' </summary>
    Public Function BerechneNachfrage(attraktionen As List(Of Attraktion), besucher As Integer, stunde As Integer, attr As Attraktivität) As Dictionary(Of Attraktion, Double)
    Dim zeitabschnitt As String = HoleZeitabschnitt(stunde)
    Dim summeGewichte As Double = 0
    Dim gewichte As New Dictionary(Of Attraktion, Double)()

    ' Schritt 1: Gewichte berechnen
    For Each a In attraktionen
        Dim basis As Double = HoleBasisgewicht(a.Typ, attr)
        Dim faktor As Double = HoleZeitfaktor(a.Typ, zeitabschnitt)
        Dim gewicht As Double = basis * faktor
        gewichte(a) = gewicht
        summeGewichte += gewicht
    Next

    ' Schritt 2: Nachfrage normieren und Besucheranzahl anpassen
    Dim nachfragen As New Dictionary(Of Attraktion, Double)()
    For Each a In attraktionen
        Dim anteil As Double = gewichte(a) / summeGewichte
        nachfragen(a) = besucher * anteil
    Next

    Return nachfragen
End Function
''' <summary>
''' Maps a type name, ignoring case, to the matching field of the weight object; unknown names, such
''' as the "Unbekannt" produced for unrecognised codes, weigh 1.0.
''' </summary>
Public Function HoleBasisgewicht(typ As String, ByVal a As Attraktivität) As Double
    Select Case typ.ToLower()
        Case "thrill" : Return a.Thrill
        Case "family" : Return a.Family
        Case "kinder" : Return a.Kinder
        Case "show" : Return a.Show
        Case "restaurant" : Return a.Restaurant
        Case "imbiss" : Return a.Imbiss
        Case "shop" : Return a.Shop
        Case Else : Return 1.0
    End Select
End Function

''' <summary>
''' Wait in minutes is demand divided by hourly capacity, times 60, clamped to 0..180. Example:
''' demand 150 at capacity 600 gives 0.25 × 60 = 15 minutes; demand 1200 at capacity 300 gives 240,
''' capped to 180.
''' </summary>
Public Function BerechneWartezeiten(attraktionen As List(Of Attraktion), besucher As Integer, stunde As Integer, attr As Attraktivität) As Dictionary(Of Attraktion, Integer)
    Dim nachfragen As Dictionary(Of Attraktion, Double) = BerechneNachfrage(attraktionen, besucher, stunde, attr)
    Dim wartezeiten As New Dictionary(Of Attraktion, Integer)()

    For Each a In attraktionen
        Dim nachfrage As Double = nachfragen(a)
        Dim faktor = nachfrage / a.KapazitätProStunde
        ' CInt rounds to the nearest integer, with exact halves going to the even neighbour.
        Dim minuten As Integer = CInt(faktor * 60)
        If minuten > 180 Then minuten = 180
        If minuten < 0 Then minuten = 0
        wartezeiten(a) = minuten
    Next

    Return wartezeiten
End Function
''' <summary>
''' Builds the attraction list by scanning sections Zeichen1 to Zeichen699 of park.ini and keeping
''' those whose Kategorie is "Attraktionen"; the type comes from the coded Karten value and the
''' capacity from Kapazität.
''' </summary>
Public Function LadeAttraktionenAusIni() As List(Of Attraktion)
    Dim zeichen As String
    Dim typ As String
    Dim attraktionen As New List(Of Attraktion)()

    Ini.Pfad = My.Application.Info.DirectoryPath & "\data\park.ini"
    For i As Integer = 1 To 699
        zeichen = Ini.WertLesen("Zeichen" & i, "Kategorie", "", 1024)
        If zeichen = "Attraktionen" Then
            Dim attr As New Attraktion()
            attr.Name = Ini.WertLesen("Zeichen" & i, "Name", "", 1024)
            typ = Ini.WertLesen("Zeichen" & i, "Karten", "", 1024)
            attr.Typ = AttraktionstypInZeichenkette(typ)
            ' CInt throws InvalidCastException for an empty or non-numeric Kapazität, which ends
            ' the whole load.
            attr.KapazitätProStunde = CInt(Ini.WertLesen("Zeichen" & i, "Kapazität", "", 1024))
            attraktionen.Add(attr)
        End If
    Next

    Return attraktionen
End Function
''' <summary>
''' Reads the string in two-character steps from position 1 and returns the type of the first pair
''' that matches one of three codes, so a code starting at an even position is not seen. Example:
''' "xy!&lt;" splits into "xy" and "!&lt;" and gives Family, while "x!;" splits into "x!" and ";"
''' and gives Unbekannt; an empty string also gives Unbekannt.
''' </summary>
Public Function AttraktionstypInZeichenkette(Zeichenkette As String) As String
    Dim zeichenpaar As String
    Dim typ As String = "Unbekannt"

    For i = 1 To Len(Zeichenkette) Step 2
        zeichenpaar = Mid(Zeichenkette, i, 2)

        Select Case zeichenpaar
            Case "!;"
                typ = "Thrill"
                Exit For
            Case "!<"
                typ = "Family"
                Exit For
            Case "!="
                typ = "Kinder"
                Exit For
        End Select
    Next

    Return typ
End Function
''' <summary>
''' Looks up an attraction by name, ignoring case, and returns its type's base weight from the
''' global weights; names not in the loaded list return 1. Needs Load to have filled
''' Attraktionendaten.
''' </summary>
Public Function AttraktivitätAusAttraktionendaten(name As String) As Double

    For Each a In Attraktionendaten
        If a.Name.Equals(name, StringComparison.OrdinalIgnoreCase) Then
            Return HoleBasisgewicht(a.Typ, GlobaleAttraktivität)
        End If
    Next
    Return 1
End Function
''' <summary>
''' Fills the four labels of the show-times window and opens it modally. Label3 and Label4 pair show
''' names with their next start time, and Label5 and Label6 pair attraction names with current
''' waits. Only sections Zeichen100 to Zeichen699 are scanned.
''' </summary>
Public Sub ShowzeitenAuflisten()
    Dim Einrichtung As String
    Dim Zeiten As String
    Dim zeit As Integer
    Dim dt As DateTime
    Dim gefunden As Boolean
    Dim Name As String
    Dim schliessen As Boolean
    Ini.Pfad = My.Application.Info.DirectoryPath & "\data\park.ini"
    ' Cleared first, since all later writes append to the existing text.
    ShowZeitenFenster.Label3.Text = ""
    ShowZeitenFenster.Label4.Text = ""
    ShowZeitenFenster.Label5.Text = ""
    ShowZeitenFenster.Label6.Text = ""
    'Öffnungszeiten von Shows und Wartezeiten der Attraktionen
    For i As Integer = 100 To 699
        Einrichtung = Ini.WertLesen("Zeichen" & i, "Kategorie", "", 1024)
        Select Case Einrichtung
            Case "Shows", "Die Drachen und ihre Freunde"
                Zeiten = Ini.WertLesen("Zeichen" & i, "Zeiten", "", 1024)
                Name = Ini.WertLesen("Zeichen" & i, "Name", "", 1024)
                gefunden = False
                ' A line break is added only when the label already has text, so each show adds
                ' exactly one line to Label3 and one to Label4 and the two columns stay aligned.
                If ShowZeitenFenster.Label3.Text <> "" Then
                    ShowZeitenFenster.Label3.Text = ShowZeitenFenster.Label3.Text & vbNewLine
                End If
                If ShowZeitenFenster.Label4.Text <> "" Then
                    ShowZeitenFenster.Label4.Text = ShowZeitenFenster.Label4.Text & vbNewLine
                End If
                ShowZeitenFenster.Label3.Text = ShowZeitenFenster.Label3.Text & Name
                ' Zeiten is a sequence of two-character codes, each turned by ZeichenAlsZahl into
                ' minutes added to midnight of the park day; the first time strictly later than
                ' the clock is shown. Example: codes worth 600 and 900 at park time 11:00 give
                ' 10:00 and 15:00, so 15:00 is shown.
                For p = 1 To Len(Zeiten) Step 2
                    zeit = ZeichenAlsZahl(Mid(Zeiten, p, 2))
                    dt = Parkdaten.Zeit.Date.AddMinutes(zeit)
                    If dt > Parkdaten.Zeit Then
                        gefunden = True
                        ' Takes characters 12 to 16 of the culture-formatted date string; with a
                        ' format such as dd.MM.yyyy HH:mm:ss this is HH:mm.
                        ShowZeitenFenster.Label4.Text = ShowZeitenFenster.Label4.Text & Mid(CStr(dt), 12, 5)
                        Exit For
                    End If
                Next
                ' If no time later today exists, including an empty Zeiten, the show reads
                ' "Geschlossen".
                If gefunden = False Then
                    ShowZeitenFenster.Label4.Text = ShowZeitenFenster.Label4.Text & "Geschlossen"
                End If
            Case "Attraktionen"
                Name = Ini.WertLesen("Zeichen" & i, "Name", "", 1024)
                gefunden = False
                schliessen = True
                ' Waits for all attractions are recomputed for every attraction section at the
                ' current hour and visitor count, and only the entry matching this name is used.
                Dim wartezeiten = BerechneWartezeiten(Attraktionendaten, Parkdaten.Besucherzahl, Parkdaten.Zeit.Hour, GlobaleAttraktivität)
                For Each Platz In Attraktionendaten
                    ' Only attractions that are in the loaded list and not of type Kinder get a
                    ' row; others are left out of both columns. And evaluates both sides.
                    If Platz.Name.Equals(Name, StringComparison.OrdinalIgnoreCase) And Platz.Typ <> "Kinder" Then
                        If ShowZeitenFenster.Label5.Text <> "" Then
                            ShowZeitenFenster.Label5.Text = ShowZeitenFenster.Label5.Text & vbNewLine
                        End If
                        ShowZeitenFenster.Label5.Text = ShowZeitenFenster.Label5.Text & Name
                        If ShowZeitenFenster.Label6.Text <> "" Then
                            ShowZeitenFenster.Label6.Text = ShowZeitenFenster.Label6.Text & vbNewLine
                        End If
                        ShowZeitenFenster.Label6.Text = ShowZeitenFenster.Label6.Text & wartezeiten(Platz) & " Min."
                        gefunden = True
                        schliessen = False
                        Exit For
                    End If
                Next
                If gefunden = False And schliessen = False Then
                    ShowZeitenFenster.Label6.Text = ShowZeitenFenster.Label6.Text & "Geschlossen"
                End If
        End Select

    Next
    ShowZeitenFenster.ShowDialog()
End Sub
''' <summary>
''' Handles a visit to facility PunktNr lasting Dauer minutes. Returns False only when the current
''' field's Bedingung is "16Uhr" and the hour is 16 or later; otherwise it books the player until
''' now plus Dauer and returns True.
''' </summary>
Public Function ParkEinrichtungBesuchen(Punktname As String, Dauer As Integer, PunktNr As Integer) As Boolean
    Dim Bedingung As String
    Dim tagende As String
    Dim akStunde As Integer
    Dim geschlossen As Boolean

    Ini.Pfad = My.Application.Info.DirectoryPath & "\data\felder.ini"
    ' The condition comes from felder.ini for the current player's field, then the path is
    ' switched back to park.ini to read the facility's Tagende flag.
    Bedingung = Ini.WertLesen("Feld" & Spielerdaten(Reihe).Feld, "Bedingung", "", 1024)
    Ini.Pfad = My.Application.Info.DirectoryPath & "\data\park.ini"
    tagende = Ini.WertLesen("Zeichen" & PunktNr, "Tagende", "", 1024)
    akStunde = Parkdaten.Zeit.Hour
    geschlossen = False
    ' Hour comparison: 15:59 is still allowed, while 16:00 is already too late.
    If Bedingung = "16Uhr" And akStunde >= 16 Then
        MeldungDialog.Text = "Zu spät"
        ' All five buttons are set in each branch, so the buttons shown do not depend on how the
        ' dialog was set up before.
        MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/information.png")
        MeldungDialog.Label1.Text = "Diese Parkeinrichtung hat schon geschlossen."
        MeldungDialog.Cancel_Button.Visible = False
        MeldungDialog.OK_Button.Visible = True
        MeldungDialog.Button1.Visible = False
        MeldungDialog.Button2.Visible = False
        MeldungDialog.Button3.Visible = False
        MeldungDialog.ShowDialog()
    ElseIf tagende = "True" Then
        MeldungDialog.Text = "Du besuchst: " & Punktname
        MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/frage.png")
        MeldungDialog.Label1.Text = "Dauer: " & Dauer & " Minuten" & vbNewLine &
                               "Möchtest du den Tag beenden?"
        MeldungDialog.Cancel_Button.Visible = False
        MeldungDialog.OK_Button.Visible = False
        MeldungDialog.Button1.Visible = False
        MeldungDialog.Button2.Visible = True
        MeldungDialog.Button3.Visible = True
        MeldungDialog.ShowDialog()
        ' Yes ends the player's day; the visit time is booked for either answer.
        If MeldungDialog.DialogResult = DialogResult.Yes Then
            Spielerdaten(Reihe).Aktiv = False
        End If
        Spielerdaten(Reihe).WartetBis = Parkdaten.Zeit.AddMinutes(Dauer)
        geschlossen = True
    Else
        MeldungDialog.Text = "Du besuchst: " & Punktname
        MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/information.png")
        MeldungDialog.Label1.Text = "Dauer: " & Dauer & " Minuten"
        MeldungDialog.Cancel_Button.Visible = False
        MeldungDialog.OK_Button.Visible = True
        MeldungDialog.Button1.Visible = False
        MeldungDialog.Button2.Visible = False
        MeldungDialog.Button3.Visible = False
        MeldungDialog.ShowDialog()
        Spielerdaten(Reihe).WartetBis = Parkdaten.Zeit.AddMinutes(Dauer)
        geschlossen = True
    End If
    Return geschlossen
End Function
''' <summary>
''' Buses leave at busAnfang and every busInterval minutes until busende. Returns the first
''' departure not before the park time, or the day's last departure once all have left.
''' </summary>
Public Function BerechneAbfahrtszeit(busAnfang As DateTime, busende As DateTime, busInterval As Integer) As DateTime
    ' Example with start 09:00, interval 30 and end 18:00: at park time 10:10 it steps 09:00,
    ' 09:30, 10:00 to 10:30. At 17:50 it reaches 18:00, since a step landing exactly on the end is
    ' allowed. At 18:10 it stops at 18:00, which the caller treats as missed. busInterval must be
    ' positive, or the loop does not end while abfahrt is before the clock.
    Dim abfahrt As DateTime = busAnfang
    Do While abfahrt < Parkdaten.Zeit And abfahrt.AddMinutes(busInterval) <= busende
        abfahrt = abfahrt.AddMinutes(busInterval)
    Loop
    Return abfahrt
End Function
''' <summary>
''' Works out the next bus from park.ini and asks whether to wait for it. Returns True only when the
''' player chose to wait in the last two branches. The day-end branch books the wait but returns
''' False, and a missed last bus returns False without changing the player.
''' </summary>
Public Function AufDemBusWarten(PunktNr As Integer) As Boolean
    Dim busAnfang As DateTime
    Dim busende As DateTime
    Dim busInterval As Integer
    Dim zeit As String
    Dim tagende As String
    Dim busabfahrt As DateTime
    Dim t As Integer
    Dim Wartet As Boolean
    Dim liste As String

    Ini.Pfad = My.Application.Info.DirectoryPath & "\data\park.ini"
    ' BusAnfang, BusEnde and BusInterval are coded values read through ZeichenAlsZahl; start and
    ' end become minutes after midnight of the park day.
    zeit = Ini.WertLesen("Basisdaten", "BusAnfang", "", 1024)
    t = ZeichenAlsZahl(zeit)
    busAnfang = Parkdaten.Zeit.Date.AddMinutes(t)
    zeit = Ini.WertLesen("Basisdaten", "BusEnde", "", 1024)
    t = ZeichenAlsZahl(zeit)
    busende = Parkdaten.Zeit.Date.AddMinutes(t)
    zeit = Ini.WertLesen("Basisdaten", "BusInterval", "", 1024)
    busInterval = ZeichenAlsZahl(zeit)
    busabfahrt = BerechneAbfahrtszeit(busAnfang, busende, busInterval)
    Wartet = False
    tagende = Ini.WertLesen("Zeichen" & PunktNr, "Tagende", "", 1024)
    ' The comparison value is "E" followed by Fahrkarte, matched against the player's Liste below.
    liste = "E" & Ini.WertLesen("Basisdaten", "Fahrkarte", "", 1024)
    ' This holds only when the clock is past the day's last departure, because
    ' BerechneAbfahrtszeit otherwise returns a time not before the clock.
    If Parkdaten.Zeit > busabfahrt Then
        MeldungDialog.Text = "Zu spät"
        MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/information.png")
        MeldungDialog.Label1.Text = "Der letzte Bus ist bereits abgefahren."
        MeldungDialog.Cancel_Button.Visible = False
        MeldungDialog.OK_Button.Visible = True
        MeldungDialog.Button1.Visible = False
        MeldungDialog.Button2.Visible = False
        MeldungDialog.Button3.Visible = False
        MeldungDialog.ShowDialog()
    Else
        ' Day-end point: the wait until departure is set whether or not the player ends the day.
        If tagende = "True" Then
            'Frage nach Tagende
            MeldungDialog.Text = "Warten auf dem Bus"
            MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/frage.png")
            MeldungDialog.Label1.Text = "Der nächste Bus kommt am: " & busabfahrt & vbNewLine & "Möchtest Du den Tag beenden?"
            MeldungDialog.Cancel_Button.Visible = False
            MeldungDialog.OK_Button.Visible = False
            MeldungDialog.Button1.Visible = False
            MeldungDialog.Button2.Visible = True
            MeldungDialog.Button3.Visible = True
            MeldungDialog.ShowDialog()
            If MeldungDialog.DialogResult = DialogResult.Yes Then
                Spielerdaten(Reihe).Aktiv = False
            End If
            Spielerdaten(Reihe).WartetBis = busabfahrt
        ElseIf liste = Spielerdaten(Reihe).Liste Or Spielerdaten(Reihe).Liste = "" Then
            MeldungDialog.Text = "Warten auf dem Bus"
            MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/frage.png")
            MeldungDialog.Label1.Text = "Du hast noch unbesuchte Orte in deiner Liste." & vbNewLine & "Möchtest Du trotzdem auf dem Bus warten?"
            MeldungDialog.Cancel_Button.Visible = False
            MeldungDialog.OK_Button.Visible = False
            MeldungDialog.Button1.Visible = False
            MeldungDialog.Button2.Visible = True
            MeldungDialog.Button3.Visible = True
            MeldungDialog.ShowDialog()
            ' Only Yes books the wait; any other answer leaves WartetBis unchanged and returns
            ' False.
            If MeldungDialog.DialogResult = DialogResult.Yes Then
                Spielerdaten(Reihe).WartetBis = busabfahrt
                Wartet = True
            End If
        Else
            MeldungDialog.Text = "Warten auf dem Bus"
            MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/frage.png")
            MeldungDialog.Label1.Text = "Der nächste Bus kommt am: " & busabfahrt & vbNewLine & "Möchtest Du auf dem Bus warten?"
            MeldungDialog.Cancel_Button.Visible = False
            MeldungDialog.OK_Button.Visible = False
            MeldungDialog.Button1.Visible = False
            MeldungDialog.Button2.Visible = True
            MeldungDialog.Button3.Visible = True
            MeldungDialog.ShowDialog()
            ' As above, only Yes sets WartetBis to the departure and makes the method return True.
            If MeldungDialog.DialogResult = DialogResult.Yes Then
                Spielerdaten(Reihe).WartetBis = busabfahrt
                Wartet = True
            End If
        End If

    End If
    Return Wartet
End Function
End Class
