Namespace Global.Starter.DataAccessXMLFile

    ' liest {StartDirectory}\Settings.xml
    Public Class XMLSettingsReader
        ' Versionsdatei, relativ zum Startverzeichnis oder absolut
        Public ReadOnly Property VersionsFile As String

        Public Sub New()
            ' Throws FileNotFoundException when Settings.xml is absent, as the tests expect.
            Dim settings As XDocument = XDocument.Load(IO.Path.Combine(AppContext.BaseDirectory, "Settings.xml"))
            ' Combine returns the setting unchanged when it is rooted; otherwise it puts the start
            ' directory in front, so "v.xml" becomes {StartDirectory}\v.xml.
            VersionsFile = IO.Path.Combine(AppContext.BaseDirectory, settings.Root.<VersionsFile>.Value)
        End Sub
    End Class

End Namespace
