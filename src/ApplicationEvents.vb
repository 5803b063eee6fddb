Namespace My
    ' Startup: the licence gate. Without an activation the start is cancelled before the main
    ' window is created.
    Partial Friend Class MyApplication
        ''' <summary>
        ''' IstFreigeschaltet reads user, serial, date and code from the Aktivierung section of the
        ''' ini file named after the application title.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If Not IstFreigeschaltet() Then
                MeldungDialog.Text = "Nicht freigeschaltet"
                MeldungDialog.PictureBox1.Image = Image.FromFile(My.Application.Info.DirectoryPath & "/meldung/information.png")
                MeldungDialog.Label1.Text = "Diese Kopie von BrideNia ist nicht freigeschaltet."
                MeldungDialog.Cancel_Button.Visible = False
                ' Only OK is offered, and the dialog result is never read, so every answer leads
                ' to the same cancellation.
                MeldungDialog.OK_Button.Visible = True
                MeldungDialog.Button1.Visible = False
                MeldungDialog.Button2.Visible = False
                MeldungDialog.Button3.Visible = False
                MeldungDialog.ShowDialog()
                ' Cancel is set only after ShowDialog returns, so the message stays visible until
                ' the player closes it.
                e.Cancel = True
            End If
        End Sub
    End Class
End Namespace
