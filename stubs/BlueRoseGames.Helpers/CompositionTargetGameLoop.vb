' Replacement of BlueRoseGames.Helpers.Timers.CompositionTargetGameLoop, written from the game's calls: a game loop
' on CompositionTarget.Rendering that hands on the time since the last frame.
Imports System.Windows.Media

Namespace Timers

    Public Class CompositionTargetGameLoop

        Private running As Boolean
        Private lastFrame As TimeSpan?

        Public Event Update(sender As Object, elapsed As TimeSpan)

        ' Starting a running loop changes nothing.
        Public Sub Start()
            If running Then Return
            running = True
            lastFrame = Nothing
            AddHandler CompositionTarget.Rendering, AddressOf Rendering
        End Sub

        Public Sub [Stop]()
            If Not running Then Return
            running = False
            RemoveHandler CompositionTarget.Rendering, AddressOf Rendering
        End Sub

        Private Sub Rendering(sender As Object, e As EventArgs)
            Dim now = DirectCast(e, RenderingEventArgs).RenderingTime
            Dim elapsed = now - If(lastFrame, now)
            lastFrame = now
            RaiseEvent Update(Me, elapsed)
        End Sub

    End Class

End Namespace
