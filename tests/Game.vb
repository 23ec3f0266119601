Imports System.Reflection

''' <summary>
''' A shown Form1 driven through its own handlers, as the running program calls them.
''' </summary>
Friend Class Game
    Private Const Members As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
    Public ReadOnly Form As Form1

    Public Sub New(Optional form As Form1 = Nothing)
        Me.Form = If(form, New Form1())
        Me.Form.Show()
    End Sub

    Public Function Control(name As String) As Object
        Return GetType(Form1).GetProperty(name, Members).GetValue(Form)
    End Function

    Public Function Field(name As String) As Object
        Return GetType(Form1).GetField(name, Members).GetValue(Form)
    End Function

    Public ReadOnly Property Player As Point
        Get
            Return Control("PictureBox2").Location
        End Get
    End Property

    Public ReadOnly Property Lift As Point
        Get
            Return Control("PictureBox3").Location
        End Get
    End Property

    Public ReadOnly Property Block As String
        Get
            Return Control("Label1").Text
        End Get
    End Property

    ''' <summary>The program's My.Application or My.Forms.</summary>
    Public Shared Function My(name As String) As Object
        Return GetType(Form1).Assembly.GetType("MelriZa.My.MyProject").GetProperty(name, BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
    End Function

    ''' <summary>The Choke! window: My.Forms' Form2, which Dead shows.</summary>
    Public ReadOnly Property Choke As Form
        Get
            Dim forms = My("Forms")
            Return forms.GetType().GetProperty("Form2").GetValue(forms)
        End Get
    End Property

    Public Sub Start()
        Control("Button1").PerformClick()
    End Sub

    ''' <summary>The Reverse Dir button's click, which the program keeps hidden.</summary>
    Public Sub Reverse()
        Handler("Button2_Click", EventArgs.Empty)
    End Sub

    Public Sub Key(code As Keys, Optional times As Integer = 1)
        For n = 1 To times
            Handler("Form1_KeyDown", New KeyEventArgs(code))
        Next
    End Sub

    ''' <summary>Fires a timer's Tick as the running timer would; it must be running.</summary>
    Public Sub Tick(Optional times As Integer = 1, Optional timer As String = "Timer1")
        For n = 1 To times
            Assert.True(Control(timer).Enabled, timer & " is not running")
            Handler(timer & "_Tick", EventArgs.Empty)
        Next
    End Sub

    Public Sub TickUntil(condition As Func(Of Boolean))
        For n = 1 To 2000
            If condition() Then Return
            Tick()
        Next
        Assert.True(condition())
    End Sub

    Private Sub Handler(name As String, e As EventArgs)
        GetType(Form1).GetMethod(name, Members).Invoke(Form, New Object() {Form, e})
    End Sub

    ''' <summary>The route found by play: from Start onto the lift, riding it at x 634.</summary>
    Public Sub BoardLift()
        Start()
        Key(Keys.L, 9)
        TickUntil(Function() Lift.Y = 69)
        Key(Keys.Space)
        Tick(5)
    End Sub

    ''' <summary>From the lift onto the block at (484,100), jumping while the block shows the given type.</summary>
    Public Sub ReachBlock(Optional type As String = Nothing)
        BoardLift()
        Key(Keys.L, 12)
        TickUntil(Function() Lift.Y = 369 AndAlso (type Is Nothing OrElse Block = type))
        Key(Keys.Space)
        Tick(6)
    End Sub

    ''' <summary>Space on "3" and the spring arc's ten Timer2 steps; returns the player's Y at each.</summary>
    Public Function Spring() As List(Of Integer)
        TickUntil(Function() Block = "3")
        Key(Keys.Space)
        Tick()
        Dim arc As New List(Of Integer)
        For n = 1 To 10
            Tick(timer:="Timer2")
            arc.Add(Player.Y)
        Next
        Return arc
    End Function

    ''' <summary>From the first crate to the second, then ticks until the round finishes and Start shows.</summary>
    Public Sub FinishRound()
        ReachBlock()
        Spring()
        Tick()
        Key(Keys.Space)
        Dim crate As Point = Control("PictureBox5").Location
        Assert.Equal(New Point(crate.X, crate.Y - 101), Player)
        TickUntil(Function() Not Control("Timer1").Enabled)
        Assert.True(Control("Timer2").Enabled)
        Tick(40, "Timer2")
    End Sub
End Class
