Namespace View

    ' Starterfenster: eine Zeile je PCD-Version
    Partial Public Class StarterWindow
        Public Sub New(viewModel As Starter.Presentation.StarterViewModel)
            InitializeComponent()
            DataContext = viewModel
            If viewModel.PCDVersions.Count > 0 Then SizeToContent = SizeToContent.Height
        End Sub

        ' nach dem Layout unten links im Arbeitsbereich andocken
        Private Sub StarterWindow_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered
            Top = SystemParameters.WorkArea.Height - ActualHeight
            Left = SystemParameters.WorkArea.Left
        End Sub
    End Class

End Namespace
