Imports Starter.DataAccessXMLFile
Imports Starter.Presentation

' Leser und ViewModel, verbunden wie in Application.ComposeObjects; eine Klasse, da alle Tests Settings.xml im Startverzeichnis schreiben
Public Class StarterTests
    ''' <summary>
    ''' This is the same directory that XMLSettingsReader and LogfileWriter use, so files written
    ''' here are the ones they read.
    ''' </summary>
    Private Shared ReadOnly StartDirectory As String = AppContext.BaseDirectory

    ''' <summary>
    ''' Both files must exist before the readers are built, because XMLSettingsReader and
    ''' StarterViewModel load them in their constructors. Each call overwrites the shared
    ''' Settings.xml.
    ''' </summary>
    Private Shared Function Compose(versions As String) As StarterViewModel
        IO.File.WriteAllText(IO.Path.Combine(StartDirectory, "TestVersions.xml"), versions)
        ' A relative name, resolved against the start directory by XMLSettingsReader.
        IO.File.WriteAllText(IO.Path.Combine(StartDirectory, "Settings.xml"), "<Settings><VersionsFile>TestVersions.xml</VersionsFile></Settings>")
        Return New StarterViewModel(New XMLVersionReader(New XMLSettingsReader))
    End Function

    <Fact>
    Public Sub ListsVersionsInFileOrder()
        ' The names are in descending order, so any sorting would fail the asserts.
        Dim viewModel = Compose("<Versions><Version Name=""PCD 2"" Path=""/opt/pcd2""/><Version Name=""PCD 1"" Path=""/opt/pcd1""/></Versions>")
        Assert.Equal({"PCD 2", "PCD 1"}, viewModel.PCDVersions.Select(Function(v) v.Name))
        Assert.Equal({"/opt/pcd2", "/opt/pcd1"}, viewModel.PCDVersions.Select(Function(v) v.Path))
    End Sub

    <Fact>
    Public Sub EmptyVersionsFileGivesNoVersions()
        Assert.Equal(0, Compose("<Versions></Versions>").PCDVersions.Count)
    End Sub

    <Fact>
    Public Sub MissingSettingsFileThrows()
        IO.File.Delete(IO.Path.Combine(StartDirectory, "Settings.xml"))
        Assert.Throws(Of IO.FileNotFoundException)(Function() New XMLSettingsReader)
    End Sub

    <Fact>
    Public Sub LogfileWriterWritesTraceToLogfile()
        Dim listener As TextWriterTraceListener = Nothing
        ' Only the constructor's side effect matters: it adds the listener to the global
        ' Trace.Listeners, where it stays after the test.
        Dim writer As New LogfileWriter(listener)
        Assert.NotNull(listener)
        ' A fresh GUID cannot match lines left in Logfile.txt by earlier runs.
        Dim line As String = Guid.NewGuid().ToString()
        Trace.WriteLine(line)
        Assert.Contains(line, IO.File.ReadAllText(IO.Path.Combine(StartDirectory, "Logfile.txt")))
    End Sub

    <Fact, Runtime.Versioning.UnsupportedOSPlatform("windows")> ' Shell-Skript als Programmdatei
    Public Sub StartVersionRunsTheProgramOfTheVersion()
        Dim script As String = IO.Path.Combine(StartDirectory, "pcd.sh")
        Dim marker As String = IO.Path.Combine(StartDirectory, "pcd.started")
        ' Deleting the marker first means a marker left over from an earlier run cannot pass the
        ' test.
        IO.File.Delete(marker)
        IO.File.WriteAllText(script, $"#!/bin/sh{vbLf}touch '{marker}'{vbLf}")
        ' Process.Start runs the file directly, so it needs the execute bit.
        IO.File.SetUnixFileMode(script, IO.UnixFileMode.UserRead Or IO.UnixFileMode.UserWrite Or IO.UnixFileMode.UserExecute)
        Dim viewModel = Compose($"<Versions><Version Name=""PCD"" Path=""{script}""/></Versions>")
        viewModel.StartVersion(viewModel.PCDVersions(0))
        ' The script runs in its own process, so the test polls for up to 5000 ms; SpinUntil
        ' returns False on timeout.
        Assert.True(Threading.SpinWait.SpinUntil(Function() IO.File.Exists(marker), 5000))
    End Sub
End Class
