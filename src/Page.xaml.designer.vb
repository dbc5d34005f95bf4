Option Strict On
Option Explicit On


Partial Public Class Page
    
    '''<summary>
    '''LayoutRoot control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents LayoutRoot As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''Platform control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Platform As Global.System.Windows.Controls.Canvas
    
    '''<summary>
    '''txtScore control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents txtScore As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''txtPlr2Score control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents txtPlr2Score As Global.System.Windows.Controls.TextBlock
    
    '''<summary>
    '''rctPlr1DamageCntnr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents rctPlr1DamageCntnr As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''rctPlr1Damage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents rctPlr1Damage As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''rctPlr2DamageCntnr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents rctPlr2DamageCntnr As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''rctPlr2Damage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents rctPlr2Damage As Global.System.Windows.Shapes.Rectangle
    
    '''<summary>
    '''Bell_wma control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Bell_wma As Global.System.Windows.Controls.MediaElement
    
    '''<summary>
    '''hit_wma control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents hit_wma As Global.System.Windows.Controls.MediaElement
    
    '''<summary>
    '''miss_wma control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents miss_wma As Global.System.Windows.Controls.MediaElement
    
    '''<summary>
    '''Boo_wma control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents Boo_wma As Global.System.Windows.Controls.MediaElement
    
    '''<summary>
    '''clap_wma control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents clap_wma As Global.System.Windows.Controls.MediaElement
    
    '''<summary>
    '''knock_down_wma control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents knock_down_wma As Global.System.Windows.Controls.MediaElement
    
    '''<summary>
    '''crowd_wma control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Friend WithEvents crowd_wma As Global.System.Windows.Controls.MediaElement
    
    Private _contentLoaded As Boolean
    
    '''<summary>
    '''InitializeComponent
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = true
        System.Windows.Application.LoadComponent(Me,New System.Uri("/BobbleHeadBoxing;component/Page.xaml", System.UriKind.Relative))
        Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),Global.System.Windows.Controls.Canvas)
        Me.Platform = CType(Me.FindName("Platform"),Global.System.Windows.Controls.Canvas)
        Me.txtScore = CType(Me.FindName("txtScore"),Global.System.Windows.Controls.TextBlock)
        Me.txtPlr2Score = CType(Me.FindName("txtPlr2Score"),Global.System.Windows.Controls.TextBlock)
        Me.rctPlr1DamageCntnr = CType(Me.FindName("rctPlr1DamageCntnr"),Global.System.Windows.Shapes.Rectangle)
        Me.rctPlr1Damage = CType(Me.FindName("rctPlr1Damage"),Global.System.Windows.Shapes.Rectangle)
        Me.rctPlr2DamageCntnr = CType(Me.FindName("rctPlr2DamageCntnr"),Global.System.Windows.Shapes.Rectangle)
        Me.rctPlr2Damage = CType(Me.FindName("rctPlr2Damage"),Global.System.Windows.Shapes.Rectangle)
        Me.Bell_wma = CType(Me.FindName("Bell_wma"),Global.System.Windows.Controls.MediaElement)
        Me.hit_wma = CType(Me.FindName("hit_wma"),Global.System.Windows.Controls.MediaElement)
        Me.miss_wma = CType(Me.FindName("miss_wma"),Global.System.Windows.Controls.MediaElement)
        Me.Boo_wma = CType(Me.FindName("Boo_wma"),Global.System.Windows.Controls.MediaElement)
        Me.clap_wma = CType(Me.FindName("clap_wma"),Global.System.Windows.Controls.MediaElement)
        Me.knock_down_wma = CType(Me.FindName("knock_down_wma"),Global.System.Windows.Controls.MediaElement)
        Me.crowd_wma = CType(Me.FindName("crowd_wma"),Global.System.Windows.Controls.MediaElement)
    End Sub
End Class
