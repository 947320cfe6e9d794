''' <summary>The panel itself: the start, the switch, the menu and moving, minimising and tool tips.</summary>
Public Class PanelTests
    <Fact>
    Public Sub MainFormOpensWithLoadRun()
        ' Form() starts the program on its own STA thread on the first call only and waits until
        ' the main form is created and visible, so every test in the run shares this one instance
        ' and the state earlier tests left in it.
        Dim f = Form()
        OnUi(Sub()
                 ' The asserts read the form's controls, so they run inside OnUi, which invokes
                 ' them on the form's own thread.
                 Assert.Equal(New Object() {"Phonetic", "Inscript", "Custom", "Mouse Click"}, f.ComboBox1.Items.Cast(Of Object).ToArray())
                 Assert.Equal(FormBorderStyle.None, f.FormBorderStyle)
                 Assert.True(f.TopMost)
                 Assert.NotNull(f.Region)
             End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingALayoutSetsLayoutFlagAndResetsTheWord()
        Dim f = Form()
        OnUi(Sub()
                 ' Starting from Phonetic makes each later choice a real change: the sequence 0,
                 ' 1, 2, 0, 3 never repeats an index, so the selection handler runs on every pass.
                 f.ComboBox1.SelectedIndex = 0
                 For Each choice In New Integer() {1, 2, 0, 3}
                     ' The word state is dirtied before each choice, so the asserts that follow
                     ' can only pass if the selection change itself resets it.
                     f.EN_DI = True
                     f.TextBox1.Text = "kr"
                     f.previousChar = "r"
                     f.r_kar = 1
                     f.ComboBox1.SelectedIndex = choice
                     Assert.Equal(choice, f.layoutFlag)
                     Assert.Equal("", f.TextBox1.Text)
                     Assert.Equal("", f.previousChar)
                     ' Inscript and Custom keep the Phonetic history (Init2); Phonetic and Mouse Click clear it.
                     Assert.Equal(If(choice = 1 Or choice = 2, 1, 0), f.r_kar)
                     ' Only Mouse Click, index 3, leaves typing switched off.
                     Assert.Equal(choice <> 3, f.EN_DI)
                 Next
                 ' Choosing Mouse Click opens the mouse keyboard; Single also checks that exactly
                 ' one was opened, and closing it keeps it out of later tests.
                 Application.OpenForms.OfType(Of Rodali.mouseLayoutForm)().Single().Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub BtnClearSwitchesTypingOnAndOffAgainWithTheStateReset()
        TypingOn(0)
        Dim f = Form()
        Press(Keys.K, Keys.R)
        ' Raise calls the protected OnClick, as a real click on btnClear would.
        OnUi(Sub() Raise(f.btnClear, "OnClick", EventArgs.Empty))
        Assert.False(f.EN_DI)
        Assert.Equal("", OnUi(Function() f.TextBox1.Text))
        Assert.Equal("", f.previousChar)
        Assert.Equal(0, f.r_kar)
        ' Switched off, keys go through untouched.
        Press(Keys.K)
        ' With typing off, the K goes to whatever window has focus, so the word stays empty.
        Assert.Equal("", OnUi(Function() f.TextBox1.Text))
        OnUi(Sub() Raise(f.btnClear, "OnClick", EventArgs.Empty))
        ' A second click switches typing back on and leaves an image on the button.
        Assert.True(f.EN_DI)
        Assert.NotNull(f.btnClear.Image)
    End Sub

    <Fact>
    Public Sub AltShiftSwitchesOnlyWhenBothAreHeld()
        TypingOn(0)
        Dim f = Form()
        ' Shift alone and Alt alone with another key must not toggle typing.
        Chord(Keys.A, Keys.ShiftKey)
        Chord(Keys.A, Keys.Menu)
        Assert.True(f.EN_DI)
        Press(Keys.K)
        ' Chord holds Alt and then presses Shift; Held counts Shift as down on its own KeyDown, so
        ' that event carries both the Alt and Shift flags.
        Chord(Keys.ShiftKey, Keys.Menu)
        Assert.False(f.EN_DI)
        ' Switching off also drops the word that K started.
        Assert.Equal("", OnUi(Function() f.TextBox1.Text))
        Chord(Keys.ShiftKey, Keys.Menu)
        Assert.True(f.EN_DI)
    End Sub

    <Fact>
    Public Sub MenuOpensAboutBoxWithTheAssemblyTitle()
        Dim f = Form()
        OnUi(Sub()
                 ' Button2 shows ContextMenuStrip1; item 1 opens the About box and item 0 the
                 ' help.
                 f.Button2.PerformClick()
                 Assert.True(f.ContextMenuStrip1.Visible)
                 f.ContextMenuStrip1.Items(1).PerformClick()
                 Dim about = Application.OpenForms.OfType(Of Rodali.AboutBox1)().Single()
                 Assert.Equal("Rodali", about.LabelProductName.Text)
                 Assert.Equal("Version 1.0.0.0", about.LabelVersion.Text)
                 about.OKButton.PerformClick()
                 ' Mono's Help.ShowHelp with a HelpNavigator does nothing, but the call must not fail.
                 f.ContextMenuStrip1.Items(0).PerformClick()
             End Sub)
        ' Checked after the UI block, so the OK click must have closed the About box by then.
        Assert.Empty(Application.OpenForms.OfType(Of Rodali.AboutBox1)())
    End Sub

    <Fact>
    Public Sub HelpChmBesideTheProgramHoldsTheManualAndItsIndex()
        Dim chmls As New Process()
        ' Help.chm is looked up relative to the working directory, which is where the program
        ' expects it.
        chmls.StartInfo = New ProcessStartInfo("chmls", "list Help.chm") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        chmls.Start()
        ' Reading all output before WaitForExit keeps chmls from blocking on a full output pipe.
        Dim listing = chmls.StandardOutput.ReadToEnd()
        chmls.WaitForExit()
        Assert.Contains("/manual.html", listing)
        Assert.Contains("/Help.hhk", listing)
    End Sub

    <Fact>
    Public Sub DraggingPanel1OrPictureBox2MovesThePanel()
        Dim f = Form()
        OnUi(Sub()
                 ' Both controls act as drag handles, and each is checked against the form's
                 ' location at the start of its own pass.
                 For Each handle As Control In New Control() {f.Panel1, f.PictureBox2}
                     Dim start = f.Location
                     Cursor.Position = New Point(300, 300)
                     Raise(handle, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                     ' The cursor moves from (300, 300) to (340, 320), so the panel is expected to
                     ' shift by (40, 20).
                     Cursor.Position = New Point(340, 320)
                     Raise(handle, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 45, 25, 0))
                     Assert.Equal(New Point(start.X + 40, start.Y + 20), f.Location)
                     ' A move without the left button held leaves the panel where it is.
                     Cursor.Position = New Point(400, 400)
                     ' Here the cursor moves without the left button down.
                     Raise(handle, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
                     Assert.Equal(New Point(start.X + 40, start.Y + 20), f.Location)
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub ControlsShowTheirToolTips()
        Dim f = Form()
        OnUi(Sub()
                 For Each c As Control In New Control() {f.Button1, f.Button3, f.PictureBox1, f.PictureBox2, f.btnClear}
                     ' Hovering each control first, and then leaving PictureBox1, gives any hover
                     ' or leave handlers their chance to set or change the tool tips before the
                     ' texts are read.
                     Raise(c, "OnMouseHover", EventArgs.Empty)
                 Next
                 Raise(f.PictureBox1, "OnMouseLeave", EventArgs.Empty)
                 Assert.Equal("Close", f.ToolTip1.GetToolTip(f.Button1))
                 Assert.Equal("Minimize", f.ToolTip1.GetToolTip(f.Button3))
                 Assert.Equal("Show active keyboard layout", f.ToolTip1.GetToolTip(f.PictureBox1))
                 Assert.Equal("Drag here to move the panel", f.ToolTip1.GetToolTip(f.PictureBox2))
                 Assert.Equal("Click here to enable/disable Assamese typing", f.ToolTip1.GetToolTip(f.btnClear))
                 ' The SizeAll cursor marks PictureBox2 as the drag handle.
                 Assert.Equal(Cursors.SizeAll, f.PictureBox2.Cursor)
             End Sub)
    End Sub
End Class
