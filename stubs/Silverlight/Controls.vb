' Stand-in of Silverlight 2's System.Windows.Controls and Shapes: the controls the game's views hold, drawing nothing.
Imports Silverlight

Namespace System.Windows.Controls

    Public Class UIElementCollection
        Inherits ObjectModel.Collection(Of UIElement)

        Private ReadOnly owner As UIElement

        Public Sub New(owner As UIElement)
            Me.owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As UIElement)
            ' An element that already has a parent is simply moved here, where Silverlight throws
            ' when it is added to a second parent.
            MyBase.InsertItem(index, item)
            item.Parent = owner
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Parent = Nothing
            MyBase.RemoveItem(index)
        End Sub
    End Class

    Public Class Panel
        Inherits FrameworkElement

        Public ReadOnly Property Children As UIElementCollection

        Public Sub New()
            Children = New UIElementCollection(Me)
        End Sub
    End Class

    Public Class Canvas
        Inherits Panel

        Public Shared Function GetLeft(element As UIElement) As Double
            Return Plugin.AttachedValue(element, "Canvas.Left")
        End Function

        Public Shared Sub SetLeft(element As UIElement, length As Double)
            element.Attached("Canvas.Left") = length
        End Sub

        Public Shared Function GetTop(element As UIElement) As Double
            Return Plugin.AttachedValue(element, "Canvas.Top")
        End Function

        Public Shared Sub SetTop(element As UIElement, length As Double)
            element.Attached("Canvas.Top") = length
        End Sub
    End Class

    Public Class Grid
        Inherits Panel
    End Class

    Public Class UserControl
        Inherits FrameworkElement

        Private _content As UIElement

        Public Property Content As UIElement
            Get
                Return _content
            End Get
            Set(value As UIElement)
                _content = value
                ' Setting Content to Nothing throws NullReferenceException here, though
                ' Silverlight allows it.
                value.Parent = Me
            End Set
        End Property
    End Class

    Public Class TextBlock
        Inherits FrameworkElement

        Public Property Text As String = ""
    End Class

    Public Class Button
        Inherits Primitives.ButtonBase
    End Class

    Public Class RadioButton
        Inherits Primitives.ButtonBase

        Public Property IsChecked As Boolean? = False
    End Class

    Public Class MediaElement
        Inherits FrameworkElement

        Public Property Source As Uri
        Public Property AutoPlay As Boolean = True
        Public Property Volume As Double = 0.5
        Public Property CurrentState As Media.MediaElementState = Media.MediaElementState.Stopped

        Public Event MediaEnded As RoutedEventHandler

        ' There are no sound files: playing names the sound on standard output.
        Public Sub Play()
            ' The state jumps straight to Playing, with no Opening or Buffering step, and stays
            ' there until Stop or OnMediaEnded.
            CurrentState = Media.MediaElementState.Playing
            Console.WriteLine("sound: " & Name)
        End Sub

        Public Sub [Stop]()
            CurrentState = Media.MediaElementState.Stopped
        End Sub

        Friend Sub OnMediaEnded()
            CurrentState = Media.MediaElementState.Stopped
            RaiseEvent MediaEnded(Me, New RoutedEventArgs())
        End Sub
    End Class

End Namespace

Namespace System.Windows.Controls.Primitives

    Public Class ButtonBase
        Inherits FrameworkElement

        Public Property Content As Object

        Public Event Click As RoutedEventHandler

        Friend Sub OnClick()
            RaiseEvent Click(Me, New RoutedEventArgs())
        End Sub
    End Class

End Namespace

Namespace System.Windows.Shapes

    Public Class Shape
        Inherits FrameworkElement

        Public Property Fill As Media.Brush
    End Class

    Public Class Rectangle
        Inherits Shape
    End Class

    Public Class Path
        Inherits Shape
    End Class

End Namespace
