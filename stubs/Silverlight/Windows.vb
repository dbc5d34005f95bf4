' Stand-in of Silverlight 2's System.Windows: elements, routed events and the Application, drawing nothing.
Imports Silverlight

Namespace System.Windows

    Public Enum Visibility
        Visible
        Collapsed
    End Enum

    Public Class RoutedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub RoutedEventHandler(sender As Object, e As RoutedEventArgs)

    Public Class DependencyObject
        ' Attached values such as "Canvas.Left" and "Storyboard.TargetName".
        Friend ReadOnly Attached As New Dictionary(Of String, Object)
    End Class

    Public Class UIElement
        Inherits DependencyObject

        Friend Parent As UIElement

        Public Property Visibility As Visibility
        Public Property Opacity As Double = 1
        Public Property RenderTransform As Media.Transform

        Public Event GotFocus As RoutedEventHandler
        Public Event LostFocus As RoutedEventHandler
        Public Event MouseLeftButtonDown As Input.MouseButtonEventHandler
        Public Event MouseLeftButtonUp As Input.MouseButtonEventHandler
        Public Event KeyDown As Input.KeyEventHandler
        Public Event KeyUp As Input.KeyEventHandler

        Friend Sub OnGotFocus()
            RaiseEvent GotFocus(Me, New RoutedEventArgs())
        End Sub

        Friend Sub OnLostFocus()
            RaiseEvent LostFocus(Me, New RoutedEventArgs())
        End Sub

        Friend Sub OnMouseLeftButton(down As Boolean)
            If down Then
                RaiseEvent MouseLeftButtonDown(Me, New Input.MouseButtonEventArgs())
            Else
                RaiseEvent MouseLeftButtonUp(Me, New Input.MouseButtonEventArgs())
            End If
        End Sub

        Friend Sub OnKey(down As Boolean, key As Input.Key)
            If down Then
                RaiseEvent KeyDown(Me, New Input.KeyEventArgs(key))
            Else
                RaiseEvent KeyUp(Me, New Input.KeyEventArgs(key))
            End If
        End Sub
    End Class

    Public Class FrameworkElement
        Inherits UIElement

        ' The names that LoadComponent registered for this component.
        Friend Names As Dictionary(Of String, Object)

        Public Property Name As String = ""
        Public Property Width As Double
        Public Property Height As Double
        ''' <summary>
        ''' A plain list: the loader drops x:Key, so nothing here is keyed as it is in Silverlight's
        ''' ResourceDictionary.
        ''' </summary>
        Public ReadOnly Property Resources As New List(Of Object)

        Public Function FindName(name As String) As Object
            Dim found As Object = Nothing
            ' Only the names that LoadComponent gave this very element are searched, so an element
            ' inside the view returns Nothing, where Silverlight searches the whole namescope.
            If Names IsNot Nothing Then Names.TryGetValue(name, found)
            Return found
        End Function
    End Class

    Public Class StartupEventArgs
        Inherits EventArgs
    End Class

    Public Class ApplicationUnhandledExceptionEventArgs
        Inherits EventArgs

        Public Sub New(ex As Exception)
            ExceptionObject = ex
        End Sub

        Public Property ExceptionObject As Exception
        Public Property Handled As Boolean
    End Class

    Public Class Application
        Public Shared ReadOnly Property Current As Application

        Public Property RootVisual As UIElement

        Public Event Startup(sender As Object, e As StartupEventArgs)
        Public Event [Exit](sender As Object, e As EventArgs)
        Public Event UnhandledException(sender As Object, e As ApplicationUnhandledExceptionEventArgs)

        Public Sub New()
            _Current = Me
        End Sub

        Public Shared Sub LoadComponent(component As Object, resourceLocator As Uri)
            ComponentLoader.Load(component, resourceLocator)
        End Sub

        Friend Sub OnStartup()
            RaiseEvent Startup(Me, New StartupEventArgs())
        End Sub

        Friend Sub OnExit()
            RaiseEvent [Exit](Me, EventArgs.Empty)
        End Sub

        ' Says whether a handler marked the exception handled.
        Friend Function OnUnhandledException(ex As Exception) As Boolean
            Dim e As New ApplicationUnhandledExceptionEventArgs(ex)
            RaiseEvent UnhandledException(Me, e)
            Return e.Handled
        End Function
    End Class

    Public Class Deployment
        Public Shared ReadOnly Property Current As New Deployment
        Public ReadOnly Property Dispatcher As New Threading.Dispatcher
    End Class

End Namespace

Namespace System.Windows.Threading

    Public Class Dispatcher
        ' Queued work runs at the end of the next frame.
        Public Sub BeginInvoke(d As [Delegate], ParamArray args As Object())
            Plugin.Queue.Add(Sub()
                                 Try
                                     d.DynamicInvoke(args)
                                 Catch ex As Reflection.TargetInvocationException
                                     Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                                 End Try
                             End Sub)
        End Sub
    End Class

End Namespace

Namespace System.Windows.Browser

    Public Class HtmlPage
        Public Shared ReadOnly Property Window As New HtmlWindow
    End Class

    Public Class HtmlWindow
        ' Stands in for the page's script: the script goes to standard error.
        Public Function Eval(code As String) As Object
            Console.Error.WriteLine(code)
            Return Nothing
        End Function
    End Class

End Namespace

Namespace System.Windows.Input

    ''' <summary>
    ''' Only four keys exist here, where Silverlight's Key has many more.
    ''' </summary>
    Public Enum Key
        A
        S
        Left
        Right
    End Enum

    Public Class KeyEventArgs
        Inherits RoutedEventArgs

        Public Sub New(key As Key)
            Me.Key = key
        End Sub

        Public Property Key As Key
    End Class

    Public Delegate Sub KeyEventHandler(sender As Object, e As KeyEventArgs)

    ''' <summary>
    ''' There is no Handled flag or GetPosition here, unlike Silverlight's MouseButtonEventArgs, so
    ''' no handler can stop the bubbling that Plugin.Click does.
    ''' </summary>
    Public Class MouseButtonEventArgs
        Inherits RoutedEventArgs
    End Class

    Public Delegate Sub MouseButtonEventHandler(sender As Object, e As MouseButtonEventArgs)

End Namespace
