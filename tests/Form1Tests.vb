' Drives Form1 as the program shows it: its text boxes, its buttons and its own Timer1.
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New progressbar.Form1()

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own freshly shown Form1,
    ''' and Dispose closes it afterwards.
    ''' </summary>
    Public Sub New()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
    End Sub

    ' ClassPBar adds the bar first and its background second.
    Private Function Bar() As PictureBox
        Return form.Controls.OfType(Of PictureBox)().First()
    End Function

    Private Function Background() As PictureBox
        Return form.Controls.OfType(Of PictureBox)().Last()
    End Function

    Private Sub Type(box As String, text As String)
        ' The box is looked up by its control name, so a misspelt name yields Nothing and the
        ' assignment throws.
        form.Controls(box).Text = text
    End Sub

    ' Runs the message loop as the program does, recording the bar's bounds at each change,
    ' until done holds or 30 s pass.
    Private Function Watch(done As Func(Of List(Of Rectangle), Boolean)) As List(Of Rectangle)
        Dim seen As New List(Of Rectangle)
        ' Application.Run on this context pumps the message loop so the form's Timer1 ticks until
        ' ExitThread is called.
        Dim context As New ApplicationContext()
        Dim record As EventHandler =
            Sub()
                seen.Add(Bar().Bounds)
                If done(seen) Then context.ExitThread()
            End Sub
        ' The 30 s deadline ends the loop even if done never holds, so callers get whatever was
        ' seen by then.
        Dim deadline As New Timer With {.Interval = 30000, .Enabled = True}
        AddHandler deadline.Tick, Sub() context.ExitThread()
        AddHandler Bar().Move, record
        AddHandler Bar().Resize, record
        Application.Run(context)
        ' Removing the handlers stops a later Watch in the same test from also feeding this list
        ' and exiting a context that has already finished.
        deadline.Dispose()
        RemoveHandler Bar().Move, record
        RemoveHandler Bar().Resize, record
        Return seen
    End Function

    Private Function RestartLeft() As Integer
        ' Waits until a recorded Left drops below the one before it, meaning the bar jumped back
        ' to restart, and returns that new Left.
        Return Watch(Function(s) s.Count > 1 AndAlso s.Last().Left < s(s.Count - 2).Left).Last().Left
    End Function

    ' Clicks the button, picks the dialog's base colour at (25, 15), then presses answer.
    Private Sub ChooseColour(button As String, answer As String)
        ' The timer starts before the click so its Tick can run inside whatever message loop the
        ' click opens, 100 ms later.
        Dim answerer As New Timer With {.Interval = 100}
        AddHandler answerer.Tick,
            Sub()
                answerer.Stop()
                Dim dialog = Application.OpenForms.Cast(Of Form)().Last()
                ' The swatch panel is matched by type name and its click is raised through the
                ' non-public OnClick via reflection.
                Dim swatches = dialog.Controls.Cast(Of Control)().First(Function(c) c.GetType().Name = "BaseColorControl")
                Dim swatch = swatches.Controls.Cast(Of Control)().First(Function(c) c.Location = New Point(25, 15))
                swatch.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(swatch, {EventArgs.Empty})
                ' answer must equal the button's Text exactly, or First throws.
                dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = answer).PerformClick()
            End Sub
        answerer.Start()
        CType(form.Controls(button), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub StartPlacesTheBarInFrontOfItsBackground()
        Assert.Equal("Custom pBar", form.Text)
        ' With the defaults the bar sits 3 px below the background's top (33 vs 30) and is 6 px
        ' shorter (19 vs 25).
        Assert.Equal(New Rectangle(10, 33, 36, 19), Bar().Bounds)
        Assert.Equal(New Rectangle(10, 30, 180, 25), Background().Bounds)
        Assert.Equal(Color.LightBlue, Bar().BackColor)
        Assert.Equal(Color.WhiteSmoke, Background().BackColor)
        ' A lower child index is higher in the z-order, so the bar draws over the background.
        Assert.True(form.Controls.GetChildIndex(Bar()) < form.Controls.GetChildIndex(Background()))
    End Sub

    <Fact>
    Public Sub TimerSlidesShrinksRestartsAndGrowsTheBar()
        ' Stops once the bar has restarted at Left 14 (10 plus the default margin 4) with width 1
        ' and has then grown to 32.
        Dim seen = Watch(Function(s) s.Contains(New Rectangle(14, 33, 1, 19)) AndAlso s.Last().Width = 32)
        Assert.Contains(New Rectangle(11, 33, 36, 19), seen)
        Assert.Contains(New Rectangle(152, 33, 35, 19), seen)
        ' Mono's X11 resize events now and then put the width back by one, so the shrink is
        ' checked by its end at the far edge, not by an exact step.
        Assert.Contains(seen, Function(r) r.Width < 10 AndAlso r.Right >= 188)
        Assert.Contains(New Rectangle(14, 33, 1, 19), seen)
        Assert.Equal(New Rectangle(14, 33, 32, 19), seen.Last())
    End Sub

    <Fact>
    Public Sub SpeedSetsPixelsPerStepAndFallsBackToOne()
        Type("TextBox1", "2")
        ' Speed 2 moves the first recorded Left from 10 to 12.
        Assert.Equal(12, Watch(Function(s) s.Any()).First().Left)
        Type("TextBox1", "9")
        Assert.Equal("", form.Controls("TextBox1").Text)
        ' "9" is refused and the box is cleared, so the step falls back to 1 and the first Left is
        ' 11.
        Assert.Equal(11, Watch(Function(s) s.Any()).First().Left)
    End Sub

    <Fact>
    Public Sub ColourButtonsSetTheBarAndBackgroundColours()
        Dim picked = Color.FromArgb(255, 255, 128)
        ChooseColour("Button2", "Cancel")
        Assert.Equal(Color.LightBlue, Bar().BackColor)
        ChooseColour("Button2", "OK")
        Assert.Equal(picked, Bar().BackColor)
        ChooseColour("Button3", "OK")
        Assert.Equal(picked, Background().BackColor)
    End Sub

    <Fact>
    Public Sub WidthAndHeightResizeBackgroundAndBarAndFallBack()
        Type("TextBox4", "200")
        Type("TextBox2", "41")
        Assert.Equal(New Rectangle(10, 30, 200, 41), Background().Bounds)
        ' At height 41 the bar sits 5 px below the background's top (35 vs 30) and is 10 px
        ' shorter (31 vs 41).
        Assert.Equal(New Rectangle(10, 35, 40, 31), Bar().Bounds)
        Type("TextBox4", "wide")
        Type("TextBox2", "high")
        Assert.Equal("", form.Controls("TextBox4").Text)
        Assert.Equal("", form.Controls("TextBox2").Text)
        Assert.Equal(New Rectangle(10, 30, 180, 25), Background().Bounds)
    End Sub

    <Fact>
    Public Sub MarginSetsWhereTheBarRestartsAndFallsBackToFour()
        Type("TextBox1", "3")
        Type("TextBox3", "10")
        ' Speed 3 shortens the wait, and a margin of 10 puts the restart at Left 20, which is 10 +
        ' 10.
        Assert.Equal(20, RestartLeft())
        Type("TextBox3", "0")
        Assert.Equal("", form.Controls("TextBox3").Text)
        ' A margin of 0 is refused, so the default 4 gives a restart at Left 14.
        Assert.Equal(14, RestartLeft())
        Type("TextBox3", "x")
        Assert.Equal("", form.Controls("TextBox3").Text)
    End Sub
End Class
