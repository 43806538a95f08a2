Namespace Global.Starter.Common

    ' eine PCD-Version: angezeigter Name und Programmdatei, die sie startet
    Public Class PCDVersion
        Public Property Name As String
        Public Property Path As String
    End Class

End Namespace
