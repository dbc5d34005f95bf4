' Menu that records the chosen difficulty and forwards clicks to its host as events. The
' radio-button handlers store a level in a field that the DifficultyLevel property exposes. Each
' button and its text label raise the same Instructions or NewGame event, with the menu as sender.
' A host therefore subscribes once per action and can read DifficultyLevel when NewGame fires.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Animation

Partial Public Class MainMenu
    Inherits UserControl
    ''' <summary>
    ''' Expert has the lowest value and Easy the highest, so numeric comparisons run from hardest to
    ''' easiest.
    ''' </summary>
    Public Enum enLevel
        enExpert = 1
        enNormal = 2
        enEasy = 3
    End Enum

    Public Event Instructions(ByRef sender As Object, ByVal e As EventArgs)
    Public Event NewGame(ByRef sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Holds Normal until a radio button is clicked or the property is set.
    ''' </summary>
    Private objDifficultyLevel As enLevel = enLevel.enNormal 'normal is the default

    Public Property DifficultyLevel() As enLevel
        Get
            Return Me.objDifficultyLevel
        End Get
        Set(ByVal Value As enLevel)
            Me.objDifficultyLevel = Value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub btnInstructions_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        RaiseEvent Instructions(Me, e)
    End Sub

    Private Sub txtInstrunctions_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        RaiseEvent Instructions(Me, e)
    End Sub

    Private Sub btnNewGame_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        RaiseEvent NewGame(Me, e)
    End Sub

    Private Sub txtNewGame_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        RaiseEvent NewGame(Me, e)
    End Sub

    Private Sub rbExpert_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.objDifficultyLevel = enLevel.enExpert
    End Sub

    Private Sub rbEasy_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.objDifficultyLevel = enLevel.enEasy
    End Sub

    Private Sub rbNormal_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.objDifficultyLevel = enLevel.enNormal
    End Sub
End Class
