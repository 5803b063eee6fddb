' Keeps one running day score and three perfect-day flags as module-wide state that any caller can
' read and set. Each action routine adds a fixed constant through AddPunkte, and the two penalty
' routines subtract the absolute value of their negative constant through SubPunkte. At day close,
' BerechneTagesabschluss adds the perfect-day bonus to Gesamtpunkte when all three flags are set,
' so callers set the flags before it runs. Zusammenfassung then renders the score and flags as
' text. Nothing in the module resets the score or the flags.
Option Strict On
Option Explicit On

Module Punktesystem
    ' === Konstantwerte ===
    Public Const PunkteAttraktion As Integer = 10
    Public Const PunkteShow As Integer = 15
    Public Const PunkteGastro As Integer = 8
    Public Const PunkteShop As Integer = 5
    Public Const PunkteEreignisErfüllt As Integer = 20
    Public Const PunkteEreignisVerpasst As Integer = -10
    Public Const PunkteParkschlussVerpasst As Integer = -50
    Public Const PunktePerfekterTagBonus As Integer = 200
    Public Const PunkteDrache As Integer = 12
    Public Const PunkteDrachenEreignisErfüllt As Integer = 25


    ' === Tagespunkte für Abschluss ===
    Public Gesamtpunkte As Integer = 0

    ' === Perfekter-Tag-Zustände ===
    Public AlleListenpunkteErreicht As Boolean = False
    Public AlleEreignisseErfüllt As Boolean = False
    Public ParkRechtzeitigVerlassen As Boolean = False

    ' === Punktehelfer ===
    Public Sub AddPunkte(wert As Integer)
        Gesamtpunkte += wert
    End Sub

    Public Sub SubPunkte(wert As Integer)
        ' There is no lower bound: a total of 30 minus the 50 from ParkschlussVerpasst leaves -20.
        Gesamtpunkte -= wert
    End Sub

    ' === Punkte bei Aktionen ===
    Public Sub AttraktionBesucht()
        AddPunkte(PunkteAttraktion)
    End Sub

    Public Sub ShowBesucht()
        AddPunkte(PunkteShow)
    End Sub

    Public Sub GastroBesucht()
        AddPunkte(PunkteGastro)
    End Sub

    Public Sub ShopBesucht()
        AddPunkte(PunkteShop)
    End Sub

    Public Sub EreignisErfüllt()
        AddPunkte(PunkteEreignisErfüllt)
    End Sub

    Public Sub EreignisVerpasst()
        SubPunkte(Math.Abs(PunkteEreignisVerpasst)) ' Strafe ist immer positiv abgezogen
    End Sub

    Public Sub ParkschlussVerpasst()
        ' Math.Abs turns the stored -50 into 50, so the penalty still subtracts even if the
        ' constant's sign were flipped.
        SubPunkte(Math.Abs(PunkteParkschlussVerpasst))
    End Sub

    ' === Tagesbonus bei Tagesabschluss ===
    Public Function BerechneTagesabschluss() As Integer
        Dim PerfektBonus As Integer = 0

        ' Each call with all three flags set adds another 200 to Gesamtpunkte; otherwise the total
        ' is left as it is and 0 is returned.
        If AlleListenpunkteErreicht AndAlso AlleEreignisseErfüllt AndAlso ParkRechtzeitigVerlassen Then
            PerfektBonus = PunktePerfekterTagBonus
            AddPunkte(PerfektBonus)
        End If

        Return PerfektBonus
    End Function

    ' === Zeige Abschlusszusammenfassung (optional als Textfeld) ===
    Public Function Zusammenfassung() As String
        Dim Text As String = ""

        Text &= "Tagespunkte: " & Gesamtpunkte & vbCrLf
        Text &= "Alle Listenpunkte erreicht: " & BoolText(AlleListenpunkteErreicht) & vbCrLf
        Text &= "Alle Ereignisse erfüllt: " & BoolText(AlleEreignisseErfüllt) & vbCrLf
        Text &= "Park rechtzeitig verlassen: " & BoolText(ParkRechtzeitigVerlassen) & vbCrLf

        ' The bonus counts in Endpunktzahl only and is not added to Gesamtpunkte, so the summary
        ' shows the same figures each time it is built, e.g. Tagespunkte 340 and Endpunktzahl 540.
        Dim perfekt As Integer = If(AlleListenpunkteErreicht AndAlso AlleEreignisseErfüllt AndAlso ParkRechtzeitigVerlassen, PunktePerfekterTagBonus, 0)
        If perfekt > 0 Then
            Text &= "Perfekter Tag Bonus: +" & perfekt & vbCrLf
        End If

        Text &= "Endpunktzahl: " & (Gesamtpunkte + perfekt)

        Return Text
    End Function

    Private Function BoolText(wert As Boolean) As String
        Return If(wert, "Ja", "Nein")
    End Function

    ''' <summary>
    ''' Dragon encounters use their own constants: 12 per encounter and 25 per fulfilled dragon
    ''' event.
    ''' </summary>
    Public Sub DracheGetroffen()
        AddPunkte(PunkteDrache)
    End Sub

    Public Sub DrachenEreignisErfüllt()
        AddPunkte(PunkteDrachenEreignisErfüllt)
    End Sub


End Module
