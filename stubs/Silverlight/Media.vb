' Stand-in of Silverlight 2's System.Windows.Media and Media.Animation: brushes, transforms, the frame event and
' storyboards that keep time on the stand-in's clock, drawing nothing.
Imports Silverlight

Namespace System.Windows.Media

    ''' <summary>
    ''' Only two states exist here, where Silverlight also has Closed, Opening, Buffering, Paused
    ''' and others.
    ''' </summary>
    Public Enum MediaElementState
        Stopped
        Playing
    End Enum

    Public Structure Color
        Public Property A As Byte
        Public Property R As Byte
        Public Property G As Byte
        Public Property B As Byte

        Public Shared Function FromArgb(a As Byte, r As Byte, g As Byte, b As Byte) As Color
            Return New Color With {.A = a, .R = r, .G = g, .B = b}
        End Function
    End Structure

    Public MustInherit Class Brush
        Inherits DependencyObject
    End Class

    Public Class SolidColorBrush
        Inherits Brush

        Public Sub New(color As Color)
            Me.Color = color
        End Sub

        Public Property Color As Color
    End Class

    Public MustInherit Class Transform
        Inherits DependencyObject
    End Class

    Public Class TransformGroup
        Inherits Transform

        Public ReadOnly Property Children As New List(Of Transform)
    End Class

    Public Class ScaleTransform
        Inherits Transform

        Public Property ScaleX As Double = 1
    End Class

    Public Class RotateTransform
        Inherits Transform

        Public Property Angle As Double
    End Class

    Public Class TranslateTransform
        Inherits Transform

        Public Property Y As Double
    End Class

    Public Class RenderingEventArgs
        Inherits EventArgs

        Public Sub New(renderingTime As TimeSpan)
            Me.RenderingTime = renderingTime
        End Sub

        Public ReadOnly Property RenderingTime As TimeSpan
    End Class

    Public NotInheritable Class CompositionTarget
        Public Shared Event Rendering As EventHandler

        Friend Shared Sub OnRendering(renderingTime As TimeSpan)
            RaiseEvent Rendering(Nothing, New RenderingEventArgs(renderingTime))
        End Sub

        Friend Shared Sub ClearHandlers()
            RenderingEvent = Nothing
        End Sub
    End Class

End Namespace

Namespace System.Windows.Media.Animation

    Public MustInherit Class Timeline
        Inherits DependencyObject

        Public Property Duration As TimeSpan?
    End Class

    Public Class DoubleAnimation
        Inherits Timeline

        Public Property From As Double?
        Public Property [To] As Double?
    End Class

    Public Class Storyboard
        Inherits Timeline

        ' The names of the component that holds this storyboard, where Storyboard.TargetName is looked up.
        Friend Names As Dictionary(Of String, Object)
        Friend BeganAt As TimeSpan

        Public ReadOnly Property Children As New List(Of Timeline)

        Public Event Completed As EventHandler

        Public Shared Sub SetTargetName(element As Timeline, name As String)
            element.Attached("Storyboard.TargetName") = name
        End Sub

        Public Shared Sub SetTargetProperty(element As Timeline, path As String)
            element.Attached("Storyboard.TargetProperty") = path
        End Sub

        ' Its own Duration, else its longest child's.
        Friend ReadOnly Property Length As TimeSpan
            Get
                ' A child with no Duration counts as zero here, where Silverlight gives such an
                ' animation one second.
                Return If(Duration, Children.Select(Function(c) c.Duration.GetValueOrDefault()).DefaultIfEmpty().Max())
            End Get
        End Property

        Public Sub Begin()
            BeganAt = Plugin.Time
            ' Targets jump to From now and to To when Length runs out, with no values in between,
            ' where Silverlight interpolates every frame.
            SetTargets(Function(a) a.From)
            If Not Plugin.Running.Contains(Me) Then Plugin.Running.Add(Me)
        End Sub

        Friend Sub Finish()
            Plugin.Running.Remove(Me)
            SetTargets(Function(a) a.To)
            RaiseEvent Completed(Me, EventArgs.Empty)
        End Sub

        Private Sub SetTargets(value As Func(Of DoubleAnimation, Double?))
            For Each child In Children.OfType(Of DoubleAnimation)()
                Dim target = Names(CStr(child.Attached("Storyboard.TargetName")))
                Dim path = CStr(child.Attached("Storyboard.TargetProperty")).Trim("("c, ")"c)
                If value(child).HasValue Then
                    target.GetType().GetProperty(path.Substring(path.LastIndexOf("."c) + 1)).SetValue(target, value(child).Value)
                End If
            Next
        End Sub
    End Class

End Namespace
