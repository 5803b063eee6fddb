''' <summary>
''' Checks the day's scoring. Each event routine shifts the shared Gesamtpunkte total, and the three
''' day-end flags decide whether the perfect-day bonus is granted. The test writes module-level
''' state, so it sets that state at the start and resets it in the Finally block.
''' </summary>
Public Class PunkteTests
    <Fact>
    Public Sub Punktesystem_CountsTheDayAndAddsThePerfectDayBonus()
        Gesamtpunkte = 0
        Try
            AttraktionBesucht()
            ShowBesucht()
            GastroBesucht()
            ShopBesucht()
            EreignisErfüllt()
            DracheGetroffen()
            DrachenEreignisErfüllt()
            EreignisVerpasst()
            ParkschlussVerpasst()
            ' Seven rewards add up to 95, and the two penalties of 10 and 50 bring the total to
            ' 35.
            Assert.Equal(10 + 15 + 8 + 5 + 20 + 12 + 25 - 10 - 50, Gesamtpunkte)
            AlleListenpunkteErreicht = True
            AlleEreignisseErfüllt = True
            ParkRechtzeitigVerlassen = False
            ' While one flag is still False, BerechneTagesabschluss is expected to return 0, even
            ' though the other two flags are set.
            Assert.Equal(0, BerechneTagesabschluss())
            ParkRechtzeitigVerlassen = True
            Assert.Equal("Tagespunkte: 35" & vbCrLf & "Alle Listenpunkte erreicht: Ja" & vbCrLf & "Alle Ereignisse erfüllt: Ja" & vbCrLf &
                         "Park rechtzeitig verlassen: Ja" & vbCrLf & "Perfekter Tag Bonus: +200" & vbCrLf & "Endpunktzahl: 235", Zusammenfassung())
            ' Shown again, the summary keeps its figures: the bonus is not added a second time.
            Assert.Equal(Zusammenfassung(), Zusammenfassung())
        Finally
            Gesamtpunkte = 0
            AlleListenpunkteErreicht = False
            AlleEreignisseErfüllt = False
            ParkRechtzeitigVerlassen = False
        End Try
    End Sub
End Class
