''' <summary>
''' Helper routines for editing strings, drawing random numbers, encoding numbers as text and
''' converting times. ZahlAlsZeichen and ZeichenAlsZahl form a pair. A number becomes four base-214
''' digits taken from AsciiZeichenListe, with "!" standing for a zero digit, and decoding reverses
''' this. UhrzeitAusZahl and ZahlAusUhrzeit likewise convert between a count of seconds and hours,
''' minutes and seconds.
''' </summary>
Module Allgemein
    Public Const AsciiZeichenListe As String = "#$%&'()*+,-./0123456789:;<=>?@ABCDEFGHIJKLMNOPQRSTUVWXYZ[\]^_`abcdefghijklmnopqrstuvwxyz{|}~€‚ƒ„…†‡ˆ‰Š‹ŒŽ‘’""•–—˜™š›œžŸ¡¢£¤¥¦§¨©ª«¬" & ChrW(&HAD) & "®¯°±²³´µ¶·¸¹º»¼½¾¿ÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖ×ØÙÚÛÜÝÞßàáâãäåæçèéêëìíîïðñòóôõö÷øùúûüýþÿ"
    Public Function ZeichenLöschen(ZeichenFolge As String, Start As Integer, Länge As Integer) As String
        ' Start is 1-based: ("Hallo", 2, 2) keeps "H" plus "lo", giving "Hlo", and a range that
        ' reaches the end keeps only the prefix.
        If Start = 1 Then ZeichenLöschen = Mid(ZeichenFolge, Länge + 1, Len(ZeichenFolge)) Else If Start + Länge - 1 >= Len(ZeichenFolge) Then ZeichenLöschen = Mid(ZeichenFolge, 1, Start - 1) Else ZeichenLöschen = Mid(ZeichenFolge, 1, Start - 1) + Mid(ZeichenFolge, Start + Länge, Len(ZeichenFolge))
    End Function
    Public Function Zufallszahl(Min As Long, Max As Long) As Long
        Randomize()
        ' The range includes both ends: Min 1 and Max 6 give Int(6*Rnd)+1, which is 1 to 6, and
        ' Randomize reseeds on every call.
        Zufallszahl = CLng(Int((Max - Min + 1) * Rnd()) + Min)
    End Function
    Public Function ZahlAlsZeichen(Zahl As Integer) As String
        Dim i As Integer
        Dim n As Integer
        Dim t As Integer
        ZahlAlsZeichen = ""
        n = Zahl
        i = 3
        Do
            ' Digits run from 214^3 down to 214^0, so 5 yields three "!" followed by the fifth
            ' character of the list.
            t = Int(n / 214 ^ i)
            If t = 0 Then ZahlAlsZeichen = ZahlAlsZeichen + "!" Else ZahlAlsZeichen = ZahlAlsZeichen + Mid(AsciiZeichenListe, t, 1)
            n = n - t * 214 ^ i
            i = i - 1
        Loop While i >= 0
    End Function
    Public Function ZahlAlsHex(Zahl As Integer, Stellen As Integer) As String
        Dim i As Integer
        Dim n As Integer
        ZahlAlsHex = ""
        n = Zahl
        For i = Stellen - 1 To 0 Step -1
            Dim t As Integer = Int(n / 16 ^ i)
            ' t is a digit from 0 to 15, shifted by one for the 1-based Mid, so 255 with 4 places
            ' gives "00FF".
            ZahlAlsHex = ZahlAlsHex + Mid("0123456789ABCDEF", t + 1, 1)
            n = n - t * 16 ^ i
        Next
    End Function
    Public Function ZeichenAlsZahl(Zeichen As String) As Integer
        Dim i As Integer
        Dim n As Integer
        ZeichenAlsZahl = 0
        For i = 1 To Len(Zeichen)
            If Mid(Zeichen, i, 1) <> "!" Then
                n = InStr(AsciiZeichenListe, Mid(Zeichen, i, 1))
                ZeichenAlsZahl = ZeichenAlsZahl + n * 214 ^ (Len(Zeichen) - i)
            End If
        Next
    End Function
    Public Function UhrzeitAusZahl(Zahl As Integer) As String
        Dim h, m, s, t As Integer
        t = Zahl
        h = Int(t / 3600)
        t = t - h * 3600
        m = Int(t / 60)
        s = t - m * 60
        ' Each part is padded to two digits: 3725 gives 1 h with 125 s left, then 2 min and 5 s,
        ' so "01:02:05".
        UhrzeitAusZahl = Format(h, "0#") + ":" + Format(m, "0#") + ":" + Format(s, "0#")
    End Function
    Public Function ZahlAusUhrzeit(Stunde As Integer, Minute As Integer, Sekunde As Integer) As Integer
        ZahlAusUhrzeit = Stunde * 3600 + Minute * 60 + Sekunde
    End Function
    Public Function WindGeschwindigkeitAlsWindstärke(kmh As Double) As Integer
        Dim ms As Double = kmh / 3.6
        ' Solves the well-known Beaufort relation v = 0.836·B^(3/2) for B and truncates the
        ' result: 36 km/h is 10 m/s, which gives about 5.2 and so 5.
        Return CInt(Int((ms / 0.836) ^ (2 / 3)))
    End Function
    Public Function QuersummeAusZeichenkette(kette As String) As Integer
        Dim Summe As Integer = 0
        For i As Integer = 1 To Len(kette)
            ' Adds UTF-16 code values, so "AB" gives 131 and an empty string gives 0.
            Summe += AscW(Mid(kette, i, 1))
        Next
        Return Summe
    End Function
End Module
