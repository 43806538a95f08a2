Namespace Global.Starter.Presentation

    ' Daten des Starterfensters
    Public Class StarterViewModel
        Public ReadOnly Property PCDVersions As List(Of Common.PCDVersion)

        Public Sub New(versionReader As DataAccessXMLFile.XMLVersionReader)
            ' The versions are read once, here; errors from reading the files propagate out of
            ' New, and later changes to the file are not seen.
            PCDVersions = versionReader.ReadVersions()
        End Sub

        ' startet die Programmdatei der gewählten Version
        Public Sub StartVersion(version As Common.PCDVersion)
            ' If the file is missing or cannot be started, an exception goes to the caller, which
            ' shows it in a message box.
            Process.Start(version.Path)
        End Sub
    End Class

End Namespace
