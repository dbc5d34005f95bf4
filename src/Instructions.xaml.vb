' Panel that collapses itself from its close-button handler; setting Visibility back to Visible
' shows it again.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Partial Public Class Instructions
    Inherits UserControl

    Public Sub New()
        InitializeComponent()

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.Visibility = Visibility.Collapsed
    End Sub
End Class
