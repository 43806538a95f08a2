Namespace Global.Starter.DataAccessXMLFile

    ' liest die PCD-Versionen aus der Versionsdatei der Einstellungen
    Public Class XMLVersionReader
        Private ReadOnly settingsReader As XMLSettingsReader

        Public Sub New(settingsReader As XMLSettingsReader)
            Me.settingsReader = settingsReader
        End Sub

        ' Versionen in der Reihenfolge der Datei
        Public Function ReadVersions() As List(Of Common.PCDVersion)
            Return XDocument.Load(settingsReader.VersionsFile).Root.<Version>.
                Select(Function(v) New Common.PCDVersion With {.Name = v.@Name, .Path = v.@Path}).ToList()
        End Function
    End Class

End Namespace
