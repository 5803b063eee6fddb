''' <summary>
''' A shared message box: callers set title, image, text and button visibility, then call
''' ShowDialog.
''' </summary>
Public Class MeldungDialog
End Class
