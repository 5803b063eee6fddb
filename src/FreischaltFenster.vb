Public Class FreischaltFenster
    ''' <summary>
    ''' The activation check: Code must be the character sum of Text as four hex digits, and
    ''' KaufDatum a date no later than today.
    ''' </summary>
    Public Function PasswortOK(Text As String, Code As String, KaufDatum As String) As Boolean
        Return Code = ZahlAlsHex(QuersummeAusZeichenkette(Text), 4) AndAlso IsDate(KaufDatum) AndAlso CDate(KaufDatum) <= Today
    End Function
End Class
