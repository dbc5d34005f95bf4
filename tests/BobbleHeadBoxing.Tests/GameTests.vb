Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports Silverlight
Imports Xunit

' The stand-in's runtime is one per process.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit tests that drive the game only through Plugin, by element name, key, click and stepped
''' frame, and then check what is on screen. Every test first calls Plugin.Start with a fresh App,
''' directly or through StartGame or NewGame, because the runtime is shared by the whole process.
''' </summary>
Public Class GameTests

#Region "Helpers"

    Private Shared Function Find(name As String) As UIElement
        Return Plugin.Find(name)
    End Function

    ''' <summary>
    ''' DirectCast throws InvalidCastException when the named element is of another type, so a
    ''' renamed or retyped control fails at the lookup rather than at a later assertion.
    ''' </summary>
    Private Shared Function Boxer(name As String) As Rocky
        Return DirectCast(Find(name), Rocky)
    End Function

    Private Shared Function LeftOf(name As String) As Double
        Return Canvas.GetLeft(Find(name))
    End Function

    Private Shared Function Text(name As String) As String
        Return DirectCast(Find(name), TextBlock).Text
    End Function

    Private Shared Function Sound(name As String) As MediaElement
        Return DirectCast(Find(name), MediaElement)
    End Function

    ' The screen description's line for that name, which lists the control's running storyboards.
    Private Shared Function Shown(name As String) As String
        ' First throws when no line matches. The trailing space in the prefix keeps "player1" from
        ' matching a line that starts "player10".
        Return Plugin.Describe().Split(vbLf).First(Function(line) line.TrimStart().StartsWith(name & " "))
    End Function

    Private Shared Sub Frames(seconds As Double)
        ' Time only moves in whole 1/60 s frames, and CInt rounds the count. For example, 3.1 s
        ' gives 186 frames, 0.35 s gives 21 and 1/60 s gives exactly 1.
        For frame = 1 To CInt(seconds * 60)
            Plugin.StepFrame(TimeSpan.FromSeconds(1 / 60))
        Next
    End Sub

    Private Shared Sub FramesUntil(condition As Func(Of Boolean))
        ' The condition is checked before each frame, for at most 18000 frames, which is 300
        ' simulated seconds. The first check happens before any frame, so a condition that already
        ' holds costs no time.
        For frame = 1 To 60 * 300
            If condition() Then Return
            Frames(1 / 60)
        Next
        Assert.Fail("it never came")
    End Sub

    Private Shared Sub StartGame()
        Plugin.Start(New App())
    End Sub

    ' A new game at that level, past the "ROUND 1" message.
    Private Shared Sub NewGame(Optional level As String = "rbNormal")
        StartGame()
        Plugin.Click(level)
        Plugin.Click("txtNewGame")
        ' 3.1 s (186 frames) is enough to get past the round message, so the tests that follow
        ' start with the boxers free to move.
        Frames(3.1)
    End Sub

    Private Shared Sub Hold(key As Key, seconds As Double)
        Plugin.KeyDown(key)
        Frames(seconds)
        Plugin.KeyUp(key)
    End Sub

    ' A jab, and a frame for the score and bars to show it.
    Private Shared Sub Jab(key As Key)
        ' The key is held for one frame and released, and then one more frame passes. Held longer,
        ' it could start a second jab.
        Hold(key, 1 / 60)
        Frames(1 / 60)
    End Sub

#End Region
#Region "One test a job"

    <Fact>
    Public Sub StartShowsTheMainMenuWithNormalCheckedAndTheRestHidden()
        Dim app As New App()
        Plugin.Start(app)
        Assert.IsType(Of Page)(app.RootVisual)
        Assert.Equal(Visibility.Visible, Find("MainMenu").Visibility)
        Assert.True(DirectCast(Find("rbNormal"), RadioButton).IsChecked)
        For Each hidden In {"player1", "player2", "RoundClock", "Instructions", "FadeMsgBox"}
            Assert.Equal(Visibility.Collapsed, Find(hidden).Visibility)
        Next
    End Sub

    <Fact>
    Public Sub InstructionsOpenFromTheShapeOrItsLabelAndClose()
        StartGame()
        ' Both the text block and the shape behind it must open the panel, and btnClose must shut
        ' it again each time.
        For Each opener In {"txtInstrunctions", "btnInstructions"}
            Plugin.Click(opener)
            Assert.Equal(Visibility.Visible, Find("Instructions").Visibility)
            Assert.Contains("A: left jab", Plugin.Describe())
            Plugin.Click("btnClose")
            Assert.Equal(Visibility.Collapsed, Find("Instructions").Visibility)
        Next
    End Sub

    <Theory>
    <InlineData("rbExpert", MainMenu.enLevel.enExpert, 2.0F, 0.5F)>
    <InlineData("rbNormal", MainMenu.enLevel.enNormal, 1.0F, 1.0F)>
    <InlineData("rbEasy", MainMenu.enLevel.enEasy, 1.0F, 1.5F)>
    Public Sub DifficultySetsTheDamageOfEachSidesLandedJab(button As String, level As MainMenu.enLevel, playerDamage As Single, computerDamage As Single)
        StartGame()
        Plugin.Click(button)
        Assert.Equal(level, DirectCast(Find("MainMenu"), MainMenu).DifficultyLevel)
        Plugin.Click("txtNewGame")
        Frames(3.1)
        Plugin.KeyDown(Key.Right)
        ' Walking right closes the distance until the computer lands a hit. Only then is player1's
        ' damage compared with the computer's per-jab value.
        FramesUntil(Function() Boxer("player1").Damage > 0)
        Assert.Equal(computerDamage, Boxer("player1").Damage)
        ' Player1 is still holding Right from the line above, so it is in range and this
        ' single-frame jab lands.
        Hold(Key.A, 1 / 60)
        Assert.Equal(playerDamage, Boxer("player2").Damage)
    End Sub

    <Fact>
    Public Sub NewGameShowsTheBoxersAndStartsRoundOne()
        StartGame()
        Plugin.Click("txtNewGame")
        Assert.Equal(Visibility.Collapsed, Find("MainMenu").Visibility)
        Assert.Equal(Visibility.Visible, Find("player1").Visibility)
        Assert.Equal(Visibility.Visible, Find("player2").Visibility)
        ' Plugin.Find is scoped to player2's subtree here, so "hair" is the element inside the
        ' second boxer, and it must be opaque black.
        Assert.Equal(Color.FromArgb(255, 0, 0, 0), DirectCast(DirectCast(Plugin.Find("hair", Find("player2")), Shapes.Path).Fill, SolidColorBrush).Color)
        Assert.Equal(Visibility.Visible, Find("RoundClock").Visibility)
        Assert.Equal("ROUND 1...  ", Text("textBlock"))
        Assert.Equal(MediaElementState.Playing, Sound("Bell_wma").CurrentState)
        Assert.Equal(MediaElementState.Playing, Sound("crowd_wma").CurrentState)
        Frames(1)
        ' One second into the round, player1 is expected to be left of x=100.
        Assert.True(LeftOf("player1") < 100)
    End Sub

    <Fact>
    Public Sub LosingFocusStopsTheLoopAndAClickStartsItAgain()
        NewGame()
        ' With focus lost, player2 must not move for a full second of frames. A click on Platform
        ' must then start the loop again, which moves player2 left toward player1.
        Plugin.LoseFocus()
        Dim at = LeftOf("player2")
        Frames(1)
        Assert.Equal(at, LeftOf("player2"))
        Plugin.Click("Platform")
        Frames(1)
        Assert.True(LeftOf("player2") < at)
    End Sub

    <Fact>
    Public Sub KeysJabAndStepUpToTheContactDistanceAndBackToTheRingsEdge()
        NewGame()
        Jab(Key.A)
        Assert.Contains("AnimLeftJab", Shown("player1"))
        Jab(Key.S)
        Assert.Contains("AnimRightJab", Shown("player1"))
        ' Five seconds of walking right must stop at the contact gap of 7 to 10.5 between the two
        ' lefts, not pass through player2.
        Hold(Key.Right, 5)
        Assert.InRange(LeftOf("player2") - LeftOf("player1"), 7, 10.5)
        Hold(Key.Left, 5)
        Assert.InRange(LeftOf("player1"), 8, 10)
    End Sub

    <Fact>
    Public Sub ComputerClosesInAndAttacksInRange()
        NewGame()
        Frames(1)
        ' Player2 is expected to be left of 450 after one second, which shows that it is
        ' advancing.
        Assert.True(LeftOf("player2") < 450)
        FramesUntil(Function() Boxer("player1").Damage > 0)
    End Sub

    <Fact>
    Public Sub JabsInRangeHitAndFartherOffMiss()
        NewGame()
        Hold(Key.Right, 3)
        ' The sound is stopped first, so a Playing state afterward shows that this jab started it.
        Sound("hit_wma").Stop()
        Jab(Key.A)
        Assert.Equal(MediaElementState.Playing, Sound("hit_wma").CurrentState)
        Assert.Equal("SCORE: 1", Text("txtScore"))
        Assert.Equal(1.0F, Boxer("player2").Damage)
        ' The test expects a damage bar 2 units wide for 1 point of damage, compared to 3 decimal
        ' places.
        Assert.Equal(2.0, DirectCast(Find("rctPlr2Damage"), Shapes.Rectangle).Width, 3)
        Assert.Contains("animGetHit", Shown("player2"))
        Boxer("player2").Damage = 10
        Frames(1)
        ' One second of frames takes damage from 10 to about 9, so the expected recovery is
        ' roughly one point per second.
        Assert.InRange(Boxer("player2").Damage, 8.9, 9.1)
        Hold(Key.Left, 1)
        Jab(Key.S)
        Assert.Equal(MediaElementState.Playing, Sound("miss_wma").CurrentState)
        Assert.Equal("SCORE: 1", Text("txtScore"))
    End Sub

    <Fact>
    Public Sub KnockdownShowsItsMessageThenTheFallenBoxerGetsUpAtHisMark()
        NewGame()
        Hold(Key.Right, 3)
        Boxer("player2").Damage = 101
        Jab(Key.A)
        ' Starting from 101, one landed jab knocks player2 down and scores 51, not the 1 of an
        ' ordinary hit.
        Assert.Equal("SCORE: 51", Text("txtScore"))
        Assert.Contains("animFall", Shown("player2"))
        FramesUntil(Function() Text("textBlock") = "KNOCK DOWN!!!")
        Assert.Equal(MediaElementState.Playing, Sound("knock_down_wma").CurrentState)
        FramesUntil(Function() Shown("player2").Contains("animGetUp"))
        ' After getting up, the boxers are back at fixed marks: player1 exactly at 100 and player2
        ' between 499 and 500.
        Assert.Equal(100, LeftOf("player1"))
        Assert.InRange(LeftOf("player2"), 499, 500)
    End Sub

    <Fact>
    Public Sub AfterThreeRoundsTheWinnerIsCheeredAndAFreshMenuAppears()
        NewGame("rbExpert")
        Plugin.KeyDown(Key.Right)
        Plugin.KeyDown(Key.A)
        Plugin.KeyDown(Key.S)
        ' On expert, with Right, A and S all held, 60 seconds (3600 frames) is expected to end
        ' round 1 but not the game.
        Frames(60)
        Assert.Equal("ROUND 2...  ", Text("textBlock"))
        FramesUntil(Function() Text("textBlock") = "GAME OVER !!!")
        Assert.Equal(MediaElementState.Playing, Sound("clap_wma").CurrentState)
        Assert.Equal(MediaElementState.Stopped, Sound("crowd_wma").CurrentState)
        Assert.Contains("animWin", Shown("player1"))
        FramesUntil(Function() Find("MainMenu").Visibility = Visibility.Visible)
        ' The fresh menu is back on Normal even though this game was played on Expert.
        Assert.True(DirectCast(Find("rbNormal"), RadioButton).IsChecked)
        For Each hidden In {"player1", "player2", "RoundClock"}
            Assert.Equal(Visibility.Collapsed, Find(hidden).Visibility)
        Next
        Plugin.Click("txtNewGame")
        Assert.Equal(0.0F, Boxer("player1").Damage)
        Assert.Equal(0.0F, Boxer("player2").Damage)
    End Sub

    <Fact>
    Public Sub TheCrowdStartsAgainAtVolumeThreeTenthsWhenItEnds()
        StartGame()
        Plugin.Click("txtNewGame")
        Sound("crowd_wma").Volume = 1
        ' Ending the crowd sound must start it again at volume 0.3, not at the 1 set just before.
        Plugin.EndSound("crowd_wma")
        Assert.Equal(MediaElementState.Playing, Sound("crowd_wma").CurrentState)
        Assert.Equal(0.3, Sound("crowd_wma").Volume)
    End Sub

    <Fact>
    Public Sub AnUnhandledExceptionIsReportedToThePageScriptEscaped()
        StartGame()
        Dim script As New IO.StringWriter()
        ' Standard error is swapped for a StringWriter to capture the page script. The Finally
        ' block puts it back even when the frame throws.
        Dim standardError = Console.Error
        Console.SetError(script)
        Try
            AddHandler CompositionTarget.Rendering, Sub(sender, e) Throw New InvalidOperationException("say ""hi"" C:\x" & vbCrLf & "next")
            Frames(1 / 60)
        Finally
            Console.SetError(standardError)
        End Try
        ' In the expected script, double quotes have become single quotes, the backslash is
        ' doubled and CRLF has become the two characters \n, so the message stays a valid script
        ' string.
        Assert.Contains("throw new Error(""Unhandled Error in Silverlight 2 Application say 'hi' C:\\x\nnext", script.ToString())
    End Sub

#End Region
#Region "The rules the jobs rest on"

    <Fact>
    Public Sub AJabOnNinetyNineOnlyAddsDamageAndNoHitCountsWhileABoxerIsDown()
        NewGame()
        Hold(Key.Right, 3)
        Boxer("player2").Damage = 99
        Jab(Key.A)
        Assert.DoesNotContain("animFall", Shown("player2"))
        ' 99 plus one landed point gives 100, less about one frame of recovery. Reaching 100 this
        ' way must not make the boxer fall.
        Assert.InRange(Boxer("player2").Damage, 99.9, 100)
        Boxer("player2").Damage = 101
        Jab(Key.S)
        ' The score so far is 1 for the jab at 99 plus 51 for the knockdown, which gives 52.
        Assert.Equal("SCORE: 52", Text("txtScore"))
        Frames(0.35)
        Jab(Key.A)
        ' 0.35 s (21 frames) into the fall, a jab must add nothing to the score.
        Assert.Equal("SCORE: 52", Text("txtScore"))
    End Sub

    <Fact>
    Public Sub HoldingAJabsOncePerJabAnimation()
        NewGame()
        Hold(Key.Right, 3)
        Hold(Key.A, 1)
        Frames(1 / 60)
        ' Holding A for 60 frames lands four jabs, so a held key repeats only once each jab
        ' animation ends.
        Assert.Equal("SCORE: 4", Text("txtScore"))
    End Sub

    <Fact>
    Public Sub TheComputerBacksOffWhenMoreDamagedAndStandsStillOutOfRange()
        NewGame()
        ' At 50 damage, player2 is more damaged than player1 and starts out of range. It must hold
        ' still until player1 walks up, and then move right, away from player1.
        Boxer("player2").Damage = 50
        Dim at = LeftOf("player2")
        Frames(1)
        Assert.Equal(at, LeftOf("player2"))
        Hold(Key.Right, 5)
        Assert.True(LeftOf("player2") > at)
    End Sub

    <Fact>
    Public Sub WhenTheComputerIsNotBeatenItWinsWithBoos()
        NewGame()
        ' With no keys pressed, the rounds run to the end. The computer is declared the winner,
        ' and the crowd boos.
        FramesUntil(Function() Text("textBlock") = "GAME OVER !!!")
        Assert.Equal(MediaElementState.Playing, Sound("Boo_wma").CurrentState)
        Assert.Contains("animWin", Shown("player2"))
    End Sub

#End Region

End Class
