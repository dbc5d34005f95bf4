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
    
End Class
