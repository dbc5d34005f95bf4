' Code-behind whose constructor only loads the RoundClock markup through InitializeComponent.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media.Animation

Partial Public Class RoundClock

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
