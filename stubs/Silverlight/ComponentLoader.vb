' Part of the stand-in of the Silverlight 2 runtime: builds a component from its embedded .xaml view, as
' Application.LoadComponent does.
Imports System.Collections
Imports System.Globalization
Imports System.Reflection
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Animation

Namespace Silverlight

    Friend Module ComponentLoader

        Private ReadOnly Types As Dictionary(Of String, Type) =
            GetType(UIElement).Assembly.GetExportedTypes().ToDictionary(Function(t) t.Name)

        ' "/Assembly;component/View.xaml" names the embedded resource View.xaml of the component's assembly.
        Public Sub Load(component As Object, resourceLocator As Uri)
            Dim path = resourceLocator.OriginalString
            Dim resource = path.Substring(path.IndexOf(";component/") + ";component/".Length)
            Using stream = component.GetType().Assembly.GetManifestResourceStream(resource)
                If stream Is Nothing Then Throw New ArgumentException("no embedded view " & resource)
                Dim names As New Dictionary(Of String, Object)
                Dim element = TryCast(component, FrameworkElement)
                If element IsNot Nothing Then element.Names = names
                Fill(component, XElement.Load(stream), component, names)
            End Using
        End Sub

        Private Function Create(node As XElement, component As Object, names As Dictionary(Of String, Object)) As Object
            ' Tags are matched by local name alone against the public types of the assembly that
            ' holds UIElement, ignoring the xmlns mappings that Silverlight's parser uses; a tag
            ' with no such type throws KeyNotFoundException here.
            Dim item = Activator.CreateInstance(Types(node.Name.LocalName))
            If TypeOf item Is Storyboard Then DirectCast(item, Storyboard).Names = names
            Fill(item, node, component, names)
            Return item
        End Function

        Private Sub Fill(item As Object, node As XElement, component As Object, names As Dictionary(Of String, Object))
            For Each attribute In node.Attributes()
                SetAttribute(item, attribute, component, names)
            Next
            For Each child In node.Elements()
                Dim tag = child.Name.LocalName
                If tag.Contains("."c) Then
                    ' A property element, such as UserControl.Resources, holds its children.
                    Dim target = item.GetType().GetProperty(tag.Substring(tag.IndexOf("."c) + 1))
                    For Each value In child.Elements()
                        AddTo(item, target, Create(value, component, names))
                    Next
                Else
                    ' Direct children go to Content on a UserControl and to Children on anything
                    ' else, where Silverlight follows each type's own content property.
                    AddTo(item, item.GetType().GetProperty(If(TypeOf item Is UserControl, "Content", "Children")), Create(child, component, names))
                End If
            Next
        End Sub

        Private Sub AddTo(owner As Object, target As PropertyInfo, value As Object)
            Dim list = TryCast(target.GetValue(owner), IList)
            If list IsNot Nothing Then
                list.Add(value)
            Else
                target.SetValue(owner, value)
            End If
        End Sub

        Private Sub SetAttribute(item As Object, attribute As XAttribute, component As Object, names As Dictionary(Of String, Object))
            Dim name = attribute.Name.LocalName
            If attribute.IsNamespaceDeclaration Then Return
            Dim handlerEvent = item.GetType().GetEvent(name)
            If name = "Name" Then
                names(attribute.Value) = item
                If TypeOf item Is FrameworkElement Then DirectCast(item, FrameworkElement).Name = attribute.Value
            ElseIf attribute.Name.Namespace <> XNamespace.None Then
                Return ' x:Class, x:Key and designer attributes
            ElseIf name.Contains("."c) Then
                ' An attached value, such as Canvas.Left, set through its owner's Set method.
                Dim setter = Types(name.Substring(0, name.IndexOf("."c))).GetMethod("Set" & name.Substring(name.IndexOf("."c) + 1))
                setter.Invoke(Nothing, {item, Convert(attribute.Value, setter.GetParameters()(1).ParameterType)})
            ElseIf handlerEvent IsNot Nothing Then
                ' An event hooks the component's method of that name, private ones included.
                Dim handler = component.GetType().GetMethod(attribute.Value, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                handlerEvent.AddEventHandler(item, [Delegate].CreateDelegate(handlerEvent.EventHandlerType, component, handler))
            Else
                Dim target = item.GetType().GetProperty(name)
                If target Is Nothing Then Throw New ArgumentException(item.GetType().Name & " has no " & name)
                target.SetValue(item, Convert(attribute.Value, target.PropertyType))
            End If
        End Sub

        Private Function Convert(text As String, type As Type) As Object
            type = If(Nullable.GetUnderlyingType(type), type)
            If type Is GetType(String) OrElse type Is GetType(Object) Then Return text
            If type.IsEnum Then Return [Enum].Parse(type, text)
            If type Is GetType(TimeSpan) Then Return TimeSpan.Parse(text, CultureInfo.InvariantCulture)
            If type Is GetType(Uri) Then Return New Uri(text, UriKind.RelativeOrAbsolute)
            If type Is GetType(Brush) Then
                ' Only hex colors parse: "#FF0000" reads as 0x00FF0000, so alpha is 0 and the
                ' brush is transparent, where Silverlight makes six digits opaque red; a color
                ' name such as Red throws FormatException here.
                Dim argb = UInteger.Parse(text.TrimStart("#"c), NumberStyles.HexNumber)
                Return New SolidColorBrush(Color.FromArgb(CByte(argb >> 24), CByte((argb >> 16) And 255), CByte((argb >> 8) And 255), CByte(argb And 255)))
            End If
            Return System.Convert.ChangeType(text, type, CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
