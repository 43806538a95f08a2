Namespace View

    ' Fenster zum Einrichten der Versionen; Application hält nur ein Feld dafür
    Public Class SetupVersionsWindow
        Inherits Window
    End Class

End Namespace
