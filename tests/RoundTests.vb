Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

Public Class RoundTests

    <Fact>
    Public Sub StartMakesForm1TheMainFormWithItsImages()
        Dim app = Game.My("Application")
        ' Runs the application framework's main-form creation, then reads the protected MainForm
        ' back, so the test sees the Form1 the program itself would start with.
        app.GetType().GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
        Dim main = GetType(WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app)
        ' Assert.IsType returns the main form cast to Form1, and Game shows that instance instead
        ' of making a new one.
        Dim g As New Game(Assert.IsType(Of Form1)(main))

        ' The client area and every picture must come from the designer, so a resource or layout
        ' that fails to load fails here.
        Assert.Equal(New Size(819, 481), g.Form.ClientSize)
        Assert.NotNull(g.Form.BackgroundImage)
        For Each name In {"PictureBox1", "PictureBox2", "PictureBox3", "PictureBox4", "PictureBox5"}
            Assert.NotNull(g.Control(name).Image)
        Next
        Assert.NotNull(g.Control("PictureBox2").InitialImage)
        Assert.True(g.Control("Button1").Visible)
    End Sub

    <Fact>
    Public Sub StartBeginsARoundThatCyclesTheBlockAndMovesLiftAndCrates()
        Dim g As New Game()
        g.Control("Button1").Focus() ' as a click on Start leaves it
        g.Start()
        Assert.False(g.Control("Button1").Focused) ' else Space presses the hidden Start again
        Assert.False(g.Control("Button1").Visible)
        Assert.True(g.Control("PictureBox1").Visible And g.Control("PictureBox2").Visible And g.Control("Label1").Visible)

        Dim types = "", image As Image = Nothing
        ' Each Timer1 tick advances the block, the lift and both crates by one step.
        For n = 1 To 15
            g.Tick()
            Assert.NotSame(image, g.Control("Label1").Image) ' each tick loads its type's image
            image = g.Control("Label1").Image
            types &= g.Block
        Next
        ' Fifteen ticks give three 1s, then four each of 2, 3 and 4.
        Assert.Equal("111222233334444", types)
        ' The lift rises 15 pixels a tick: 429 - 225 = 204.
        Assert.Equal(429 - 15 * 15, g.Lift.Y)
        ' Both crates fall 20 pixels a tick: PictureBox4 goes from 35 to 335 and PictureBox5 from
        ' 1 to 301.
        Assert.Equal(35 + 15 * 20, g.Control("PictureBox4").Location.Y)
        Assert.Equal(1 + 15 * 20, g.Control("PictureBox5").Location.Y)
    End Sub

    <Fact>
    Public Sub WalkingMovesTenPixelsAndSteppingOffTheLiftFalls()
        Dim g As New Game()
        g.Start()
        g.Key(Keys.R)
        ' The player starts at X 732, so one R step gives 742.
        Assert.Equal(742, g.Player.X)
        g.Key(Keys.L, 11)
        Assert.Equal(642, g.Player.X) ' the eleventh L, left of the lift before boarding it, is ignored

        g.BoardLift()
        ' Thirteen L steps carry the player past the lift's left edge. With nothing underneath,
        ' the next tick lowers it by exactly one pixel.
        g.Key(Keys.L, 13)
        Dim y = g.Player.Y
        g.Tick()
        Assert.Equal(y + 1, g.Player.Y)
    End Sub

    <Fact>
    Public Sub JumpFromTheGroundLandsOnTheLiftAndRidesIt()
        Dim g As New Game()
        g.BoardLift()
        ' Riding keeps the player's Y 101 above the lift's Y, and it stays there as the lift keeps
        ' moving.
        Assert.Equal(New Point(634, g.Lift.Y - 101), g.Player)
        g.Tick(2)
        Assert.Equal(New Point(634, g.Lift.Y - 101), g.Player)
    End Sub

    <Fact>
    Public Sub JumpFacingBackRisesAndLandsOnTheGround()
        Dim g As New Game()
        g.Start()
        g.Reverse()
        g.Key(Keys.Space)
        g.Tick()
        ' A jump rises 28 pixels on its first tick and is back at ground level 368 three ticks
        ' later, with Jumped cleared.
        Assert.Equal(368 - 28, g.Player.Y)
        g.Tick(3)
        Assert.Equal(368, g.Player.Y)
        Assert.False(g.Field("Jumped"))
    End Sub

    <Fact>
    Public Sub JumpFromTheLiftLandsOnTheBlock()
        Dim g As New Game()
        g.ReachBlock()
        ' The landing spot holds for a further tick.
        Assert.Equal(New Point(484, 100), g.Player)
        g.Tick()
        Assert.Equal(New Point(484, 100), g.Player)
    End Sub

    <Fact>
    Public Sub BlockTwoDropsThePlayerAndFourTakesALifeEachTick()
        Dim drop As New Game()
        drop.ReachBlock("4")
        Assert.Equal(New Point(484, 100), drop.Player)
        ' Once the block has turned to 2, the player is no longer held at Y 100 and has dropped
        ' one pixel.
        drop.Tick(2)
        Assert.Equal("2", drop.Block)
        Assert.Equal(101, drop.Player.Y)

        Dim lion As New Game()
        lion.ReachBlock()
        lion.TickUntil(Function() lion.Block = "4")
        ' Lives is a Short. Each tick on a type 4 block takes one, and the second tick ends the
        ' round by stopping Timer1 and showing Start.
        Assert.Equal(2S, lion.Field("Lives"))
        lion.Tick()
        Assert.Equal(1S, lion.Field("Lives"))
        lion.Tick()
        Assert.False(lion.Control("Timer1").Enabled)
        Assert.True(lion.Control("Button1").Visible)
    End Sub

    <Fact>
    Public Sub SpringArcsOntoTheFirstCrate()
        Dim g As New Game()
        g.ReachBlock()
        Dim arc = g.Spring()
        Dim crate As Point = g.Control("PictureBox4").Location
        Assert.All(arc, Sub(y) Assert.True(y > -101, "the arc leaves the window")) ' heights are taken from Begin
        ' The tenth Timer2 step ends exactly on the crate.
        Assert.Equal(crate, g.Player)
        g.Tick()
        ' After landing, the player rides the crate down its 20-pixel step, 101 above its new Y.
        Assert.Equal(New Point(crate.X, crate.Y + 20 - 101), g.Player)
    End Sub

    <Fact>
    Public Sub SecondCrateFinishesTheRoundAndStartResetsBothFigures()
        Dim g As New Game()
        g.FinishRound()
        Assert.False(g.Control("Timer2").Enabled)
        Assert.True(g.Control("Button1").Visible)

        g.Start()
        ' Start returns both figures to their opening positions.
        Assert.Equal(New Point(22, 184), g.Control("PictureBox1").Location)
        Assert.Equal(New Point(732, 368), g.Player)
    End Sub

    <Fact>
    Public Sub StartAfterAFinishClearsTheSecondCrate()
        Dim g As New Game()
        g.FinishRound()
        g.Start()
        ' a Second left over from the finish holds a jump while the second crate is near
        g.TickUntil(Function() Math.Abs(g.Control("PictureBox5").Location.Y - 368) < 60)
        ' Nine L steps take X from 732 to 642.
        g.Key(Keys.L, 9)
        g.Key(Keys.Space)
        g.Tick()
        ' The jump's first tick reaches 368 - 28 = 340, as a ground jump does, so nothing from the
        ' previous round holds it.
        Assert.Equal(340, g.Player.Y)
    End Sub

    <Fact>
    Public Sub FallingPastTheBottomShowsChokeAndStartHidesIt()
        Dim g As New Game()
        g.BoardLift()
        ' Six R steps take the player off the lift's right side, so it falls until Timer1 stops.
        g.Key(Keys.R, 6)
        g.TickUntil(Function() Not g.Control("Timer1").Enabled)
        Assert.True(g.Choke.Visible)
        Assert.True(g.Control("Button1").Visible)
        Assert.False(g.Control("PictureBox2").Visible)

        g.Start()
        Assert.False(g.Choke.Visible)
        Assert.True(g.Control("PictureBox2").Visible)
    End Sub
End Class
