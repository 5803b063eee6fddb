' Credits window whose text starts just below the window's bottom edge and scrolls upward on a
' timer. It closes itself once the text has fully left the top. Load fills and positions the
' label, then enables the timer. A key press or a click closes the window early, and closing
' always stops the timer.
Imports System.ComponentModel

Public Class CreditFenster
    Private Sub CreditFenster_Load(sender As Object, e As EventArgs) Handles Me.Load
        CreditTextSetzen()
        Timer1.Enabled = True
    End Sub

    Private Sub CreditFenster_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Me.Close()
    End Sub

    Private Sub CreditFenster_Click(sender As Object, e As EventArgs) Handles Me.Click
        Me.Close()
    End Sub

    Public Sub CreditTextSetzen()
        Me.Label1.Text = "Programmierung:" + vbCrLf + "Max Mustermann" + vbCrLf + "Microsoft Copilot" + vbCrLf + vbCrLf +
                         "Grafik:" + vbCrLf + "Raltara" + vbCrLf + "Microsoft Copilot" + vbCrLf + vbCrLf +
                         "Musik:" + vbCrLf + "Echobrainz" + vbCrLf + "SoundGalleryBy" + vbCrLf + "KlangMeister" + vbCrLf + "MondaMusic" + vbCrLf + "HoggyArt" + vbCrLf + "StudioKolomna" + vbCrLf + vbCrLf +
                         "Sound:" + vbCrLf + "Max Mustermann" + vbCrLf + "100 Spectarcular Sound FX"

        Me.Label1.Text = Me.Label1.Text + vbCrLf + vbCrLf + "Video:" + vbCrLf + "RidesXL" + vbCrLf + "Theme Park Review" + vbCrLf + "Parkfan1" + vbCrLf + "HumberRides" + vbCrLf + "Thrilling-Fahrer" + vbCrLf + "Parkbesucher-Journal" + vbCrLf + "Phantasiaweb - Das Magazin" + vbCrLf + "RideReporter" + vbCrLf + "volksfestfreund42" + vbCrLf +
                                                          "NoLimitsKanal" + vbCrLf + "Coaster Toaster" + vbCrLf + "Coaster Life" + vbCrLf + "Theme Park Worldwide" + vbCrLf + "LUBA Coasters"
        Me.Label1.Text = Me.Label1.Text + vbCrLf + "More Bumps Ahead" + vbCrLf + "modellbauer99" + vbCrLf + "RideCam3D" + vbCrLf + "Theme Park Nomads" + vbCrLf + "themepark Fan" + vbCrLf + "beatcoaster" + vbCrLf + "Attractions Impressions" + vbCrLf + "TheThemeparkVideos" +
                                                          vbCrLf + "Amusement Park Views" + vbCrLf + vbCrLf + "Besondrer Dank an:" + vbCrLf + "Erika Beispiel" + vbCrLf + vbCrLf + "Weitere Spiele findet ihr auf:" + vbCrLf + "www.spiele.example"
        Me.Label1.Text = Me.Label1.Text + vbCrLf + vbCrLf + "Kontakt:" + vbCrLf + "kontakt@spiele.example" + vbCrLf + vbCrLf + "Ihr findet mich auf YouTube:" + vbCrLf + "SpieleKanal"
        ' Setting Top to the window height places the text just out of view below, so the scroll
        ' begins off-screen.
        Me.Label1.Top = Me.Height
        ' Centers the label horizontally using its width after the text is set, and Resize repeats
        ' this.
        Me.Label1.Left = CInt((Me.Width / 2) - (Me.Label1.Width / 2))
    End Sub

    Private Sub CreditFenster_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Label1.Left = CInt((Me.Width / 2) - (Me.Label1.Width / 2))
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Each tick moves the label up by the window height divided by 333, e.g. 2 pixels at
        ' height 666, so the step scales with the window size.
        Me.Label1.Top = CInt(Me.Label1.Top - (Me.Height / 333))
        ' The scroll ends once the label's bottom edge has passed the top, that is, once Top is at
        ' or above minus its height.
        If Me.Label1.Top <= (0 - Me.Label1.Height) Then
            Timer1.Enabled = False
            Me.Close()
        End If
    End Sub

    Private Sub CreditFenster_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Stops further ticks when the window is closed early by a key or a click, so Tick no
        ' longer moves the label or calls Close again.
        Me.Timer1.Enabled = False
    End Sub
End Class
