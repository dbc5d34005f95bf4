Option Strict On
Option Explicit On


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Rocky
    Inherits System.Windows.Controls.UserControl
    
    Friend WithEvents userControl As System.Windows.Controls.UserControl
    
    Friend WithEvents AnimRightJab As System.Windows.Media.Animation.Storyboard
    
    Friend WithEvents AnimLeftJab As System.Windows.Media.Animation.Storyboard
    
    Friend WithEvents animStep As System.Windows.Media.Animation.Storyboard
    
    Friend WithEvents animFall As System.Windows.Media.Animation.Storyboard
    
    Friend WithEvents animGetHit As System.Windows.Media.Animation.Storyboard
    
    Friend WithEvents animFall2 As System.Windows.Media.Animation.Storyboard
    
    Friend WithEvents animGetUp As System.Windows.Media.Animation.Storyboard
    
    Friend WithEvents animWin As System.Windows.Media.Animation.Storyboard
    
    Friend WithEvents LayoutRoot As System.Windows.Controls.Canvas
    
    Friend WithEvents ScaleRocky As System.Windows.Media.ScaleTransform
    
    Friend WithEvents RotateRocky As System.Windows.Media.RotateTransform
    
    Friend WithEvents LeftArm As System.Windows.Controls.Canvas
    
    Friend WithEvents leftForeArm As System.Windows.Shapes.Path
    
    Friend WithEvents leftUpperArm As System.Windows.Shapes.Path
    
    Friend WithEvents LeftLeg As System.Windows.Controls.Canvas
    
    Friend WithEvents leftLowerLeg As System.Windows.Shapes.Path
    
    Friend WithEvents leftUpperLeg As System.Windows.Shapes.Path
    
    Friend WithEvents RightLeg As System.Windows.Controls.Canvas
    
    Friend WithEvents rightLowerLeg As System.Windows.Shapes.Path
    
    Friend WithEvents rightUpperLeg As System.Windows.Shapes.Path
    
    Friend WithEvents head As System.Windows.Controls.Canvas
    
    Friend WithEvents ScaleHead As System.Windows.Media.ScaleTransform
    
    Friend WithEvents RotateHead As System.Windows.Media.RotateTransform
    
    Friend WithEvents MoveHead As System.Windows.Media.TranslateTransform
    
    Friend WithEvents face As System.Windows.Shapes.Path
    
    Friend WithEvents hair As System.Windows.Shapes.Path
    
    Friend WithEvents body As System.Windows.Shapes.Path
    
    Friend WithEvents RightArm As System.Windows.Controls.Canvas
    
    Friend WithEvents rightForeArm As System.Windows.Shapes.Path
    
    Friend WithEvents rightUpperArm As System.Windows.Shapes.Path
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        System.Windows.Application.LoadComponent(Me,New System.Uri("/BobbleHeadBoxing;component/Rocky.xaml", System.UriKind.Relative))
        Me.userControl = CType(Me.FindName("userControl"),System.Windows.Controls.UserControl)
        Me.AnimRightJab = CType(Me.FindName("AnimRightJab"),System.Windows.Media.Animation.Storyboard)
        Me.AnimLeftJab = CType(Me.FindName("AnimLeftJab"),System.Windows.Media.Animation.Storyboard)
        Me.animStep = CType(Me.FindName("animStep"),System.Windows.Media.Animation.Storyboard)
        Me.animFall = CType(Me.FindName("animFall"),System.Windows.Media.Animation.Storyboard)
        Me.animGetHit = CType(Me.FindName("animGetHit"),System.Windows.Media.Animation.Storyboard)
        Me.animFall2 = CType(Me.FindName("animFall2"),System.Windows.Media.Animation.Storyboard)
        Me.animGetUp = CType(Me.FindName("animGetUp"),System.Windows.Media.Animation.Storyboard)
        Me.animWin = CType(Me.FindName("animWin"),System.Windows.Media.Animation.Storyboard)
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Canvas)
        Me.ScaleRocky = CType(Me.FindName("ScaleRocky"),System.Windows.Media.ScaleTransform)
        Me.RotateRocky = CType(Me.FindName("RotateRocky"),System.Windows.Media.RotateTransform)
        Me.LeftArm = CType(Me.FindName("LeftArm"),System.Windows.Controls.Canvas)
        Me.leftForeArm = CType(Me.FindName("leftForeArm"),System.Windows.Shapes.Path)
        Me.leftUpperArm = CType(Me.FindName("leftUpperArm"),System.Windows.Shapes.Path)
        Me.LeftLeg = CType(Me.FindName("LeftLeg"),System.Windows.Controls.Canvas)
        Me.leftLowerLeg = CType(Me.FindName("leftLowerLeg"),System.Windows.Shapes.Path)
        Me.leftUpperLeg = CType(Me.FindName("leftUpperLeg"),System.Windows.Shapes.Path)
        Me.RightLeg = CType(Me.FindName("RightLeg"),System.Windows.Controls.Canvas)
        Me.rightLowerLeg = CType(Me.FindName("rightLowerLeg"),System.Windows.Shapes.Path)
        Me.rightUpperLeg = CType(Me.FindName("rightUpperLeg"),System.Windows.Shapes.Path)
        Me.head = CType(Me.FindName("head"),System.Windows.Controls.Canvas)
        Me.ScaleHead = CType(Me.FindName("ScaleHead"),System.Windows.Media.ScaleTransform)
        Me.RotateHead = CType(Me.FindName("RotateHead"),System.Windows.Media.RotateTransform)
        Me.MoveHead = CType(Me.FindName("MoveHead"),System.Windows.Media.TranslateTransform)
        Me.face = CType(Me.FindName("face"),System.Windows.Shapes.Path)
        Me.hair = CType(Me.FindName("hair"),System.Windows.Shapes.Path)
        Me.body = CType(Me.FindName("body"),System.Windows.Shapes.Path)
        Me.RightArm = CType(Me.FindName("RightArm"),System.Windows.Controls.Canvas)
        Me.rightForeArm = CType(Me.FindName("rightForeArm"),System.Windows.Shapes.Path)
        Me.rightUpperArm = CType(Me.FindName("rightUpperArm"),System.Windows.Shapes.Path)
    End Sub
    
    Private _contentLoaded As Boolean
End Class
