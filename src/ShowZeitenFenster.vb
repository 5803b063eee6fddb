' A form that shows a background loaded from the application folder with its top 200 pixel rows
' cut off. On each resize it keeps its labels and close button placed relative to the window's
' width and height, and the button closes it.
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D

Public Class ShowZeitenFenster
    Private Sub ShowZeitenFenster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Using bg = Image.FromFile(My.Application.Info.DirectoryPath & "/hintergründe/display.png")
            Me.BackgroundImage = EntferneWasserzeichen(bg)
        End Using
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Me.Close()

    End Sub

    Private Sub ShowZeitenFenster_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' With Option Strict Off, the Double from Width / 2 is rounded to Integer; at width 800,
        ' Label4 ends 3 pixels left of 400, and Label2 and Label5 start at 403.
        Label2.Left = Me.Width / 2 + 3
        Label4.Left = Me.Width / 2 - Label4.Width - 3
        Label5.Left = Me.Width / 2 + 3
        Label6.Left = Me.Width - Label6.Width - 6
        Button1.Left = Me.Width - Button1.Width - 6
        Button1.Top = Me.Height - Button1.Height - 6
    End Sub
    Private Function EntferneWasserzeichen(bild As Image) As Image
        Dim originalWidth = bild.Width
        Dim originalHeight = bild.Height

        Dim cropHeight = 200
        Dim cropRect As New Rectangle(0, cropHeight, originalWidth, originalHeight - cropHeight)

        Dim bitmap As New Bitmap(cropRect.Width, cropRect.Height)
        Using g As Graphics = Graphics.FromImage(bitmap)
            g.DrawImage(bild, New Rectangle(0, 0, bitmap.Width, bitmap.Height), cropRect, GraphicsUnit.Pixel)
        End Using

        Return bitmap
    End Function

End Class
