''' <summary>
''' Lists the save slots stored in data\savegame.ini so the user can pick one, and closes with
''' DialogResult OK or Cancel for the caller to read. listefüllen builds one row per slot, and rows
''' of filled slots get extra columns. The selection handler enables Button1 only when a selected
''' row has those columns.
''' </summary>
Public Class SpielladenFenster
    Dim Ini As New IniDatei
    Private Sub SpielladenFenster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each column's width is Label1's width after taking the header text, plus 120 pixels of
        ' padding.
        For i = 0 To ListView1.Columns.Count - 1 'BREITE DER SPALTEN AUSRECHNEN
            Label1.Text = ListView1.Columns(i).Text
            ListView1.Columns(i).Width = Label1.Width + 120
        Next
        listefüllen()
        ' Stays disabled until a filled slot is selected.
        Button1.Enabled = False
    End Sub
    Private Sub SpielladenFenster_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Keeps both buttons right-aligned: 12 pixels from the form's edge and 6 pixels between
        ' them.
        Button2.Left = Me.Width - Button2.Width - 12
        Button1.Left = Button2.Left - Button1.Width - 6
        ListView1.Width = Me.Width - ListView1.Left * 2
        ListView1.Height = Button1.Top - 18
    End Sub
    Sub listefüllen()
        Ini.Pfad = My.Application.Info.DirectoryPath & "\data\" & "savegame.ini"
        ' The loop runs from 0 to Anz inclusive, so Anz+1 rows result, with row 0 as Autosave; if
        ' Max is missing, Val("") gives 0 and only Autosave is listed.
        Dim Anz As Integer = Val(Ini.WertLesen("Spielstände", "Max", "", 1024))
        ListView1.Items.Clear()
        For i = 0 To Anz
            If i = 0 Then
                ListView1.Items.Add("Autosave")
            Else
                ListView1.Items.Add(i)
            End If
            Dim Wert As String = Ini.WertLesen("Spielstand" & i, "000000", "", 1024)
            ' Empty slots keep only their name cell (SubItems.Count = 1), which the selection
            ' handler uses to keep Button1 disabled.
            If Wert <> "" And Wert <> "Lesefehler" Then
                Dim Zahl As Integer = ZeichenAlsZahl(Wert)
                Dim Timestamp As DateTime = DateTime.FromOADate(Zahl)
                Wert = Ini.WertLesen("Spielstand" & i, "000001", "", 1024)
                Zahl = ZeichenAlsZahl(Wert)
                ' Dividing by 86400 turns seconds into a fraction of a day, e.g. 43200 → 0.5 →
                ' 12:00.
                Dim Uhrzeit As DateTime = DateTime.FromOADate(Zahl / 86400)
                ' Items(i) is the row just added, because the list was cleared first and rows are
                ' added in loop order.
                ListView1.Items(i).SubItems.Add(Timestamp & " " & Uhrzeit)
                Wert = Ini.WertLesen("Spielstand" & i, "00000C", "", 1024)
                Zahl = ZeichenAlsZahl(Wert)
                ListView1.Items(i).SubItems.Add(Zahl)
                Wert = Ini.WertLesen("Spielstand" & i, "00000E", "", 1024)
                Zahl = ZeichenAlsZahl(Wert)
                ListView1.Items(i).SubItems.Add(Zahl)
                Wert = Ini.WertLesen("Spielstand" & i, "000003", "", 1024)
                Zahl = ZeichenAlsZahl(Wert)
                Dim Datum As DateTime = DateTime.FromOADate(Zahl / 86400)
                ListView1.Items(i).SubItems.Add(Datum) 'Datum
            End If
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        Button1.Enabled = False
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items(i).Selected = True And ListView1.Items(i).SubItems.Count > 1 Then
                Button1.Enabled = True
            End If
        Next
    End Sub

End Class
