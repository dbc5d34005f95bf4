' Stand-in of the Silverlight plug-in: creates the game's App, starts it and runs frames in real time, about 60 a
' second, taking a command a line from standard input between frames.
Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Input
Imports Silverlight

Module Program

    Sub Main()
        Plugin.Start(New BobbleHeadBoxing.App())
        Console.WriteLine("commands: click NAME | down KEY | up KEY | blur | end NAME | wait SECONDS | look | quit")

        Dim lines As New BlockingCollection(Of String)()
        Dim reader As New Thread(Sub()
                                     Dim line = Console.ReadLine()
                                     Do While line IsNot Nothing
                                         lines.Add(line)
                                         line = Console.ReadLine()
                                     Loop
                                     lines.CompleteAdding()
                                 End Sub) With {.IsBackground = True}
        reader.Start()

        Dim clock = Stopwatch.StartNew()
        Dim lastFrame = clock.Elapsed
        Dim waitUntil = TimeSpan.Zero
        Do
            Dim now = clock.Elapsed
            Plugin.StepFrame(now - lastFrame)
            lastFrame = now
            If now < waitUntil Then
                Thread.Sleep(16)
                Continue Do
            End If
            Dim command As String = Nothing
            If Not lines.TryTake(command, 16) Then
                If lines.IsCompleted Then Exit Do
                Continue Do
            End If
            Dim words = command.Split(" "c, StringSplitOptions.RemoveEmptyEntries)
            If words.Length = 0 Then Continue Do
            Dim argument = If(words.Length > 1, words(1), "")
            Try
                Select Case words(0)
                    Case "click" : Plugin.Click(argument)
                    Case "down" : Plugin.KeyDown(KeyNamed(argument))
                    Case "up" : Plugin.KeyUp(KeyNamed(argument))
                    Case "blur" : Plugin.LoseFocus()
                    Case "end" : Plugin.EndSound(argument)
                    Case "wait" : waitUntil = now + TimeSpan.FromSeconds(Double.Parse(argument, CultureInfo.InvariantCulture))
                    Case "look" : Console.Write(Plugin.Describe())
                    Case "quit" : Exit Do
                    Case Else : Console.WriteLine("error: unknown command " & words(0))
                End Select
            Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is FormatException
                Console.WriteLine("error: " & ex.Message)
            End Try
        Loop
        Plugin.Quit()
    End Sub

    Private Function KeyNamed(name As String) As Key
        Dim key As Key
        If Not [Enum].TryParse(name, key) OrElse Not [Enum].IsDefined(key) Then Throw New ArgumentException("unknown key " & name)
        Return key
    End Function

End Module
