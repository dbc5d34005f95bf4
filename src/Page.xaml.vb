' Runs a three-round boxing game in which a keyboard-controlled boxer fights a computer boxer on a
' canvas. A per-frame game loop dispatches on objGameStatus, moving and scoring the fighters only
' while playing or between rounds. Storyboard Completed handlers and the fading message drive each
' change of state: the menu starts a game, the message fading out starts play, a fall leads to a
' knockdown message, the round clock ending starts the next round or the game-over sequence, and a
' win animation ending rebuilds the menu. Swing and step flags are set when an animation begins
' and cleared in its Completed handler, so each boxer runs one animation of each kind at a time.
' Positions are canvas Left values, with the player on the left and the computer on the right.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports BlueRoseGames.Helpers.Keyboard
Imports BlueRoseGames.Helpers.Timers

Partial Public Class Page
    Inherits UserControl

    ''' <summary>
    ''' gsPlaying and gsRoundOver are the only states in which the frame update does any work; the
    ''' others leave the boxers frozen until an event handler moves the game on.
    ''' </summary>
    Private Enum enGameStates
        gsPlaying
        gsInstructions
        gsKnockOut
        gsStartUp
        gsRoundOver
        gsGameOver
    End Enum
#Region "References"
    ''' <summary>
    ''' Starting in gsStartUp keeps the frame loop idle until the menu raises NewGame.
    ''' </summary>
    Private objGameStatus As enGameStates = enGameStates.gsStartUp
    ''' <summary>
    ''' Declared WithEvents so its Update event reaches objGameLoop_Update through the Handles
    ''' clause.
    ''' </summary>
    Private WithEvents objGameLoop As CompositionTargetGameLoop
    ''' <summary>
    ''' Reassigning this WithEvents field, as animWin_Completed does, moves the Handles wiring for
    ''' NewGame and Instructions onto the new menu.
    ''' </summary>
    Private WithEvents objMenu As MainMenu
    Private WithEvents objInstructions As Instructions
    Private WithEvents objFadeMsg As FadeMsgBox
    Private WithEvents objRoundClock As RoundClock
#End Region
#Region "Declarations"

    'Create Keyboard event handler
    Private objKeyHandler As BlueRoseGames.Helpers.Keyboard.KeyHandler

    'Bar elemts
    'Set up the objects
    Private intPlayer1 As Integer = 1
    Private intPlayer2 As Integer = 2

    ''' <summary>
    ''' The ring limits bound both boxers' canvas Left values. The distances are compared against
    ''' the gap, which is the computer's Left minus the player's: the player cannot step forward
    ''' once the gap is 10 or less, jabs land under 20, and the computer only throws jabs under 15.
    ''' </summary>
    Private intRound As Integer = 0
    Private intLeftSideOfRing As Integer = 10
    Private intRightSideOfRing As Integer = 500
    Private intContactDist As Integer = 10
    Private intHitDistance As Integer = 20
    Private intMaxPunchDistance As Integer = 15

    'Player Set up
    Private blnPlayerStepping As Boolean = False
    Private blnPlayerRightSwing As Boolean = False
    Private blnPlayerLeftSwing As Boolean = False
    Private blnPlayerKO As Boolean = False
    ''' <summary>
    ''' Damage each landed player jab adds to the computer; NewGame overwrites it from the
    ''' difficulty level.
    ''' </summary>
    Private sngPlayerHitDamage As Single = 5.0F

    'Computer Player Set up
    Private blnComputerStepping As Boolean = False
    Private blnComputerPlayerRightSwing As Boolean = False
    Private blnComputerPlayerLeftSwing As Boolean = False
    Private blnComputerPlayerKO As Boolean = False
    ''' <summary>
    ''' Damage each landed computer jab adds to the player; also overwritten by NewGame.
    ''' </summary>
    Private sngComputerPlayerHitDamage As Single = 1.0F

    'Expand Rocky class to contain almost every key frame property required to display and animate Rocky
    Private Rocky As Rocky = Nothing
    Private CompPlayer As Rocky = Nothing

    'Score Variables
    Private intPlr1Score As Short = 0
    ''' <summary>
    ''' Scores count 1 per landed jab plus 50 per knockdown, and after round 3 the higher total
    ''' wins.
    ''' </summary>
    Private intPlr2Score As Short = 0

    ''' <summary>
    ''' One shared generator feeds both of the computer's per-frame attack rolls.
    ''' </summary>
    Private rand As Random = New Random()

#End Region
#Region "Menu and Instructions"

    ''' <summary>
    ''' Clears everything a previous game left behind and then starts round one. Beginning both jab
    ''' storyboards shows the boxers in motion, and when they complete their handlers leave the
    ''' swing flags cleared.
    ''' </summary>
    Private Sub objMenu_NewGame(ByRef sender As Object, ByVal e As EventArgs) Handles objMenu.NewGame

        'Hid the NewGame Button
        objMenu.Visibility = Windows.Visibility.Collapsed

        'Show both bobbleheads
        Rocky.Visibility = Windows.Visibility.Visible

        Rocky.AnimRightJab.Begin()
        Rocky.AnimLeftJab.Begin()

        CompPlayer.Visibility = Windows.Visibility.Visible
        CompPlayer.AnimRightJab.Begin()
        CompPlayer.AnimLeftJab.Begin()

        ' Scores, the round counter, damage and KO flags reset here.
        intRound = 0
        intPlr1Score = 0
        intPlr2Score = 0
        Rocky.Damage = 0
        CompPlayer.Damage = 0
        blnPlayerKO = False
        blnComputerPlayerKO = False

        ' This state lasts only briefly: StartRound, called last, switches it to gsRoundOver until
        ' the round message fades.
        objGameStatus = enGameStates.gsPlaying

        'Set up the difficulty level sent from the MainMenu class.
        'Determine hit damage levels based on difficulty

        Select Case objMenu.DifficultyLevel
            ' Expert doubles the player's punch and halves the computer's, and Easy raises the
            ' computer's to 1.5 per hit. Ignoring recovery, on Normal each boxer needs 100 landed
            ' jabs to reach the knockdown threshold, while on Expert the player needs 50.
            Case MainMenu.enLevel.enExpert
                sngPlayerHitDamage = 2
                sngComputerPlayerHitDamage = 0.5
                Exit Select
            Case MainMenu.enLevel.enNormal
                sngPlayerHitDamage = 1
                sngComputerPlayerHitDamage = 1
                Exit Select
            Case MainMenu.enLevel.enEasy
                sngPlayerHitDamage = 1
                sngComputerPlayerHitDamage = 1.5
                Exit Select
        End Select

        'Turn the crowd on here
        crowd_wma.Stop()
        ' Volume runs from 0 to 1, so the crowd plays at under a third of full volume.
        crowd_wma.Volume = 0.3
        crowd_wma.Play()

        StartRound()

    End Sub

    ''' <summary>
    ''' Begins a round. The game stays in gsRoundOver, with the boxers walking back to their
    ''' corners, until the round message finishes fading and objFadeMsg_FadeOutComplete switches to
    ''' gsPlaying. When the countdown completes, animRoundEnded_Completed runs and calls this again
    ''' for rounds 2 and 3.
    ''' </summary>
    Private Sub StartRound()

        If Not (objGameStatus = enGameStates.gsGameOver) Then
            objGameStatus = enGameStates.gsRoundOver
        End If

        'Ring the bell
        Bell_wma.Stop()
        Bell_wma.Play()

        'Start the clock
        objRoundClock.Visibility = Windows.Visibility.Visible
        objRoundClock.animCountDown.Begin()

        ' Counted before the message is built, so the first call after NewGame sets 0 shows ROUND
        ' 1.
        intRound += 1

        'Display a message
        objFadeMsg.textBlock.Text = "ROUND " + intRound.ToString() + "...  "
        objFadeMsg.Visibility = Windows.Visibility.Visible
        objFadeMsg.animFade.Begin()

    End Sub
#End Region
#Region "Update routines"

    ''' <summary>
    ''' Per-frame entry point. elapsed is the time since the previous frame, so all movement and
    ''' recovery below scale with real time rather than with frame rate.
    ''' </summary>
    Private Sub objGameLoop_Update(ByVal sender As Object, ByVal elapsed As System.TimeSpan) Handles objGameLoop.Update

        Try

            Select Case objGameStatus
                Case enGameStates.gsPlaying
                    UpdateGamePlayingState(elapsed)

                Case enGameStates.gsInstructions

                Case enGameStates.gsStartUp

                Case enGameStates.gsRoundOver
                    UpdateGamePlayingState(elapsed)

                Case enGameStates.gsKnockOut

                Case enGameStates.gsGameOver

            End Select

        Catch ex As Exception
            HandleError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Per-frame work for both active states. Damage recovery, the score and damage bar display,
    ''' and wobble run in either state. Input and computer moves run only in gsPlaying, and the walk
    ''' back to the corners runs only in gsRoundOver.
    ''' </summary>
    Private Sub UpdateGamePlayingState(ByVal elapsed As TimeSpan)

        Try
            'If player has taken damage, recover a little bit every second
            If Rocky.Damage > 1.0F Then
                ' Recovery is 1 damage point per second, spread over frames: at 60 frames per
                ' second each frame removes about 0.017. It stops once damage is 1 or less, so it
                ' can end just under 1.
                Rocky.Damage -= 1F * elapsed.TotalSeconds
            End If

            If CompPlayer.Damage > 1.0F Then
                CompPlayer.Damage -= 1F * elapsed.TotalSeconds
            End If

            'Display current score
            txtScore.Text = "SCORE: " + intPlr1Score.ToString()
            txtPlr2Score.Text = "SCORE: " + intPlr2Score.ToString()

            'Update the on-screen damage
            rctPlr1Damage.Width = (Rocky.Damage / 100) * rctPlr1DamageCntnr.Width
            ' A bar is full at damage 100: damage 50 in a 200-wide container gives a 100-wide bar.
            ' Damage above 100, which is possible before a knockdown hit, draws the bar wider than
            ' its container.
            rctPlr2Damage.Width = (CompPlayer.Damage / 100) * rctPlr2DamageCntnr.Width

            Rocky.Wobble(elapsed)
            CompPlayer.Wobble(elapsed)

            If objGameStatus = enGameStates.gsPlaying Then
                'Check Keyboard
                UpdatePlayer(elapsed)
                'Check CompPlayer
                UpdateComputerPlayer(elapsed)
            ElseIf objGameStatus = enGameStates.gsRoundOver Then

                ' Between rounds each boxer backs toward its own side. The computer moves at 50
                ' pixels per second until its Left reaches 500, and the player at 100 per second
                ' until its Left reaches 10. objFadeMsg_FadeOutComplete then puts them back at 100
                ' and 500 however far they got.
                If (Canvas.GetLeft(CompPlayer) < intRightSideOfRing) Then
                    If Not (blnComputerStepping) Then
                        ' The step flag keeps animStep from restarting every frame;
                        ' animStepComputer_Completed clears it so a later frame can start it
                        ' again.
                        CompPlayer.animStep.Begin()
                        blnComputerStepping = True
                    End If
                    'Step backwards
                    Canvas.SetLeft(CompPlayer, Canvas.GetLeft(CompPlayer) + 50 * elapsed.TotalSeconds)
                End If

                If Canvas.GetLeft(Rocky) > intLeftSideOfRing Then
                    If Not (blnPlayerStepping) Then
                        Rocky.animStep.Begin()
                        blnPlayerStepping = True
                    End If
                    'Step Backwards
                    Canvas.SetLeft(Rocky, Canvas.GetLeft(Rocky) - 100 * elapsed.TotalSeconds)
                End If

            End If

        Catch ex As Exception
            HandleError(ex)
        End Try

    End Sub
#End Region
#Region "Player update routines"

    ''' <summary>
    ''' Reads the keyboard each frame while the player is not knocked down, using the gap rounded to
    ''' a whole number. A jab key starts its storyboard and calls CheckForHit once. The swing flag
    ''' then blocks further hits from that hand until the jab's Completed handler clears it, so
    ''' holding A throws repeated jabs at the animation's pace.
    ''' </summary>
    Private Sub UpdatePlayer(ByVal elapsed As TimeSpan)

        'Determine how far away the opponent is
        Dim intCurrentDistance As Integer = Canvas.GetLeft(CompPlayer) - Canvas.GetLeft(Rocky)

        Try
            If Not (blnPlayerKO) Then

                ' A and S are checked independently, so both hands can be in flight at once and
                ' each one calls CheckForHit.
                If objKeyHandler.IsKeyPressed(Key.A) Then
                    If Not (blnPlayerLeftSwing) Then
                        Rocky.AnimLeftJab.Begin()
                        blnPlayerLeftSwing = True
                        CheckForHit(intPlayer1)
                    End If
                End If

                If objKeyHandler.IsKeyPressed(Key.S) Then
                    If Not (blnPlayerRightSwing) Then
                        Rocky.AnimRightJab.Begin()
                        blnPlayerRightSwing = True
                        CheckForHit(intPlayer1)
                    End If
                End If

                If objKeyHandler.IsKeyPressed(Key.Right) Then
                    ' Forward movement is blocked at the right ring limit or once the gap is 10 or
                    ' less, so the player can get within hit range (under 20) but cannot walk
                    ' through the computer. Example: player at 480 and computer at 492 give a gap
                    ' of 12, and moving on at 100 pixels per second soon brings it to 10 or less,
                    ' where moving forward stops.
                    If Canvas.GetLeft(Rocky) < intRightSideOfRing And intCurrentDistance > intContactDist Then
                        If Not (blnPlayerStepping) Then
                            Rocky.animStep.Begin()
                            blnPlayerStepping = True
                        End If
                        'Step forward
                        Canvas.SetLeft(Rocky, Canvas.GetLeft(Rocky) + 100 * elapsed.TotalSeconds)
                    End If
                End If

                If objKeyHandler.IsKeyPressed(Key.Left) Then
                    ' Backing off checks only the left ring limit; moving away needs no gap check.
                    If Canvas.GetLeft(Rocky) > intLeftSideOfRing Then
                        If Not (blnPlayerStepping) Then
                            Rocky.animStep.Begin()
                            blnPlayerStepping = True
                        End If
                        'Step Backwards
                        Canvas.SetLeft(Rocky, Canvas.GetLeft(Rocky) - 100 * elapsed.TotalSeconds)
                    End If
                End If
            End If

        Catch ex As Exception
            HandleError(ex)
        End Try

    End Sub
#End Region
#Region "Computer update routines"
    ''' <summary>
    ''' Moves and attacks for the computer boxer. Inside punch range it may jab, and then it either
    ''' retreats or presses in depending on which boxer is more hurt. Outside range it only closes
    ''' in, and only when it is no more damaged than the player. Nothing happens while either boxer
    ''' is down.
    ''' </summary>
    Private Sub UpdateComputerPlayer(ByVal elapsed As TimeSpan)

        'Determine the distance between player and computer player
        Dim intCurrentDistance As Integer = Canvas.GetLeft(CompPlayer) - Canvas.GetLeft(Rocky)

        Try
            If Not (blnComputerPlayerKO Or blnPlayerKO) Then

                'In range, 1 in 10 chance of attack
                If intCurrentDistance < intMaxPunchDistance Then


                    ' rand.Next(100) returns 0 to 99, so only 91 to 99 pass: a 9 in 100 chance
                    ' each frame. The second roll sends 51 to 99 (49 in 100) to the left hand and
                    ' the rest to the right.
                    If rand.Next(100) > 90 Then

                        If rand.Next(100) > 50 Then ' Decide to swing left
                            'Jab left
                            If Not (blnComputerPlayerLeftSwing) Then
                                ' A hand that is already swinging is skipped, so a roll that
                                ' succeeds may still throw nothing.
                                blnComputerPlayerLeftSwing = True
                                CompPlayer.AnimLeftJab.Begin()
                                CheckForHit(intPlayer2)
                            End If
                        Else ' Decide to swing right
                            'Jab Right
                            If Not (blnComputerPlayerRightSwing) Then
                                blnComputerPlayerRightSwing = True
                                CompPlayer.AnimRightJab.Begin()
                                CheckForHit(intPlayer2)
                            End If
                        End If
                    End If


                    'Use the damage level to decide whether to stay in close or back off
                    'If damage > player then back off, otherwise close in while farther than contact distance
                    If (CompPlayer.Damage > Rocky.Damage) Then
                        ' The retreat moves right at 50 pixels per second and stops at the right
                        ' ring limit. The computer can keep attacking during the retreat while the
                        ' gap is still under 15.
                        If (Canvas.GetLeft(CompPlayer) < intRightSideOfRing) Then
                            If Not (blnComputerStepping) Then
                                CompPlayer.animStep.Begin()
                                blnComputerStepping = True
                            End If
                            'Step backwards
                            Canvas.SetLeft(CompPlayer, Canvas.GetLeft(CompPlayer) + 50 * elapsed.TotalSeconds)
                        End If
                    Else
                        ' Pressing in stops once the gap is 10 or less, the same contact limit the
                        ' player has.
                        If (intCurrentDistance > intContactDist) Then
                            If Not (blnComputerStepping) Then
                                CompPlayer.animStep.Begin()
                                blnComputerStepping = True
                            End If
                            'Step forward
                            Canvas.SetLeft(CompPlayer, Canvas.GetLeft(CompPlayer) - 50 * elapsed.TotalSeconds)
                        End If
                    End If
                Else
                    ' Outside punch range, a computer that is more damaged stands still rather
                    ' than backing away further.
                    If (CompPlayer.Damage <= Rocky.Damage) Then
                        If (intCurrentDistance > intContactDist) Then
                            If Not (blnComputerStepping) Then
                                CompPlayer.animStep.Begin()
                                blnComputerStepping = True
                            End If
                            'Step forward
                            Canvas.SetLeft(CompPlayer, Canvas.GetLeft(CompPlayer) - 50 * elapsed.TotalSeconds)
                        End If
                    Else
                        'Don't move
                    End If 'End of range check

                End If
            End If
        Catch ex As Exception
            HandleError(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Resolves one jab thrown by the given side, intPlayer1 or intPlayer2. Whether it hits depends
    ''' only on the gap, not on which hand swung or who threw it. Nothing is scored while either
    ''' boxer is down.
    ''' </summary>
    Private Sub CheckForHit(ByVal intPlayer As Integer)

        'Determine the distance between player and computer player
        Dim intCurrentDistance As Integer = Canvas.GetLeft(CompPlayer) - Canvas.GetLeft(Rocky)

        Try
            If Not (blnComputerPlayerKO Or blnPlayerKO) Then

                'Determine whether there is a hit
                If intCurrentDistance < intHitDistance Then

                    'Play the contact sound
                    hit_wma.Stop()
                    hit_wma.Play()

                    'Add X to damage conatiner

                    If intPlayer = intPlayer1 Then
                        intPlr1Score += 1

                        ' Only a hit that lands while damage is already at 100 or more knocks the
                        ' boxer down. The hit that pushes damage past 100 just adds damage, so on
                        ' Expert (2 per hit) a computer at 99 goes to 101 and falls on the next
                        ' landing jab. A knockdown resets damage to 1 and scores 50 on top of the
                        ' 1 for the hit.
                        If CompPlayer.Damage < 100 Then
                            CompPlayer.Damage += sngPlayerHitDamage
                            CompPlayer.animGetHit.Begin()
                        Else
                            CompPlayer.Damage = 1
                            ' The fall storyboard's Completed handler then moves the game into
                            ' gsKnockOut.
                            CompPlayer.animFall.Begin()
                            blnComputerPlayerKO = True
                            intPlr1Score += 50
                        End If

                    Else
                        ' Mirrors the player branch: the computer scores, and the player's damage
                        ' grows by sngComputerPlayerHitDamage until a hit lands at 100 or more.
                        intPlr2Score += 1

                        If Rocky.Damage < 100 Then
                            Rocky.Damage += sngComputerPlayerHitDamage
                            Rocky.animGetHit.Begin()
                        Else
                            Rocky.Damage = 1
                            Rocky.animFall.Begin()
                            blnPlayerKO = True
                            intPlr2Score += 50
                        End If

                    End If
                Else ' Missed
                    ' A miss still uses up the swing, because the flag set by the caller stays set
                    ' until the jab animation ends.
                    miss_wma.Stop()
                    miss_wma.Play()
                End If

            End If
        Catch ex As Exception
            HandleError(ex)
        End Try

    End Sub
#End Region
#Region "Animation Events"

    'Animation Evenets, indicators that let us know when different animations are completed
    Private Sub animStepPlayer_Completed(ByVal sender As Object, ByVal e As EventArgs)
        ' Clearing the flag lets UpdatePlayer or the between-rounds walk start animStep again on
        ' the next frame that moves the player.
        blnPlayerStepping = False
    End Sub

    Private Sub animRightSwingPlayer_Completed(ByVal sender As Object, ByVal e As EventArgs)
        blnPlayerRightSwing = False
    End Sub

    Private Sub animLeftSwingPlayer_Completed(ByVal sender As Object, ByVal e As EventArgs)
        blnPlayerLeftSwing = False
    End Sub

    ''' <summary>
    ''' Runs when the player's fall storyboard finishes. gsKnockOut idles the frame loop, so both
    ''' boxers freeze while the message fades. objFadeMsg_FadeOutComplete then returns to gsPlaying
    ''' and stands the fallen boxer up. Nothing here pauses the round clock.
    ''' </summary>
    Private Sub animFallPlayer_Completed(ByVal sender As Object, ByVal e As EventArgs)

        'Knock down, end the round
        objGameStatus = enGameStates.gsKnockOut

        knock_down_wma.Stop()
        knock_down_wma.Play()

        objFadeMsg.textBlock.Text = "KNOCK DOWN!!!"
        objFadeMsg.Visibility = Windows.Visibility.Visible
        objFadeMsg.animFade.Begin()

    End Sub

    Private Sub animStepComputer_Completed(ByVal sender As Object, ByVal e As EventArgs)
        blnComputerStepping = False
    End Sub

    Private Sub animRightSwingComputer_Completed(ByVal sender As Object, ByVal e As EventArgs)
        blnComputerPlayerRightSwing = False
    End Sub

    Private Sub animLeftSwingComputer_Completed(ByVal sender As Object, ByVal e As EventArgs)
        blnComputerPlayerLeftSwing = False
    End Sub

    ''' <summary>
    ''' Same sequence as animFallPlayer_Completed, for the computer boxer.
    ''' </summary>
    Private Sub animFallComputer_Completed(ByVal sender As Object, ByVal e As EventArgs)

        'Knock down, end the round
        objGameStatus = enGameStates.gsKnockOut

        knock_down_wma.Stop()
        knock_down_wma.Play()

        objFadeMsg.textBlock.Text = "KNOCK DOWN!!!"
        objFadeMsg.Visibility = Windows.Visibility.Visible
        objFadeMsg.animFade.Begin()

    End Sub

#End Region
#Region "Rounds and Game over"

    'Round ennded
    Private Sub animRoundEnded_Completed(ByVal sender As Object, ByVal e As EventArgs)

        'Is this the end of the game
        If (intRound < 3) Then
            ' StartRound has already counted the current round, so this branch runs after rounds 1
            ' and 2, and the third countdown falls through to the result.
            StartRound()
        Else
            ' A tied score goes to the Else branch, so the computer wins ties.
            If intPlr1Score > intPlr2Score Then

                'Turn off the crowd
                crowd_wma.Stop()

                'Turn on applause
                clap_wma.Stop()
                clap_wma.Volume = 1.0F
                clap_wma.Play()

                'Winner!
                Rocky.animWin.Begin()
            Else

                'Turn off the crowd
                crowd_wma.Stop()
                'Turn on BOO!
                Boo_wma.Stop()
                Boo_wma.Volume = 1.0F
                Boo_wma.Play()


                CompPlayer.animWin.Begin()
            End If

            ' gsGameOver idles the frame loop and makes objFadeMsg_FadeOutComplete leave the state
            ' alone. The winner's animWin Completed event, wired for both boxers, leads to
            ' animWin_Completed.
            objGameStatus = enGameStates.gsGameOver

            'Display GAME OVER message
            objFadeMsg.textBlock.Text = "GAME OVER !!!"
            objFadeMsg.Visibility = Windows.Visibility.Visible
            objFadeMsg.animFade.Begin()

        End If

    End Sub

    ''' <summary>
    ''' Returns to the start screen after either boxer's win animation. The old menu is removed and
    ''' a new one built with the same placement the constructor uses. Scores and the round count
    ''' stay as they are until NewGame resets them.
    ''' </summary>
    Private Sub animWin_Completed(ByVal sender As Object, ByVal e As EventArgs)

        'Start the game over
        objGameStatus = enGameStates.gsStartUp

        'Hide boxers and the clock
        Rocky.Visibility = Windows.Visibility.Collapsed
        CompPlayer.Visibility = Windows.Visibility.Collapsed
        objRoundClock.Visibility = Windows.Visibility.Collapsed

        'Remove menu
        LayoutRoot.Children.Remove(objMenu)

        'Display the menu 
        objMenu = New MainMenu()
        objMenu.Name = "MainMenu"
        objMenu.Visibility = Windows.Visibility.Visible
        Canvas.SetLeft(objMenu, 25)
        Canvas.SetTop(objMenu, 25)
        LayoutRoot.Children.Add(objMenu)

    End Sub
#End Region
#Region "Handle Focus and errors"

    ''' <summary>
    ''' Gaining focus starts the frame loop and losing it stops it, so play pauses while the page is
    ''' not focused; a left click starts the loop again.
    ''' </summary>
    Private Sub Page_GotFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.GotFocus
        Try
            objGameLoop.Start()
        Catch ex As Exception
            HandleError(ex)
        End Try

    End Sub

    Private Sub Page_LostFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.LostFocus
        Try
            objGameLoop.Stop()
        Catch ex As Exception
            HandleError(ex)
        End Try
    End Sub

    Private Sub Page_MouseLeftButtonDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles Me.MouseLeftButtonDown
        Try
            objGameLoop.Start()
        Catch ex As Exception
            HandleError(ex)
        End Try
    End Sub

    Private Sub HandleError(ByVal ex As Exception)
        Dim s As String = ""

        s = ex.ToString()
    End Sub
#End Region
#Region "Constructor"

    ''' <summary>
    ''' Builds the scene in code, adding the round clock, both boxers, the menu, the instructions
    ''' panel and the fade message to LayoutRoot in that order. Children added later draw on top, so
    ''' the fade message appears over the boxers and the menu. The starting Left values 100 and 500
    ''' are the positions objFadeMsg_FadeOutComplete restores after each message.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Try

            'Add objRoundClock to layoutroot
            objRoundClock = New RoundClock()
            objRoundClock.Name = "RoundClock"
            objRoundClock.Visibility = Windows.Visibility.Collapsed
            Canvas.SetLeft(objRoundClock, 220)
            Canvas.SetTop(objRoundClock, 20)
            LayoutRoot.Children.Add(objRoundClock)

            'Add player 1 to layoutroot
            Rocky = New Rocky()
            Rocky.Name = "player1"
            Rocky.Visibility = Windows.Visibility.Collapsed
            Canvas.SetLeft(Rocky, 100)
            Canvas.SetTop(Rocky, 100)
            LayoutRoot.Children.Add(Rocky)

            'Add player 2 to layoutroot

            'Add a new bobblehead to play against
            CompPlayer = New Rocky()
            CompPlayer.Name = "player2"
            'Change the color of this guys hair and shirt
            CompPlayer.hair.Fill = New SolidColorBrush(Color.FromArgb(255, 0, 0, 0))
            CompPlayer.body.Fill = New SolidColorBrush(Color.FromArgb(255, 0, 55, 0))
            'Set the canvas properties
            CompPlayer.Visibility = Windows.Visibility.Collapsed
            Canvas.SetLeft(CompPlayer, 500)
            Canvas.SetTop(CompPlayer, 100)
            'Turn him around, get it, goooood
            CompPlayer.ScaleRocky.ScaleX = CompPlayer.ScaleRocky.ScaleX * -1
            LayoutRoot.Children.Add(CompPlayer)

            'Add game menu to layoutroot
            objMenu = New MainMenu()
            objMenu.Name = "MainMenu"
            objMenu.Visibility = Windows.Visibility.Visible
            Canvas.SetLeft(objMenu, 25)
            Canvas.SetTop(objMenu, 25)
            LayoutRoot.Children.Add(objMenu)

            'Add Instructions
            DisplayInstructions()

            'Add objFadeMsg to layoutroot
            objFadeMsg = New FadeMsgBox()
            objFadeMsg.Name = "FadeMsgBox"
            objFadeMsg.Visibility = Windows.Visibility.Collapsed
            Canvas.SetLeft(objFadeMsg, 90)
            Canvas.SetTop(objFadeMsg, 5)
            LayoutRoot.Children.Add(objFadeMsg)

            ' Extra setup
            objGameLoop = New CompositionTargetGameLoop

            ' Create Keyboard
            objKeyHandler = New KeyHandler(Me)

            'Hook up the animation events
            AddHandler Rocky.animStep.Completed, AddressOf animStepPlayer_Completed
            ' These handlers clear the step and swing flags and drive knockdowns, the end of the
            ' game and rounds. Without them each boxer could step or swing only once.
            AddHandler Rocky.AnimRightJab.Completed, AddressOf animRightSwingPlayer_Completed
            AddHandler Rocky.AnimLeftJab.Completed, AddressOf animLeftSwingPlayer_Completed
            AddHandler Rocky.animFall.Completed, AddressOf animFallPlayer_Completed
            AddHandler Rocky.animWin.Completed, AddressOf animWin_Completed
            AddHandler CompPlayer.animStep.Completed, AddressOf animStepComputer_Completed
            AddHandler CompPlayer.AnimRightJab.Completed, AddressOf animRightSwingComputer_Completed
            AddHandler CompPlayer.AnimLeftJab.Completed, AddressOf animLeftSwingComputer_Completed
            AddHandler CompPlayer.animFall.Completed, AddressOf animFallComputer_Completed
            AddHandler CompPlayer.animWin.Completed, AddressOf animWin_Completed
            ' The countdown ending is the only event here that ends a round.
            AddHandler objRoundClock.animCountDown.Completed, AddressOf animRoundEnded_Completed

        Catch ex As Exception
            HandleError(ex)
        End Try
    End Sub

#End Region
#Region "Instructions Behavior"

    ''' <summary>
    ''' Sets gsInstructions, which the frame loop ignores, and shows a freshly built instructions
    ''' panel.
    ''' </summary>
    Private Sub objMenu_Instructions(ByRef sender As Object, ByVal e As EventArgs) Handles objMenu.Instructions
        objGameStatus = enGameStates.gsInstructions
        DisplayInstructions()
        objInstructions.Visibility = Windows.Visibility.Visible
    End Sub

    ''' <summary>
    ''' Runs at the end of every fade message: round start, knockdown and game over. It resumes play
    ''' unless the game is over, and it always puts both boxers back at their starting spots. A
    ''' knocked-down boxer gets up and restarts both jab storyboards, whose Completed handlers clear
    ''' any swing flag left from before the fall.
    ''' </summary>
    Private Sub objFadeMsg_FadeOutComplete(ByRef sender As Object, ByVal e As EventArgs) Handles objFadeMsg.FadeOutComplete
        'If the game is not over, set this to enGameStatus.Playing
        If Not (objGameStatus = enGameStates.gsGameOver) Then
            objGameStatus = enGameStates.gsPlaying
        End If

        'Make sure Rocky is on his feet
        Canvas.SetLeft(Rocky, 100)
        If (blnPlayerKO) Then
            Rocky.animGetUp.Begin()
            Rocky.AnimRightJab.Begin()
            Rocky.AnimLeftJab.Begin()
        End If
        blnPlayerKO = False

        'Make sure the computer player is on his feet
        Canvas.SetLeft(CompPlayer, 500)
        If (blnComputerPlayerKO) Then
            CompPlayer.animGetUp.Begin()
            CompPlayer.AnimRightJab.Begin()
            CompPlayer.AnimLeftJab.Begin()
        End If
        blnComputerPlayerKO = False
    End Sub

    ''' <summary>
    ''' Restarts the crowd sound at the same volume NewGame uses, so it keeps looping.
    ''' </summary>
    Private Sub crowd_wma_MediaEnded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        crowd_wma.Stop()
        crowd_wma.Volume = 0.3
        crowd_wma.Play()
    End Sub

    ''' <summary>
    ''' Replaces any existing instructions panel with a new collapsed one, so each showing starts
    ''' from a fresh control.
    ''' </summary>
    Private Sub DisplayInstructions()

        Try
            ' Add instructions
            If Not (IsNothing(objInstructions)) Then
                LayoutRoot.Children.Remove(objInstructions)
            End If

            objInstructions = New Instructions()
            objInstructions.Name = "Instructions"
            objInstructions.Visibility = Windows.Visibility.Collapsed
            Canvas.SetLeft(objInstructions, 25)
            Canvas.SetTop(objInstructions, 25)
            LayoutRoot.Children.Add(objInstructions)
        Catch ex As Exception

        End Try
    End Sub

#End Region
End Class
