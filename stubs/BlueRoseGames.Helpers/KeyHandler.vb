' Replacement of BlueRoseGames.Helpers.Keyboard.KeyHandler, written from the game's calls: which keys are down now.
Imports System.Windows
Imports System.Windows.Input

Namespace Keyboard

    Public Class KeyHandler

        Private ReadOnly pressed As New HashSet(Of Key)

        Public Sub New(element As UIElement)
            AddHandler element.KeyDown, Sub(sender, e) pressed.Add(e.Key)
            AddHandler element.KeyUp, Sub(sender, e) pressed.Remove(e.Key)
        End Sub

        Public Function IsKeyPressed(key As Key) As Boolean
            Return pressed.Contains(key)
        End Function

    End Class

End Namespace
