''' <summary>
''' Runs the main window and the application object outside the normal program start and checks what
''' they set up and undo. A Load handler records the title, border, window state and process
''' priority, and closing must restore Normal priority. The licence gate is exercised through
''' OnStartup, OnCreateMainForm and IstFreigeschaltet, both without an activation file and with one
''' that holds a rejected code.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Start_InitGameSetsUpTheWindowAndCloseRestoresTheSystem()
        Dim f As New Hauptfenster
        Dim zustand As String = ""
        ' Read during Load, before Xvfb (which has no window manager) reports the real state.
        AddHandler f.Load, Sub() zustand = f.Text & " " & f.FormBorderStyle.ToString() & " " & f.WindowState.ToString() & " " & Process.GetCurrentProcess().PriorityClass.ToString()
        f.Show()
        Assert.Equal("BrideNia None Maximized High", zustand)
        Assert.Equal(4, CType(Lies(f, "Attraktionendaten"), List(Of Attraktion)).Count)
        Assert.Single(CType(Lies(f, "Spielerdaten"), Hauptfenster.tSpielerdaten()))
        f.Close()
        Assert.Equal(ProcessPriorityClass.Normal, Process.GetCurrentProcess().PriorityClass)
    End Sub

    <Fact>
    Public Sub Start_TheLicenceGateCancelsTheStartAndHauptfensterIsTheMainForm()
        Dim app As New BrideNia.My.MyApplication
        Dim e As New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)(New List(Of String)))
        Dim weiter As Boolean
        ' OnStartup is protected, so it is invoked by reflection. Antworten answers each dialog
        ' with OK, and the first entry it returns is expected to hold the refusal title and
        ' message, joined by a bar.
        Dim gesagt = Antworten(Sub() weiter = CBool(GetType(ApplicationServices.WindowsFormsApplicationBase).GetMethod("OnStartup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, {e})), "OK")
        Assert.True(e.Cancel)
        Assert.False(weiter)
        Assert.Equal("Nicht freigeschaltet|Diese Kopie von BrideNia ist nicht freigeschaltet.", gesagt(0))
        GetType(BrideNia.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Dim hauptform = GetType(ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app)
        Assert.IsType(Of Hauptfenster)(hauptform)
    End Sub

    <Fact>
    Public Sub IstFreigeschaltet_RefusesAMissingActivationAndAWrongCode()
        Dim datei = BrideNia.My.MyProject.Application.Info.Title & ".ini"
        ' The check depends on no activation file being present in Ordner when the test starts.
        Assert.False(IO.File.Exists(Ordner & datei))
        Assert.False(IstFreigeschaltet())
        ' A complete activation section is still refused when its code does not match.
        MitDatei(datei, "[Aktivierung]" & vbCrLf & "Benutzer=Erika Beispiel" & vbCrLf & "Serie=4711" & vbCrLf & "Datum=01.02.2020" & vbCrLf & "Code=0000" & vbCrLf,
                 Sub() Assert.False(IstFreigeschaltet()))
    End Sub
End Class
