' Wraps a fade animation and re-raises its Completed event as FadeOutComplete, so a host can react
' once fading has finished.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Partial Public Class FadeMsgBox
    Inherits UserControl
    Public Event FadeOutComplete(ByRef sender As Object, ByVal e As EventArgs)

    Public Sub New()
        InitializeComponent()
        AddHandler animFade.Completed, AddressOf animFadeOut_Completed
    End Sub

    Private Sub animFadeOut_Completed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent FadeOutComplete(Me, e)
    End Sub
End Class
