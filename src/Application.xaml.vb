Imports System.Windows
Imports Starter
Imports Starter.Common

Partial Public Class Application
    Inherits System.Windows.Application

    Private ArbeitsBereich As System.Windows.Rect = SystemParameters.WorkArea

    Private Shared SharedTraceListener As TextWriterTraceListener ' globale Variable für {StartDirectory}\Logfile.txt bzw. {StartDirectory}\Debug\Logfile.txt
    Private Shared starterWindow As View.StarterWindow ' Fenster mit mehreren eingebetteten Views
    Private Shared setupVersionWindow As View.SetupVersionsWindow
    Private Shared viewModel As Presentation.StarterViewModel

    ' Startroutine
    Protected Overrides Sub OnStartup(ByVal e As System.Windows.StartupEventArgs)
        MyBase.OnStartup(e)
        Dim methodName As String = $"{NameOf(Application)} - {NameOf(OnStartup)}"
        Try
            Dim processName As String = System.Diagnostics.Process.GetCurrentProcess.ProcessName
            ' More than one process with this name means another copy is already running; End
            ' then stops this process before any window or log is set up.
            If System.Diagnostics.Process.GetProcessesByName(processName).Length > 1 Then
                MessageBox.Show("Application is running already", processName, MessageBoxButton.OK, MessageBoxImage.Information)
                End
            End If
            ' ComposeObjects shows its own error message and ends the program on a failure.
            ComposeObjects()
            ' The window is shown far off-screen first, so it is laid out before being placed
            ' and does not appear at a default position.
            Application.Current.MainWindow.Top = 10000
            Application.Current.MainWindow.Left = -10000
            Application.Current.MainWindow.Show()
            If viewModel.PCDVersions.Count = 0 Then
                ' Docks the window bottom-left. Example: work area bottom 1040 and window
                ' height 300 give Top = 740.
                Application.Current.MainWindow.Top = ArbeitsBereich.Bottom - Application.Current.MainWindow.Height
                Application.Current.MainWindow.Left = ArbeitsBereich.Left
            End If
        Catch ex As System.Exception
            ' StarterApplication kann wegen eines Fehlers im Startprozess nicht ausgeführt werden
            MessageBox.Show(ex.Message, methodName, MessageBoxButton.OK, MessageBoxImage.Warning)
            Shutdown()
        End Try
    End Sub


    ' Initialisierung aller Klassen
    Private Shared Sub ComposeObjects()
        Dim methodName As String = $"{NameOf(Application)} - {NameOf(ComposeObjects)}"
        Try
            Dim writer As New DataAccessXMLFile.LogfileWriter(SharedTraceListener)

            Trace.WriteLine(String.Empty)
            Trace.WriteLine(methodName)
            ' This local shadows the field of the same name; the field is read once when the
            ' Application is constructed.
            Dim ArbeitsBereich As System.Windows.Rect = SystemParameters.WorkArea ' rechteckiger verfügbaerer Bereich auf dieser Anzeige (ohne Taskleiste)|Bildschirmbereich ohne Taskbar
            Dim PrimaryScreenWidth As Double = SystemParameters.PrimaryScreenWidth ' Breite der primären Anzeige mit der Taskleiste|Bildschirmbereich minus Leisten
            Dim PrimaryScreenHeight As Double = SystemParameters.PrimaryScreenHeight ' Höhe der primären Anzeige mit der Taskleiste
            Dim FullPrimaryScreenWidth As Double = SystemParameters.FullPrimaryScreenWidth ' Breite der primären Anzeige ohne Taskbar
            Dim FullPrimaryScreenHeight As Double = SystemParameters.FullPrimaryScreenHeight ' Höhe der primären Anzeige ohne Taskbar
            Trace.WriteLine($"{methodName} {NameOf(ArbeitsBereich)}: Left={ArbeitsBereich.Left}, Top={ArbeitsBereich.Top}, Width={ArbeitsBereich.Width}, Height={ArbeitsBereich.Height}")
            Trace.WriteLine($"{methodName} {NameOf(PrimaryScreenWidth)}={PrimaryScreenWidth}, {NameOf(PrimaryScreenHeight)}={PrimaryScreenHeight}")
            Trace.WriteLine($"{methodName} {NameOf(FullPrimaryScreenWidth)}={FullPrimaryScreenWidth}, {NameOf(FullPrimaryScreenHeight)}={FullPrimaryScreenHeight}")
            Trace.WriteLine(String.Empty)

            ' The construction order follows the dependencies: settings reader, version
            ' reader, view model, then window.
            Dim settingsReader As New DataAccessXMLFile.XMLSettingsReader
            Dim versionReader As New DataAccessXMLFile.XMLVersionReader(settingsReader)
            viewModel = New Presentation.StarterViewModel(versionReader)
            starterWindow = New View.StarterWindow(viewModel)
            ' OnStartup positions and shows the window through MainWindow, so it must be set
            ' here.
            Application.Current.MainWindow = starterWindow

            Trace.WriteLine(String.Empty)
            Trace.WriteLine($"{NameOf(View.StarterWindow)}.{NameOf(View.StarterWindow.SizeToContent)}={starterWindow.SizeToContent}")
            Trace.WriteLine(String.Empty)
        Catch ex As System.Exception
            ' StarterApplication kann wegen eines Fehlers im Initialisierungsprozess nicht ausgeführt werden
            MessageBox.Show(ex.Message, methodName, MessageBoxButton.OK, MessageBoxImage.Warning)
            End
        End Try
    End Sub

End Class
