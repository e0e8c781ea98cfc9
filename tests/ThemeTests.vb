Imports virus_image_download

''' <summary>
''' Checks how the program starts and how its themed controls behave: the main form the application
''' creates, the Customization and Colors properties, the control box's buttons, the hosted text box
''' and the theme's title-bar drag and corner resize. Each control is driven by invoking its
''' protected On... methods through Helpers.Raise, with mouse coordinates relative to that control.
''' </summary>
Public Class ThemeTests
    <Fact>
    Public Sub ProgramStartsWithForm1AsMainForm()
        ' OnCreateMainForm and MainForm are not public, so both are reached by reflection with the
        ' NonPublic and Instance flags.
        Dim application As New virus_image_download.My.MyApplication()
        Dim hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(virus_image_download.My.MyApplication).GetMethod("OnCreateMainForm", hidden).Invoke(application, Nothing)
        Assert.Same(Forms.Form1, GetType(virus_image_download.My.MyApplication).GetProperty("MainForm", hidden).GetValue(application))

        ' The built executable is also run under mono; it is expected still to be running after
        ' five seconds, and is then killed, with its standard error as the failure message.
        Dim exe As String = New Uri(GetType(Form1).Assembly.CodeBase).LocalPath
        Using program As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False, .RedirectStandardError = True})
            Dim exited As Boolean = program.WaitForExit(5000)
            If Not exited Then program.Kill()
            Assert.False(exited, program.StandardError.ReadToEnd())
        End Using
    End Sub

    <Fact>
    Public Sub CustomizationDecodesAndEncodesColours()
        ' The string is expected to yield exactly the three colours asserted next, in that order.
        Dim box As New GhostControlBox With {.Customization = "QEBA/wAAAP9aWlr/"}
        Assert.Equal({Color.FromArgb(64, 64, 64), Color.Black, Color.FromArgb(90, 90, 90)}.Select(Function(c) c.ToArgb()),
                     box.Colors.Select(Function(b) b.Value.ToArgb()))
        ' An empty string is expected to leave the colours as they were, so reading it back
        ' encodes them to the same string.
        box.Customization = ""
        Assert.Equal("QEBA/wAAAP9aWlr/", box.Customization)
    End Sub

    <Fact>
    Public Sub ColorsChangeOnlyTheColoursWhoseNamesMatch()
        Dim button As New GhostButton
        Dim before As Bloom() = button.Colors
        ' An empty array is expected to change nothing.
        button.Colors = New Bloom(-1) {}
        Assert.Equal(before, button.Colors)
        ' Only a Bloom whose Name matches an existing colour is applied, so index 1 becomes red
        ' and the unknown name is ignored.
        button.Colors = {New Bloom(before(1).Name, Color.Red), New Bloom("NoSuchColour", Color.Blue)}
        Assert.Equal(Color.Red, button.Colors(1).Value)
        Assert.Equal(before.Where(Function(b, i) i <> 1), button.Colors.Where(Function(b, i) i <> 1))
    End Sub

    <Fact>
    Public Sub ControlBoxMinimizesMaximizesRestoresAndCloses()
        Dim form As New Form1
        Dim box As GhostControlBox = form.GhostControlBox1
        Dim clickAt = Sub(x As Integer) Raise(box, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, x, 5, 0))
        ' A click in the middle toggles maximize and restore, one at x=1 minimizes, and one at the
        ' right edge closes the form.
        clickAt(box.Width \ 2)
        Assert.Equal(FormWindowState.Maximized, form.WindowState)
        clickAt(box.Width \ 2)
        Assert.Equal(FormWindowState.Normal, form.WindowState)
        clickAt(1)
        Assert.Equal(FormWindowState.Minimized, form.WindowState)
        clickAt(box.Width - 1)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub TextBoxTextIsTheHostedTextBoxText()
        Dim address As GhostTextBox = Forms.Form1.GhostTextBox1
        ' GhostTextBox is expected to host exactly one TextBox, and its Text passes through in
        ' both directions.
        Dim typed As TextBox = address.Controls.OfType(Of TextBox).Single()
        address.Text = "set in code"
        Assert.Equal("set in code", typed.Text)
        typed.Text = "typed by the user"
        Assert.Equal("typed by the user", address.Text)
    End Sub

    <Fact>
    Public Sub DraggingTheTitleBarMovesTheFormAndTheCornerResizesIt()
        Dim form As Form1 = Forms.Form1
        form.Show()
        Dim theme As GhostTheme = form.GhostTheme1
        Dim mouse = Sub(method As String, x As Integer, y As Integer) Raise(theme, method, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Dim location As Point = form.Location, size As Size = form.Size
        ' A press at y=10 is on the title bar, so moving by (30,20) is expected to move the form
        ' by the same offset without resizing it.
        mouse("OnMouseDown", 100, 10)
        mouse("OnMouseMove", 130, 30)
        mouse("OnMouseUp", 130, 30)
        Assert.Equal(location + New Size(30, 20), form.Location)
        Assert.Equal(size, form.Size)

        ' A press two pixels inside the bottom-right corner resizes: moving by (-20,-10) shrinks
        ' the form by 20x10 and leaves its location.
        mouse("OnMouseDown", theme.Width - 2, theme.Height - 2)
        mouse("OnMouseMove", theme.Width - 22, theme.Height - 12)
        mouse("OnMouseUp", 0, 0)
        Assert.Equal(size - New Size(20, 10), form.Size)
        Assert.Equal(location + New Size(30, 20), form.Location)

        ' A press at y=200, off the title bar and away from the corner, is expected to leave the
        ' form where it was.
        mouse("OnMouseDown", 100, 200)
        mouse("OnMouseMove", 150, 250)
        Assert.Equal(location + New Size(30, 20), form.Location)
    End Sub
End Class
