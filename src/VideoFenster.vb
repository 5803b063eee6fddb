''' <summary>
''' Shows a ride's onride video: the browser navigates to VideoUrl when the window loads.
''' </summary>
Public Class VideoFenster
    Public Property VideoUrl As String

    Private Sub VideoFenster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate(VideoUrl)
    End Sub
End Class
