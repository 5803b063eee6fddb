''' <summary>
''' The new-game window; ErmittleStartPosition reads the chosen start world from its ComboBox3.
''' </summary>
Public Class NeuesSpielFenster
End Class
