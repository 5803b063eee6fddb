''' <summary>
''' Checks how ride data and waiting times are derived. The rides are read from the park's ini data,
''' and a ride's weight is looked up from that data. BerechneWartezeiten spreads a visitor count
''' over the rides by weight, capacity and hour of day, up to a cap of 180 minutes.
''' </summary>
Public Class WartezeitTests
    <Fact>
    Public Sub LadeAttraktionenAusIni_ReadsTheRidesOfTheParkData()
        MitFenster(Now, Spieler(),
            Sub(f)
                Assert.Equal({"Drachenflug Thrill 1200", "Wildwasserbahn Family 1500", "Drachenkarussell Kinder 800", "Geisterbahn Family 1000"},
                             f.LadeAttraktionenAusIni().Select(Function(a) a.Name & " " & a.Typ & " " & a.KapazitätProStunde))
                ' The name lookup ignores case, and a name missing from the ride data gets a
                ' weight of 1.
                Assert.Equal(New Attraktivität().Thrill, f.AttraktivitätAusAttraktionendaten("DRACHENFLUG"))
                Assert.Equal(1, f.AttraktivitätAusAttraktionendaten("Achterbahn"))
            End Sub)
    End Sub

    <Fact>
    Public Sub BerechneWartezeiten_SplitsTheVisitorsByWeightAndCapsAtThreeHours()
        Dim a As New Attraktion With {.Name = "A", .Typ = "Thrill", .KapazitätProStunde = 600}
        Dim b As New Attraktion With {.Name = "B", .Typ = "thrill", .KapazitätProStunde = 1200}
        Using f As New Hauptfenster
            Dim warten = f.BerechneWartezeiten({a, b}.ToList(), 900, 10, New Attraktivität)
            ' Both rides have the same weight, so the expected values fit 450 visitors each. At
            ' 600 per hour that is 45 minutes, and at 1200 per hour it is 22.5 minutes, which is
            ' expected as 22.
            Assert.Equal(45, warten(a))
            Assert.Equal(22, warten(b))
            ' 100000 visitors would mean a queue of days, so the result is held at the 180-minute
            ' cap.
            Assert.Equal(180, f.BerechneWartezeiten({a, b}.ToList(), 100000, 10, New Attraktivität)(a))
            Assert.Equal("Unbekannt", f.AttraktionstypInZeichenkette("!#!>"))
            Assert.Equal("Kinder", f.AttraktionstypInZeichenkette("!#!=!;"))
        End Using
    End Sub

    <Fact>
    Public Sub BerechneWartezeiten_FollowsTheTimeOfDay()
        Dim thrill As New Attraktion With {.Name = "T", .Typ = "Thrill", .KapazitätProStunde = 1000}
        Dim kinder As New Attraktion With {.Name = "K", .Typ = "Kinder", .KapazitätProStunde = 1000}
        Using f As New Hauptfenster
            Assert.True(f.BerechneWartezeiten({thrill, kinder}.ToList(), 1000, 19, New Attraktivität)(kinder) <
                        f.BerechneWartezeiten({thrill, kinder}.ToList(), 1000, 10, New Attraktivität)(kinder))
        End Using
        Assert.True(HoleZeitfaktor("Restaurant", "Mittag") > HoleZeitfaktor("Restaurant", "Vormittag"))
        ' A category with no entry gets the neutral factor 1.0, whatever the time of day.
        Assert.Equal(1.0, HoleZeitfaktor("Unbekannt", "Abend"))
    End Sub
End Class
