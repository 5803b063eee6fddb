''' <summary>
''' Clicks the main window's buttons and checks the windows they open: the board of show and waiting
''' times, the list of saved games and the scrolling credits, plus the styles that
''' DoubleBufferedPanel sets. Each test opens a Hauptfenster through MitFenster and clicks inside
''' Zeigen, so that a callback runs once the target window is visible. The callback reads its
''' controls and then closes or confirms the window. Results are gathered into lists and asserted
''' afterwards.
''' </summary>
Public Class FensterTests
    <Fact>
    Public Sub Button1_ShowsTheBoardOfShowAndWaitingTimes()
        ' The default instance is shown on both clicks, so the same labels are read at each time.
        Dim tafel = BrideNia.My.MyProject.Forms.ShowZeitenFenster
        Dim zeilen As New List(Of String)
        For Each zeit In {#10/15/2027 11:30:00 AM#, #10/15/2027 5:30:00 PM#}
            MitFenster(zeit, Spieler(),
                Sub(f) Zeigen(tafel, Sub() f.Button1.PerformClick(),
                    Sub()
                        ' Five values per showing: shows, show times, rides, waits and image
                        ' height; the second showing fills indices 5 to 9.
                        zeilen.AddRange({tafel.Label3.Text, tafel.Label4.Text, tafel.Label5.Text, tafel.Label6.Text, CStr(tafel.BackgroundImage.Height)})
                        tafel.Button1.PerformClick()
                    End Sub), besucher:=3000)
        Next
        Assert.Equal("Piratenshow" & vbNewLine & "Drachenparade", zeilen(0))
        Assert.Equal("14:00" & vbNewLine & "12:00", zeilen(1))
        Assert.Equal("Drachenflug" & vbNewLine & "Wildwasserbahn" & vbNewLine & "Geisterbahn", zeilen(2))
        ' Each of the three waits must be a positive whole number of minutes with no leading zero.
        Assert.Matches("^[1-9]\d* Min\.\r\n[1-9]\d* Min\.\r\n[1-9]\d* Min\.$", zeilen(3))
        ' display.png loses its top 200 pixels.
        Assert.Equal("400", zeilen(4))
        ' Index 6 holds the show times at 17:30, when both shows read Geschlossen.
        Assert.Equal("Geschlossen" & vbNewLine & "Geschlossen", zeilen(6))
    End Sub

    <Fact>
    Public Sub Button2_ListsTheSavedGamesAndAllowsOKOnlyForAFilledSlot()
        Dim laden = BrideNia.My.MyProject.Forms.SpielladenFenster
        Dim zeilen As New List(Of String)
        Dim ok As New List(Of Boolean)
        ' Max=2 gives two slots with only slot 1 filled; 43200 and 36000 are seconds, shown as the
        ' day fractions 0.5 and 36000/86400.
        Dim ini = "[Spielstände]" & vbCrLf & "Max=2" & vbCrLf & "[Spielstand1]" & vbCrLf & "000000=" & ZahlAlsZeichen(46000) & vbCrLf &
                  "000001=" & ZahlAlsZeichen(43200) & vbCrLf & "00000C=" & ZahlAlsZeichen(2) & vbCrLf & "00000E=" & ZahlAlsZeichen(3) & vbCrLf &
                  "000003=" & ZahlAlsZeichen(36000) & vbCrLf
        MitDatei("savegame.ini", ini,
            Sub() MitFenster(Now, Spieler(), Sub(f) Zeigen(laden, Sub() f.Button2.PerformClick(),
                Sub()
                    ' Each row is selected in turn, the state of OK is read, and the row is
                    ' deselected again, so only one row is ever selected.
                    For Each eintrag As ListViewItem In laden.ListView1.Items
                        zeilen.Add(String.Join(";", eintrag.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
                        eintrag.Selected = True
                        ok.Add(laden.Button1.Enabled)
                        eintrag.Selected = False
                    Next
                    ' Row 1 is the filled slot, and OK on it closes the window with
                    ' DialogResult.OK.
                    laden.ListView1.Items(1).Selected = True
                    laden.Button1.PerformClick()
                End Sub)))
        Assert.Equal({"Autosave", "1;" & CStr(Date.FromOADate(46000)) & " " & CStr(Date.FromOADate(0.5)) & ";2;3;" & CStr(Date.FromOADate(36000 / 86400)), "2"}, zeilen)
        ' OK is enabled only on slot 1, not on Autosave or the empty slot 2.
        Assert.Equal({False, True, False}, ok)
        Assert.Equal(DialogResult.OK, laden.DialogResult)
    End Sub

    <Fact>
    Public Sub Button3_ScrollsTheCreditsUntilTheyAreGone()
        Dim credits = BrideNia.My.MyProject.Forms.CreditFenster
        Dim oben As New List(Of Integer)
        ' The timer stops itself, so it fires once, 500 ms after the credits appear.
        Dim uhr As New Timer With {.Interval = 500}
        AddHandler uhr.Tick, Sub()
                                 uhr.Stop()
                                 oben.Add(credits.Label1.Top)
                                 ' Jump to the end of the text; the next step scrolls it out.
                                 credits.Label1.Top = 1 - credits.Label1.Height
                             End Sub
        MitFenster(Now, Spieler(), Sub(f) Zeigen(credits, Sub() f.Button3.PerformClick(), Sub()
                                                                                               oben.Add(credits.Label1.Top)
                                                                                               uhr.Start()
                                                                                           End Sub))
        ' Between showing and the tick the label must have moved up.
        Assert.True(oben(1) < oben(0))
        Assert.False(credits.Visible)
        Assert.StartsWith("Programmierung:", credits.Label1.Text)
    End Sub

    <Fact>
    Public Sub DoubleBufferedPanel_PaintsBufferedAndRedrawsOnResize()
        ' GetStyle is protected on Control, so it is called through reflection.
        Dim getStyle = GetType(Control).GetMethod("GetStyle", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using panel As New DoubleBufferedPanel
            Assert.True(CBool(getStyle.Invoke(panel, {ControlStyles.OptimizedDoubleBuffer})))
            Assert.True(CBool(getStyle.Invoke(panel, {ControlStyles.ResizeRedraw})))
        End Using
    End Sub
End Class
