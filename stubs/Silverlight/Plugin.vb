' Part of the stand-in of the Silverlight 2 runtime: the plug-in's side of it, for the console host and the tests.
' It starts an Application, steps the clock a frame at a time and hands clicks, keys, focus and sound ends on.
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Shapes

Namespace Silverlight

    Public Module Plugin

        Friend Time As TimeSpan
        Friend ReadOnly Running As New List(Of Storyboard)
        Friend ReadOnly Queue As New List(Of Action)
        Private focused As Boolean

        Private ReadOnly Property Root As UIElement
            Get
                Return Application.Current.RootVisual
            End Get
        End Property

        ' Starts from a fresh runtime, then raises the application's Startup.
        Public Sub Start(app As Application)
            Time = TimeSpan.Zero
            Running.Clear()
            Queue.Clear()
            focused = False
            CompositionTarget.ClearHandlers()
            Raise(AddressOf app.OnStartup)
        End Sub

        Public Sub Quit()
            Raise(AddressOf Application.Current.OnExit)
        End Sub

        ' One frame: storyboards advance, then CompositionTarget.Rendering, then queued work.
        Public Sub StepFrame(elapsed As TimeSpan)
            Time += elapsed
            For Each storyboard In Running.ToList()
                If Time - storyboard.BeganAt >= storyboard.Length Then Raise(AddressOf storyboard.Finish)
            Next
            Raise(Sub() CompositionTarget.OnRendering(Time))
            Dim work = Queue.ToList()
            Queue.Clear()
            work.ForEach(AddressOf Raise)
        End Sub

        ' A click on a visible element: the first gives the root focus; a button raises Click, any other element
        ' MouseLeftButtonDown and then Up, bubbling up to the root.
        Public Sub Click(name As String)
            Dim element = Find(name)
            If element Is Nothing OrElse Not IsShown(element) Then Throw New ArgumentException("nothing named " & name & " is shown")
            If Not focused Then
                focused = True
                Raise(AddressOf Root.OnGotFocus)
            End If
            Dim button = TryCast(element, ButtonBase)
            If button IsNot Nothing Then
                If TypeOf button Is RadioButton Then
                    For Each beside In DirectCast(button.Parent, Panel).Children.OfType(Of RadioButton)()
                        beside.IsChecked = beside Is button
                    Next
                End If
                Raise(AddressOf button.OnClick)
                Return
            End If
            For Each down In {True, False}
                Dim target = element
                Do While target IsNot Nothing
                    Raise(Sub() target.OnMouseLeftButton(down))
                    target = target.Parent
                Loop
            Next
        End Sub

        ' Keys reach the root only while it has focus.
        Public Sub KeyDown(key As Key)
            If focused Then Raise(Sub() Root.OnKey(True, key))
        End Sub

        Public Sub KeyUp(key As Key)
            If focused Then Raise(Sub() Root.OnKey(False, key))
        End Sub

        Public Sub LoseFocus()
            If Not focused Then Return
            focused = False
            Raise(AddressOf Root.OnLostFocus)
        End Sub

        ' The sound of that name reached its end.
        Public Sub EndSound(name As String)
            Dim sound = TryCast(Find(name), MediaElement)
            If sound Is Nothing Then Throw New ArgumentException("no sound named " & name)
            Raise(AddressOf sound.OnMediaEnded)
        End Sub

        ' The first element of that name under RootVisual, inside nested controls too.
        Public Function Find(name As String, Optional under As UIElement = Nothing) As UIElement
            under = If(under, Root)
            If TypeOf under Is FrameworkElement AndAlso DirectCast(under, FrameworkElement).Name = name Then Return under
            For Each child In ChildrenOf(under)
                Dim found = Find(name, child)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        ' A line for each visible TextBlock, button, Rectangle and UserControl, indented by depth.
        Public Function Describe() As String
            Dim screen As New StringBuilder()
            DescribeInto(screen, Root, 0, 1)
            Return screen.ToString()
        End Function

        Private Sub DescribeInto(screen As StringBuilder, element As UIElement, depth As Integer, opacity As Double)
            If element.Visibility = Visibility.Collapsed Then Return
            opacity *= element.Opacity
            If TypeOf element Is TextBlock OrElse TypeOf element Is ButtonBase OrElse TypeOf element Is Rectangle OrElse TypeOf element Is UserControl Then
                Dim named = DirectCast(element, FrameworkElement)
                screen.Append(New String(" "c, 2 * depth)).Append(If(named.Name = "", "", named.Name & " ")).Append("(" & element.GetType().Name & ")")
                If element.Attached.ContainsKey("Canvas.Left") Then screen.Append($" left={Canvas.GetLeft(element):0.#}")
                If element.Attached.ContainsKey("Canvas.Top") Then screen.Append($" top={Canvas.GetTop(element):0.#}")
                If TypeOf element Is TextBlock Then screen.Append($" ""{DirectCast(element, TextBlock).Text}""")
                If TypeOf element Is ButtonBase Then screen.Append($" ""{DirectCast(element, ButtonBase).Content}""")
                If TypeOf element Is Rectangle Then screen.Append($" width={named.Width:0.#}")
                If opacity < 1 Then screen.Append($" opacity={opacity:0.##}")
                If TypeOf element Is RadioButton AndAlso DirectCast(element, RadioButton).IsChecked Then screen.Append(" checked")
                If named.Names IsNot Nothing Then
                    Dim playing = named.Names.Where(Function(n) Running.Contains(TryCast(n.Value, Storyboard))).Select(Function(n) n.Key).ToList()
                    If playing.Count > 0 Then screen.Append(" running: " & String.Join(", ", playing))
                End If
                screen.AppendLine()
                depth += 1
            End If
            For Each child In ChildrenOf(element)
                DescribeInto(screen, child, depth, opacity)
            Next
        End Sub

        Private Function ChildrenOf(element As UIElement) As IEnumerable(Of UIElement)
            If TypeOf element Is Panel Then Return DirectCast(element, Panel).Children
            If TypeOf element Is UserControl AndAlso DirectCast(element, UserControl).Content IsNot Nothing Then Return {DirectCast(element, UserControl).Content}
            Return {}
        End Function

        Private Function IsShown(element As UIElement) As Boolean
            Do While element IsNot Nothing
                If element.Visibility = Visibility.Collapsed Then Return False
                element = element.Parent
            Loop
            Return True
        End Function

        Friend Function AttachedValue(element As DependencyObject, name As String) As Double
            Dim value As Object = Nothing
            Return If(element.Attached.TryGetValue(name, value), CDbl(value), 0)
        End Function

        ' An exception that escapes a handler goes to Application.UnhandledException, and on unless handled.
        Private Sub Raise(handler As Action)
            Try
                handler()
            Catch ex As Exception When Application.Current.OnUnhandledException(ex)
            End Try
        End Sub

    End Module

End Namespace
