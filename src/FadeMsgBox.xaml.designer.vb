Partial Public Class FadeMsgBox
    Inherits System.Windows.Controls.UserControl
    
    Friend WithEvents animFade As System.Windows.Media.Animation.Storyboard
    
    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    
    Friend WithEvents rectangle As System.Windows.Shapes.Rectangle
    
    Friend WithEvents textBlock As System.Windows.Controls.TextBlock
    
    Private _contentLoaded As Boolean
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        System.Windows.Application.LoadComponent(Me, New System.Uri("/BobbleHeadBoxing;component/FadeMsgBox.xaml", System.UriKind.Relative))
        Me.animFade = CType(Me.FindName("animFade"), System.Windows.Media.Animation.Storyboard)
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), System.Windows.Controls.Grid)
        Me.rectangle = CType(Me.FindName("rectangle"), System.Windows.Shapes.Rectangle)
        Me.textBlock = CType(Me.FindName("textBlock"), System.Windows.Controls.TextBlock)
    End Sub
End Class
