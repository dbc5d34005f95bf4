Partial Public Class MainMenu
    Inherits System.Windows.Controls.UserControl
    
    Friend WithEvents LayoutRoot As System.Windows.Controls.Canvas
    
    Friend WithEvents txtNewGame As System.Windows.Controls.TextBlock
    
    Friend WithEvents txtInstrunctions As System.Windows.Controls.TextBlock
    
    Friend WithEvents btnNewGame As System.Windows.Shapes.Path
    
    Friend WithEvents btnInstructions As System.Windows.Shapes.Path
    
    Friend WithEvents rbExpert As System.Windows.Controls.RadioButton
    
    Friend WithEvents rbNormal As System.Windows.Controls.RadioButton
    
    Friend WithEvents rbEasy As System.Windows.Controls.RadioButton
    
    Private _contentLoaded As Boolean
    
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        System.Windows.Application.LoadComponent(Me, New System.Uri("/BobbleHeadBoxing;component/MainMenu.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"), System.Windows.Controls.Canvas)
        Me.txtNewGame = CType(Me.FindName("txtNewGame"), System.Windows.Controls.TextBlock)
        Me.txtInstrunctions = CType(Me.FindName("txtInstrunctions"), System.Windows.Controls.TextBlock)
        Me.btnNewGame = CType(Me.FindName("btnNewGame"), System.Windows.Shapes.Path)
        Me.btnInstructions = CType(Me.FindName("btnInstructions"), System.Windows.Shapes.Path)
        Me.rbExpert = CType(Me.FindName("rbExpert"), System.Windows.Controls.RadioButton)
        Me.rbNormal = CType(Me.FindName("rbNormal"), System.Windows.Controls.RadioButton)
        Me.rbEasy = CType(Me.FindName("rbEasy"), System.Windows.Controls.RadioButton)
    End Sub
End Class
