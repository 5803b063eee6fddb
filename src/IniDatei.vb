''' <summary>
''' Reads values from a Windows ini file (ANSI, Windows-1252) as GetPrivateProfileString does:
''' section and key names match without regard to case.
''' </summary>
Public Class IniDatei
    Public Property Pfad As String

    ''' <summary>
    ''' The value is everything after the first "=", at most Größe characters; Standard when the
    ''' section or key is missing, "Lesefehler" when the file can't be read.
    ''' </summary>
    Public Function WertLesen(Sektion As String, Schlüssel As String, Standard As String, Größe As Integer) As String
        Dim Zeilen() As String
        Dim InSektion As Boolean = False
        Try
            Zeilen = IO.File.ReadAllLines(Pfad, Text.Encoding.GetEncoding(1252))
        Catch
            Return "Lesefehler"
        End Try
        For Each Zeile As String In Zeilen
            Dim Gleich As Integer = Zeile.IndexOf("="c)
            If Zeile.Trim().StartsWith("[") Then
                InSektion = String.Equals(Zeile.Trim().TrimStart("["c).TrimEnd("]"c).Trim(), Sektion, StringComparison.OrdinalIgnoreCase)
            ElseIf InSektion And Gleich > 0 Then
                If String.Equals(Zeile.Substring(0, Gleich).Trim(), Schlüssel, StringComparison.OrdinalIgnoreCase) Then
                    Return Left(Zeile.Substring(Gleich + 1).Trim(), Größe)
                End If
            End If
        Next
        Return Standard
    End Function
End Class
