Option Strict On
Option Explicit On


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RoundClock
    Inherits System.Windows.Controls.UserControl
    
    Friend WithEvents animCountDown As System.Windows.Media.Animation.Storyboard
    
    Friend WithEvents LayoutRoot As System.Windows.Controls.Canvas
    
    Friend WithEvents BackFace As System.Windows.Shapes.Rectangle
    
    Friend WithEvents ForeFace As System.Windows.Shapes.Path
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        System.Windows.Application.LoadComponent(Me,New System.Uri("/BobbleHeadBoxing;component/RoundClock.xaml", System.UriKind.Relative))
        Me.animCountDown = CType(Me.FindName("animCountDown"),System.Windows.Media.Animation.Storyboard)
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Canvas)
        Me.BackFace = CType(Me.FindName("BackFace"),System.Windows.Shapes.Rectangle)
        Me.ForeFace = CType(Me.FindName("ForeFace"),System.Windows.Shapes.Path)
    End Sub
    
    Private _contentLoaded As Boolean
End Class
