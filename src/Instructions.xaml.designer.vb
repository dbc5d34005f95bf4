Partial Public Class Instructions
    Inherits System.Windows.Controls.UserControl
    
    Friend WithEvents LayoutRoot As System.Windows.Controls.Canvas
    
    Friend WithEvents btnClose As System.Windows.Controls.Button
    
    Friend WithEvents A_Key As System.Windows.Controls.Canvas
    
    Friend WithEvents S_Key As System.Windows.Controls.Canvas
    
    Friend WithEvents Left_Arrow_Key As System.Windows.Controls.Canvas
    
    Friend WithEvents Right_Arrow_Key As System.Windows.Controls.Canvas
    
    Private _contentLoaded As Boolean
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        System.Windows.Application.LoadComponent(Me, New System.Uri("/BobbleHeadBoxing;component/Instructions.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), System.Windows.Controls.Canvas)
        Me.btnClose = CType(Me.FindName("btnClose"), System.Windows.Controls.Button)
        Me.A_Key = CType(Me.FindName("A_Key"), System.Windows.Controls.Canvas)
        Me.S_Key = CType(Me.FindName("S_Key"), System.Windows.Controls.Canvas)
        Me.Left_Arrow_Key = CType(Me.FindName("Left_Arrow_Key"), System.Windows.Controls.Canvas)
        Me.Right_Arrow_Key = CType(Me.FindName("Right_Arrow_Key"), System.Windows.Controls.Canvas)
    End Sub
End Class
