''' <summary>
''' Runs a timer-driven platform game on the form: PictureBox2 is the character, moved by Space
''' (jump) and L/R (10 px steps), while Timer1 animates a rising lift (PictureBox3), an obstacle
''' label (Label1) cycling through four images, and two sinking platforms (PictureBox4 and
''' PictureBox5). Progress is held in the flags Passed1 (landed on the lift), Passed2 (landed on
''' Label1) and Passed3 (spring taken), which select both the arc in Jumper and the per-tick step
''' sizes in Timer1_Tick. A spring jump hands control from Timer1 to Timer2, which flies the
''' character along the CalcJump parabola to PictureBox4 and then restarts Timer1. Jumping from
''' PictureBox5 close to PictureBox1 sets Finish, after which Alive hands off to Timer2's closing
''' animation; falling off the form or losing all lives calls Dead, which shows Form2. Button1
''' starts each round and Button2 flips Forward, which decides the sign of each jump's phase steps.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Set by Space and cleared when Jumper, Timer1_Tick or Timer2_Tick ends the jump; while set
    ''' and OnTop2 is clear, Timer1_Tick advances inJ and moves the character along the arc.
    ''' </summary>
    Dim Jumped As Boolean = False
    ''' <summary>
    ''' Reset to 3 by Button1; each tick spent standing on the lion image takes one, and a jump
    ''' started while Label1 shows "2" adds one.
    ''' </summary>
    Dim Lives As Int16 = 3
    ''' <summary>
    ''' Set by the first Space press after the spring; from then on Timer1_Tick keeps the character
    ''' on PictureBox5's top instead of PictureBox4's.
    ''' </summary>
    Dim Second As Boolean = False
    Dim Forward As Boolean = True
    ''' <summary>
    ''' Stage flags in order: Passed1 when the character lands on the lift, Passed2 when Jumper sets
    ''' it on Label1, Passed3 when the spring jump begins. Dead and Button1 clear all three.
    ''' </summary>
    Dim Passed1 As Boolean = False
    Dim Passed2 As Boolean = False
    Dim Passed3 As Boolean = False
    ''' <summary>
    ''' While set, each rising tick of the lift carries the character with the lift's new top.
    ''' </summary>
    Dim OnTop As Boolean = False
    ''' <summary>
    ''' Set while riding PictureBox4 or PictureBox5; it blocks the jump-stepping block of
    ''' Timer1_Tick.
    ''' </summary>
    Dim OnTop2 As Boolean = False
    ''' <summary>
    ''' Marks that the first tick of a Label1-stage jump has already picked JStep from the image, so
    ''' later ticks use 4; it also keeps the tunnel and lion checks from firing mid-jump.
    ''' </summary>
    Dim InJump As Boolean = False
    Dim Falling As Boolean = False
    Dim Finish As Boolean = False
    ''' <summary>
    ''' Distance / 10: the pixels Timer2 moves the character left on each of the ten spring-arc
    ''' ticks.
    ''' </summary>
    Dim Inc As Double
    ''' <summary>
    ''' Direction of PictureBox1's random drift after the spring: True moves it up.
    ''' </summary>
    Dim UpDown As Boolean = True
    ''' <summary>
    ''' Horizontal gap from PictureBox4 to the character when the spring fires; CalcJump scales its
    ''' parabola to it.
    ''' </summary>
    Dim Distance As Int16
    ''' <summary>
    ''' Ticks through Label1's cycle: 1-3 crate, 4-7 tunnel, 8-11 spring, 12-15 lion, and 16 resets
    ''' to 0 without changing the image, so one cycle is 16 ticks.
    ''' </summary>
    Private Count As Int16 = 0
    Dim Rot As Int16 = 0
    Dim Finup As Boolean = False
    ''' <summary>
    ''' Character's Y when Space started the jump; every arc position is Begin minus the height
    ''' Jumper or CalcJump returns.
    ''' </summary>
    Dim Begin As Int16
    Dim Final As Int16 = 0
    ''' <summary>
    ''' Shared step counter: the fall step for Faller in Timer1's drop branch and the arc step
    ''' CalcJump reads in Timer2. Dead and the spring start reset it to 0.
    ''' </summary>
    Dim i As Int16 = 0
    ''' <summary>
    ''' L and H are the per-tick steps Alive computes for Timer2's closing approach to PictureBox1.
    ''' </summary>
    Dim L As Int16
    Dim H As Int16

    ''' <summary>
    ''' Jump phase fed to Jumper. Space sets its start value and each Timer1 tick lowers it by
    ''' JStep, or raises it while facing backward.
    ''' </summary>
    Public inJ As Int16

    ''' <summary>
    ''' Returns the drop for fall step b, growing quadratically (b = 1, 2, 3 gives 1, 4, 9 px). Once
    ''' the character's bottom passes the form's height it stops Timer1 and calls Dead instead, and
    ''' the function ends with VB's default result of 0.
    ''' </summary>
    Private Function Faller(ByVal b As Integer) As Double
        If (PictureBox2.Location.Y + PictureBox2.Height) > Me.Height Then
            Timer1.Stop()
            Dead()
            Falling = False
        Else
            Return Math.Floor(b ^ 2)
        End If

    End Function

    ''' <summary>
    ''' Maps the phase a (the current inJ) to a height above Begin, choosing the arc from the stage
    ''' flags and Forward, and ends the jump as a side effect by clearing Jumped and setting OnTop,
    ''' Passed2 or Falling.
    ''' </summary>
    Private Function Jumper(ByVal a As Integer) As Double
        If Finish = False Then
            If (Not Passed1) Or Passed2 Then
                If Not Passed3 Then
                    If Forward Then
                        ' Steep arc: Space sets inJ to 10 and Timer1 steps it by 4 before calling
                        ' here, so phases 6, 2, -2, -6 give heights 28, 92, 92, 28, and at -10 the
                        ' a < -7 test returns 0 and ends the jump.
                        Dim c As Int16 = (-2 * Math.Floor(a ^ 2)) + 100
                        ' And binds tighter than Or: the jump ends on the phase limit before
                        ' Passed2, or whenever the feet sit exactly on the lift top.
                        If (Not Passed2) And a < -7 Or (PictureBox2.Location.Y + PictureBox2.Height) = PictureBox3.Location.Y Then
                            Jumped = False
                            c = 0
                        ElseIf Passed2 And a < -12 Then
                            Jumped = False
                            InJump = False
                            c = 0
                        End If

                        Return c
                    Else
                        ' Backward mirror of the steep arc: Space sets inJ to -10 and it climbs,
                        ' ending once it passes 5.
                        Dim c As Int16 = (-2 * Math.Floor(a ^ 2)) + 100
                        If (a > 5 Or (PictureBox2.Location.Y + PictureBox2.Height) = PictureBox3.Location.Y) Then
                            Jumped = False
                            InJump = False
                            c = 0
                        End If
                        Return c
                    End If
                Else

                End If

            ElseIf Passed1 And Not Passed3 Then
                ' Lift-to-obstacle jump: a flatter arc, as the phase is divided by 8. From inJ 40
                ' in steps of 8, phases 32, 24, 16, 8, 0 give heights 84, 91, 96, 99, 100.
                If Forward Then
                    Dim c As Int16 = (-1 * Math.Floor((a / 8) ^ 2)) + 100
                    ' Inside this branch Passed1 is set, so only the lift-top test can end the
                    ' jump here, leaving the character on the lift.
                    If (Not Passed1) And a < -40 Or (PictureBox2.Location.Y + PictureBox2.Height) = PictureBox3.Location.Y Then
                        Jumped = False
                        OnTop = True
                    ElseIf (Passed1 And a < -64 And PictureBox2.Location.X > (Label1.Location.X + Label1.Width)) Then
                        Jumped = False
                        Falling = True
                    ElseIf Passed1 And PictureBox2.Location.X < ((Label1.Location.X + Label1.Width) - 15) Then
                        ' Left of Label1's right edge minus 15, feet lower than 20 px above its
                        ' top snap the character onto Label1 and start the Passed2 stage.
                        If PictureBox2.Location.Y + PictureBox2.Height > (Label1.Location.Y - 20) Then
                            Dim d As New Point(PictureBox2.Location.X, Label1.Location.Y - PictureBox2.Height)
                            PictureBox2.Location = d
                            ' Returning Begin - d.Y makes the caller's Begin - Jumper result equal
                            ' d.Y, so the snapped position survives.
                            c = Begin - d.Y
                            Passed2 = True
                            Jumped = False
                        End If
                    End If


                    Return c
                Else
                    If Passed3 Then
                        If PictureBox2.Location.X = PictureBox4.Location.X Then


                            Dim d2 As New Point(PictureBox5.Location.X, PictureBox5.Location.Y)
                            PictureBox2.Location = d2
                            Jumped = False

                        ElseIf PictureBox2.Location.X = PictureBox5.Location.X Then

                        End If
                    Else
                        ' Backward arc from the lift; it ends on a phase above 5 or on the lift
                        ' top, leaving the character riding the lift.
                        Dim c As Int16 = (-1 * Math.Floor((a / 2) ^ 2)) + 100


                        If (a > 5 Or (PictureBox2.Location.Y + PictureBox2.Height) = PictureBox3.Location.Y) Then
                            Jumped = False
                            OnTop = True
                        End If
                        Return c
                    End If

                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Height of the spring arc at Timer2 step i: a downward parabola y = coeff * x^2 + 150 with
    ''' roots at plus and minus min_jump_start, peaking at 150 where x is 0. The step is read from
    ''' the field i, which Timer2 advances.
    ''' </summary>
    Public Function CalcJump(a As Int16) As Decimal
        Const v As Decimal = 150

        ' With Distance 100 and PictureBox4 at Y 100 both roots are sqrt(150), so min_jump_start
        ' is 50 and coeff is -150 / 2500 = -0.06; steps 1, 5 and 10 give x = -40, 0, 50 and
        ' heights 54, 150 and 0, rounded into an Int16.
        Dim min_jump_start As Decimal = Distance * (Math.Sqrt(v) / (Math.Sqrt(PictureBox4.Location.Y + 50) + Math.Sqrt(v)))
        Dim coeff As Decimal
        ' A Distance of 0 makes min_jump_start 0 and this denominator 0.
        coeff = -v / (((min_jump_start) ^ 2))

        Dim x As Decimal = (-min_jump_start) + ((Distance / 10) * i)
        Dim y As Int16 = (coeff * x ^ 2) + v
        Return y


    End Function

    ''' <summary>
    ''' Starts a round: after a finished round it first returns PictureBox1 and PictureBox2 to their
    ''' start points, then clears the stage flags, restores 3 lives, starts Timer1 and stops Timer2.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        PictureBox1.Visible = True
        If Finish = True Then
            Dim j As New Point(22, 184)
            Dim k As New Point(732, 368)
            PictureBox1.Location = j
            PictureBox2.Location = k
        End If
        Rot = 0
        Passed1 = False
        Passed2 = False
        Passed3 = False
        Second = False
        PictureBox2.Visible = True
        Label1.Visible = True
        ' KeyPreview lets Form1_KeyDown see keys even while a child control has focus.
        Me.KeyPreview = True
        Lives = 3
        OnTop = False
        OnTop2 = False
        InJump = False
        Jumped = False
        Finish = False
        Final = 0
        Timer1.Start()

        Timer2.Stop()
        Button1.Visible = False
        Button1.Enabled = False
        ' Mono leaves the focus on the hidden Start button, where Space would press it again.
        Me.Focus()

        Form2.Hide()
    End Sub


    ''' <summary>
    ''' Main game tick with three modes checked in order: the fall, the one-tick hand-off once
    ''' Finish is set, and the normal tick that animates Label1, the lift and the platforms before
    ''' stepping any jump.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        If Falling = True Then
            i += 1
            ' Faller may call Dead; the Point's Y is read before that call, so it holds the old
            ' position.
            Dim c As New Point(PictureBox2.Location.X, PictureBox2.Location.Y + Faller(i))

            ' Dead resets i to 0, so this check keeps the stale point from overwriting the
            ' position Dead set.
            If i = 0 Then
            Else
                PictureBox2.Location = c
            End If

        ElseIf Finish = True Then
            ' Closes the gap between the character and PictureBox1 by 100 px each; Alive then
            ' stops Timer1, so this branch runs once.
            Dim d1 As New Point(PictureBox2.Location.X, PictureBox2.Location.Y + 100)
            Dim d2 As New Point(PictureBox1.Location.X, PictureBox1.Location.Y - 100)
            PictureBox2.Location = d1
            PictureBox1.Location = d2
            Alive()
        Else
            Count += 1
            Select Case Count
                Case Is < 4
                    Label1.Text = "1"
                    Label1.Image = My.Resources.Crate1
                Case Is < 8
                    Label1.Text = "2"
                    Label1.Image = My.Resources.Tunnel
                    ' Standing on the tunnel (feet exactly on Label1's top, not mid-jump, before
                    ' the spring) starts a fall.
                    If (PictureBox2.Location.Y + PictureBox2.Height) = Label1.Location.Y And Not InJump And Not Passed3 Then Falling = True
                Case Is < 12
                    Label1.Text = "3"
                    Label1.Image = My.Resources.Spring
                Case Is < 16
                    Label1.Text = "4"
                    Label1.Image = My.Resources.Lion
                    ' Standing on the lion costs a life on each tick of its four-tick phase, so
                    ' three lives run out on its third tick.
                    If (PictureBox2.Location.Y + PictureBox2.Height) = Label1.Location.Y And Not InJump And Not Passed3 Then
                        Lives -= 1
                        If Lives = 0 Then
                            Dead()
                        End If
                    End If
                Case 16
                    Count = 0
            End Select
            ' After the spring, PictureBox1 drifts 0 to 99 px per tick in the UpDown direction;
            ' the bounds are checked after the move, so it can pass 175 px from an edge before
            ' turning.
            If Passed3 = True Then
                Dim j As Int16
                Randomize()
                j = Int(Rnd() * 100)

                If UpDown = True Then j = -j
                Dim a3 As New Point(PictureBox1.Location.X, PictureBox1.Location.Y + j)
                PictureBox1.Location = a3
                PictureBox1.BringToFront()

                PictureBox1.Visible = True

                If PictureBox1.Location.Y < 175 Then
                    UpDown = False
                ElseIf PictureBox1.Location.Y > Me.Height - 175 Then
                    UpDown = True
                End If

            End If



            ' The lift rises 15 px per tick and wraps back to Y 429 once its top is above 15; on
            ' the wrap tick a rider is not moved with it.
            If PictureBox3.Location.Y < 15 Then
                Dim a As New Point(PictureBox3.Location.X, 429)
                PictureBox3.Location = a


            Else : Dim a As New Point(PictureBox3.Location.X, PictureBox3.Location.Y - 15)
                Dim b As New Point(PictureBox2.Location.X, a.Y - PictureBox2.Height)

                PictureBox3.Location = a
                If OnTop = True Then
                    PictureBox2.Location = b
                End If
            End If


            ' Lift landing window: the character's left edge strictly inside the lift's first 100
            ' px.
            If (PictureBox2.Location.X > PictureBox3.Location.X) And (PictureBox2.Location.X < (PictureBox3.Location.X + 100)) Then

                ' The character lands only if its feet come within 20 px of the lift top while
                ' jumping.
                If Math.Abs((PictureBox2.Location.Y + PictureBox2.Height) - PictureBox3.Location.Y) < 20 And Jumped = True Then

                    Dim a As New Point(PictureBox2.Location.X, PictureBox3.Location.Y - PictureBox2.Height)
                    PictureBox2.Location = a

                    Jumped = False
                    Passed1 = True
                    OnTop = True
                ElseIf Jumped = False And Passed1 = True Then

                    ' Once Passed1 is set and no jump is running, the character is pinned to the
                    ' lift top every tick.
                    Dim a As New Point(PictureBox2.Location.X, PictureBox3.Location.Y - PictureBox2.Height)


                    PictureBox2.Location = a


                End If
            ElseIf Passed1 = True And PictureBox2.Location.X > PictureBox3.Location.X - 64 Then
                ' Outside the window but right of the lift's X minus 64, a character that has
                ' landed is pinned too.
                Dim a As New Point(PictureBox2.Location.X, PictureBox3.Location.Y - PictureBox2.Height)
                PictureBox2.Location = a
            End If


            ' PictureBox4 and PictureBox5 sink 20 px per tick and return to fixed start points
            ' once PictureBox4's bottom passes the form's height.
            If PictureBox4.Location.Y + PictureBox4.Height > Me.Height Then
                Dim a As New Point(169, 35)
                Dim b As New Point(120, 1)
                PictureBox4.Location = a
                PictureBox5.Location = b


            Else : Dim a As New Point(PictureBox4.Location.X, PictureBox4.Location.Y + 20)
                Dim b As New Point(PictureBox5.Location.X, PictureBox5.Location.Y + 20)


                PictureBox4.Location = a
                PictureBox5.Location = b
            End If

            ' After the spring the character rides PictureBox4 only while its X equals the
            ' platform's exactly, which Timer2 ensures by snapping X at the end of the arc.
            If Passed3 = True And PictureBox2.Location.X = PictureBox4.Location.X And Jumped = False And Second = False Then
                OnTop2 = True

                Dim a As New Point(PictureBox4.Location.X, PictureBox4.Location.Y - PictureBox2.Height)
                PictureBox2.Location = a

            ElseIf Passed3 = True And Second = True Then

                OnTop2 = True
                Dim b As New Point(PictureBox5.Location.X, PictureBox5.Location.Y - PictureBox2.Height)
                PictureBox2.Location = b

                ' Jumping from PictureBox5 within 100 px of PictureBox1's top sets Finish; the
                ' next tick hands off to Alive.
                If Jumped = True And Math.Abs(PictureBox2.Location.Y - PictureBox1.Location.Y) < 100 Then Finish = True
            End If

            ' JStep is the per-tick change of inJ: 4 before the lift, 8 on the jump off the lift,
            ' and on the Label1 stage it is chosen from the image on the jump's first tick.
            If Jumped = True And OnTop2 = False Then
                Dim JStep As Int16
                If Not Passed1 Then
                    JStep = 4
                ElseIf Passed2 And Passed3 = False Then
                    If InJump = False Then
                        Select Case Label1.Text
                            Case "1"
                                JStep = 4
                                inJ = 12
                                InJump = True
                            Case "2"
                                ' JStep stays 0 here, so inJ does not advance this tick.
                                Lives += 1
                            Case "3"
                                ' Jumping low on Label1 while it shows the spring hands the jump
                                ' to Timer2: Distance and Inc size the arc, i restarts and this
                                ' tick returns before any move.
                                If (PictureBox2.Location.Y + PictureBox2.Height) > (Label1.Location.Y - 25) And Passed3 = False Then

                                    JStep = 8
                                    Passed3 = True

                                    Timer1.Stop()
                                    Timer2.Start()
                                    Distance = (PictureBox2.Location.X - PictureBox4.Location.X)
                                    Inc = Distance / 10
                                    i = 0
                                    InJump = True
                                    Return
                                End If
                            Case "4"
                                JStep = 4
                                InJump = True
                                inJ = 12
                                ' With no lives left, a jump off the lion turns into a fall.
                                If Lives = 0 Then
                                    Jumped = False
                                    Falling = True
                                End If
                        End Select
                    Else : JStep = 4
                    End If

                ElseIf Passed3 = False Then
                    JStep = 8
                End If
                ' Forward lowers the phase and backward raises it, matching the signs Space gives
                ' inJ.
                If Forward Then inJ -= JStep Else inJ += JStep
                ' Horizontal step follows JStep: 2 px before the lift, 3 px on the Label1 stage
                ' (or -1 when JStep is 0), 5 px on the jump off the lift.
                Dim XStep As Int16
                If Not Passed1 Then
                    XStep = JStep - 2
                ElseIf Passed2 And Passed3 = False Then
                    XStep = JStep - 1
                Else : XStep = JStep - 3
                End If
                If Forward = True Then
                    ' While riding PictureBox5 within 100 px of its top, the tick ends without
                    ' moving the character.
                    If Second And Math.Abs(PictureBox2.Location.Y - PictureBox5.Location.Y) < 100 Then
                        Finish = False
                        Return
                    Else

                        ' X is read before Jumper runs, and Jumper may move the character or
                        ' change the flags.
                        Dim Loc As New Point(PictureBox2.Location.X - XStep, Begin - Jumper(inJ))

                        ' Standing exactly on Label1, only a Label1-stage jump still left of its
                        ' right edge moves the character, with the new Y capped at Label1's top Y.
                        If (PictureBox2.Location.Y + PictureBox2.Height) = Label1.Location.Y Then
                            If Passed2 And Passed3 = False Then
                                If PictureBox2.Location.X < (Label1.Location.X + Label1.Width) Then
                                    PictureBox2.Location = Loc
                                    If Loc.Y > Label1.Location.Y Then Loc.Y = Label1.Location.Y
                                    PictureBox2.Location = Loc
                                End If
                            End If
                        Else

                            PictureBox2.Location = Loc


                        End If
                        PictureBox2.BringToFront()

                        PictureBox2.Visible = True
                    End If
                Else
                    If Passed3 = True Then
                        ' Backward after the spring steps left by one PictureBox5 width and ends
                        ' the jump.
                        XStep = -PictureBox5.Width
                        Jumped = False
                    End If
                    Dim Loc As New Point(PictureBox2.Location.X + XStep, Begin - Jumper(inJ))

                    PictureBox2.Location = Loc
                    PictureBox2.BringToFront()
                    PictureBox2.Visible = True

                End If
            ElseIf Jumped = False And Passed2 = True And Label1.Location.X < PictureBox2.Location.X Then


            End If
        End If
    End Sub
    ''' <summary>
    ''' Ends a round: shows Button1 and Form2, hides Button2, the sprites and Label1, parks the
    ''' character at (732, 381), clears the fall and stage flags and stops Timer1; Button1 restores
    ''' the lives.
    ''' </summary>
    Private Sub Dead()
        Button1.Visible = True
        Button1.Enabled = True
        Button2.Visible = False
        Falling = False
        Passed1 = False
        Passed2 = False
        Passed3 = False
        OnTop = False
        PictureBox1.Visible = False
        PictureBox2.Visible = False
        Dim a As New Point(732, 381)
        PictureBox2.Location = a
        Label1.Visible = False
        i = 0
        Timer1.Stop()
        Form2.Show()
    End Sub
    ''' <summary>
    ''' Starts the closing animation: L and H are a fifth of the horizontal gap to PictureBox1's
    ''' right edge and of the vertical gap to its top, rounded up, so a 23 px gap gives steps of 5.
    ''' Timer2, seeing Finish set, then walks the character in.
    ''' </summary>
    Private Sub Alive()
        Timer1.Stop()
        Button1.Enabled = True
        Button1.Visible = True
        L = Math.Ceiling((PictureBox2.Location.X - (PictureBox1.Location.X + PictureBox1.Width)) / 5)
        H = Math.Ceiling((PictureBox2.Location.Y - (PictureBox1.Location.Y)) / 5)
        Timer2.Start()
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Return MyBase.IsInputKey(keyData)
    End Function

    ''' <summary>
    ''' Handles Space (jump) and L and R (10 px steps). Near the lift before landing on it, or left
    ''' of Label1's right edge before Passed2, L is ignored; during a jump on the Label1 stage every
    ''' key is ignored.
    ''' </summary>
    Private Sub Form1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (PictureBox2.Location.X < (PictureBox3.Location.X + 65)) And Not Passed1 Or (PictureBox2.Location.X < (Label1.Location.X + Label1.Width)) And Not Passed2 Then
            If e.KeyCode = Keys.L Then Return
        ElseIf Passed2 And Not Passed3 And Jumped Then
            Return
        End If


        If e.KeyCode = Keys.Space Then

            Timer1.Stop()
            If Forward Then

                Begin = PictureBox2.Location.Y
                ' The start phase picks the arc: 10 for the steep jump before the lift or on
                ' Label1, 40 for the flat jump off the lift; after the spring the character is
                ' moved straight onto PictureBox5.
                If Not Passed1 Or (Passed2 And Not Passed3) Then
                    inJ = 10


                ElseIf Passed3 Then
                    OnTop2 = True
                    If Second = False Then
                        Second = True
                        inJ = 1
                        Dim LOC As New Point(PictureBox5.Location.X, PictureBox5.Location.Y - PictureBox2.Height)
                        PictureBox2.Location = LOC
                    Else
                        Dim LOC As New Point(PictureBox5.Location.X, PictureBox5.Location.Y - PictureBox2.Height)
                        PictureBox2.Location = LOC
                    End If
                Else
                    OnTop = False
                    inJ = 40

                End If

                Jumped = True

                Timer1.Start()
            ElseIf Forward = False Then
                Begin = PictureBox2.Location.Y
                If Not Passed1 Or Passed2 Then
                    inJ = -10


                Else
                    OnTop = False
                    inJ = -40

                End If

                Jumped = True
                ' Past X 690 the lift stage is dropped, so the next jump uses the steep arc again.
                If PictureBox2.Location.X > 690 Then Passed1 = False
                Timer1.Start()

            End If
            ' Standing on Label1's top while left of its X marks the spring stage directly.
            If (PictureBox2.Location.X < Label1.Location.X And PictureBox2.Location.Y + PictureBox2.Height = Label1.Location.Y) Then
                Passed3 = True
                Jumped = True

            End If

        ElseIf e.KeyCode = Keys.L Then

            Dim Loc As New Point(PictureBox2.Location.X - 10, PictureBox2.Location.Y)

            PictureBox2.Location = Loc
            If PictureBox2.Location.X > 690 Then Passed1 = False
            ' Walking until less than 10 px of the character overlaps either end of the lift,
            ' while riding it, starts a fall.
            If OnTop = True And ((PictureBox2.Location.X + PictureBox2.Width) < (PictureBox3.Location.X + 10) Or PictureBox2.Location.X > (PictureBox3.Location.X + PictureBox3.Width - 10)) Then Falling = True
        ElseIf e.KeyCode = Keys.R Then

            Dim Loc As New Point(PictureBox2.Location.X + 10, PictureBox2.Location.Y)

            PictureBox2.Location = Loc
            If PictureBox2.Location.X > 690 Then Passed1 = False
            If OnTop = True And ((PictureBox2.Location.X + PictureBox2.Width) < (PictureBox3.Location.X + 10) Or PictureBox2.Location.X > (PictureBox3.Location.X + PictureBox3.Width - 10)) Then Falling = True
        End If

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        ' Forward decides the jump direction and the sign of inJ's steps.
        If Forward = True Then Forward = False Else Forward = True
    End Sub

    ''' <summary>
    ''' Two modes: without Finish it steps the ten-tick spring arc, and with Finish it plays the
    ''' closing animation until Final reaches 40.
    ''' </summary>
    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick

        If Finish = False Then

            i += 1
            Dim X As Decimal = (Inc * i)
            Dim Y As Decimal = CalcJump(X)

            ' X moves left by Inc each tick and Y is Begin minus the CalcJump height; X is rounded
            ' into the Point each time.
            Dim Loc As New Point(PictureBox2.Location.X - Inc, Begin - Y)

            PictureBox2.Location = Loc

            If i = 10 Then
                Jumped = False
                Timer2.Stop()
                ' Snapping X to PictureBox4 exactly satisfies the equality test Timer1_Tick uses
                ' to put the character on that platform.
                Dim d As New Point(PictureBox4.Location.X, PictureBox2.Location.Y)
                PictureBox2.Location = d
                PictureBox2.Visible = True
                InJump = False
                Timer1.Start()
            End If
        Else

            ' The character walks toward PictureBox1 by L and H per tick until its X is no longer
            ' right of PictureBox1's right edge; after that the two sprites bob in opposite
            ' directions by 20 px.
            If PictureBox2.Location.X > PictureBox1.Location.X + PictureBox1.Width Then
                Dim a1 As New Point(PictureBox2.Location.X - L, PictureBox2.Location.Y - H)
                PictureBox2.Location = a1
            Else
                If Finup Then
                    Dim a As New Point(PictureBox1.Location.X, PictureBox1.Location.Y - 20)
                    PictureBox1.Location = a
                    Dim a2 As New Point(PictureBox2.Location.X, PictureBox2.Location.Y + 20)
                    PictureBox2.Location = a2
                Else
                    Dim a As New Point(PictureBox1.Location.X, PictureBox1.Location.Y + 20)
                    PictureBox1.Location = a
                    Dim a2 As New Point(PictureBox2.Location.X, PictureBox2.Location.Y - 20)
                    PictureBox2.Location = a2
                End If
                ' Each direction holds for three ticks: Rot runs 0, 1, 2 and the tick at 2 resets
                ' it and flips Finup.
                If Rot < 2 Then
                    Rot += 1
                Else
                    Rot = 0
                    If Not Finup Then
                        Finup = True
                    Else
                        Finup = False
                    End If
                End If
            End If
            ' Final counts every closing tick, approach and bob alike.
            Final += 1
            If Final = 40 Then
                Timer2.Stop()
                Button1.Show()
            End If

        End If
    End Sub

End Class
