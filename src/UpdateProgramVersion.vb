' Miejsce na obsługę aktualizacji programu (Form1 trzyma tylko pole tego typu).
Public Class UpdateProgramVersion
End Class
