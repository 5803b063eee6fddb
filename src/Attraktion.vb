''' <summary>
''' A ride as LadeAttraktionenAusIni reads it from park.ini. BerechneNachfrage and
''' BerechneWartezeiten use it as a dictionary key.
''' </summary>
Public Class Attraktion
    Public Property Name As String
    Public Property Typ As String
    Public Property KapazitätProStunde As Integer
End Class

''' <summary>
''' The base weights of demand that HoleBasisgewicht reads for each ride type.
''' </summary>
Public Class Attraktivität
    Public Property Thrill As Double = 3.0
    Public Property Family As Double = 2.0
    Public Property Kinder As Double = 1.5
    Public Property Show As Double = 2.5
    Public Property Restaurant As Double = 1.8
    Public Property Imbiss As Double = 1.2
    Public Property Shop As Double = 0.8
End Class
