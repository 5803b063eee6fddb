''' <summary>
''' What the tests share: answering MeldungDialog, the private game state of Hauptfenster that the
''' board of the game would set, and data files beside the built program.
''' </summary>
Friend Module Hilfe
    Friend ReadOnly Ordner As String = BrideNia.My.MyProject.Application.Info.DirectoryPath & "/data/"

    Friend Function Meldung() As MeldungDialog
        Return BrideNia.My.MyProject.Forms.MeldungDialog
    End Function

    ''' <summary>
    ''' Runs aktion and answers each MeldungDialog it shows with the next of knöpfe ("Ja", "Nein"
    ''' or "OK"); returns the title and text of each, joined by "|". The default instance raises
    ''' Shown only once under Mono, so each showing is caught by VisibleChanged.
    ''' </summary>
    Friend Function Antworten(aktion As Action, ParamArray knöpfe() As String) As List(Of String)
        Dim m = Meldung()
        Dim gesagt As New List(Of String)
        Zeigen(m, aktion,
            Sub()
                Dim knopf As Button = m.OK_Button
                If gesagt.Count < knöpfe.Length AndAlso knöpfe(gesagt.Count) = "Ja" Then knopf = m.Button2
                If gesagt.Count < knöpfe.Length AndAlso knöpfe(gesagt.Count) = "Nein" Then knopf = m.Button3
                gesagt.Add(m.Text & "|" & m.Label1.Text)
                ' An unexpected dialog or a hidden button closes with Cancel, so no test hangs.
                If gesagt.Count > knöpfe.Length OrElse Not knopf.Visible Then knopf = m.Cancel_Button : knopf.Visible = True
                knopf.PerformClick()
            End Sub)
        Assert.Equal(knöpfe.Length, gesagt.Count)
        Return gesagt
    End Function

    ''' <summary>
    ''' Runs aktion; once it shows fenster, beimZeigen runs in the window's message loop.
    ''' </summary>
    Friend Sub Zeigen(fenster As Form, aktion As Action, beimZeigen As Action)
        Dim handler As EventHandler = Sub() If fenster.Visible Then fenster.BeginInvoke(beimZeigen)
        AddHandler fenster.VisibleChanged, handler
        Try
            aktion()
        Finally
            RemoveHandler fenster.VisibleChanged, handler
        End Try
    End Sub

    ''' <summary>
    ''' Opens a main window as the program does, then sets the park time and one player the way
    ''' the board of the game would; runs aktion and closes the window.
    ''' </summary>
    Friend Sub MitFenster(zeit As Date, spieler As Hauptfenster.tSpielerdaten, aktion As Action(Of Hauptfenster), Optional besucher As Integer = 0)
        Dim f As New Hauptfenster
        f.Show()
        Try
            Setze(f, "Parkdaten", New Hauptfenster.tParkdaten With {.Zeit = zeit, .Besucherzahl = besucher})
            Setze(f, "Spielerdaten", New Hauptfenster.tSpielerdaten() {spieler})
            aktion(f)
        Finally
            f.Close()
        End Try
    End Sub

    Friend Function Spieler(Optional größe As Byte = 150, Optional alter As Byte = 30, Optional liste As String = "", Optional feld As Integer = 0) As Hauptfenster.tSpielerdaten
        Return New Hauptfenster.tSpielerdaten With {.Aktiv = True, .Größe = größe, .Alter = alter, .Liste = liste, .Feld = feld}
    End Function

    Friend Function Spieler(f As Hauptfenster) As Hauptfenster.tSpielerdaten
        Return CType(Lies(f, "Spielerdaten"), Hauptfenster.tSpielerdaten())(0)
    End Function

    Friend Sub Setze(f As Hauptfenster, feld As String, wert As Object)
        GetType(Hauptfenster).GetField(feld, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, wert)
    End Sub

    Friend Function Lies(ziel As Object, feld As String) As Object
        Return ziel.GetType().GetField(feld, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ziel)
    End Function

    ''' <summary>
    ''' Writes inhalt (Windows-1252) as data\name for aktion, then puts back what was there.
    ''' </summary>
    Friend Sub MitDatei(name As String, inhalt As String, aktion As Action)
        Dim pfad = Ordner & name
        Dim vorher As Byte() = If(IO.File.Exists(pfad), IO.File.ReadAllBytes(pfad), Nothing)
        IO.File.WriteAllText(pfad, inhalt, Text.Encoding.GetEncoding(1252))
        Try
            aktion()
        Finally
            If vorher Is Nothing Then IO.File.Delete(pfad) Else IO.File.WriteAllBytes(pfad, vorher)
        End Try
    End Sub

    ''' <summary>
    ''' Two-character code of a number, as the data files hold them.
    ''' </summary>
    Friend Function Code(zahl As Integer) As String
        Return Mid(ZahlAlsZeichen(zahl), 3, 2)
    End Function
End Module
