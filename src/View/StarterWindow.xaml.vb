Namespace View

    ' Starterfenster: ein Button je PCD-Version
    Partial Public Class StarterWindow
        Public Sub New(viewModel As Starter.Presentation.StarterViewModel)
            InitializeComponent()
            DataContext = viewModel
            If viewModel.PCDVersions.Count > 0 Then SizeToContent = SizeToContent.Height
        End Sub

        ' startet die Version des geklickten Buttons
        Private Sub Version_Click(sender As Object, e As RoutedEventArgs)
            Try
                CType(DataContext, Starter.Presentation.StarterViewModel).StartVersion(CType(sender, Button).DataContext)
            Catch ex As System.Exception
                ' Programmdatei fehlt oder ist nicht startbar
                MessageBox.Show(ex.Message, Title, MessageBoxButton.OK, MessageBoxImage.Warning)
            End Try
        End Sub

        ' nach dem Layout unten links im Arbeitsbereich andocken
        Private Sub StarterWindow_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered
            Top = SystemParameters.WorkArea.Bottom - ActualHeight
            Left = SystemParameters.WorkArea.Left
        End Sub
    End Class

End Namespace
