''' <summary>
''' Checks start-up, saving and the menus without a game feed. Each test seeds settings, opens the
''' form and reads its controls. The round-trip test edits controls, closes the form so they are
''' written back, and reopens it to see them loaded. Pump lets timers run before lights are read
''' through LIGHTS.
''' </summary>
Public Class StartTests
    Inherits Scenario

    <Fact>
    Sub StartFillsBoxesPortsTitleAndLabels()
        Settings("GEARRPM1", "250", "SH1RED", "0")
        Dim form = Open()
        Assert.Equal("250", form.TextBox11.Text)
        Assert.Equal(CheckState.Unchecked, form.CheckBox9.CheckState)
        Assert.Equal("11000", form.TextBox4.Text)
        ' The port list is filled from the machine's serial port names, in their order.
        Assert.Equal(My.Computer.Ports.SerialPortNames, form.ComboBox1.Items.Cast(Of String))
        Assert.Equal("SIMBOX Race 07 Connect Bye T.Lantelix Ver:D", form.Text)
        Assert.Equal("0", form.Label1.Text)
        Assert.Equal("N/A", form.Label40.Text)
    End Sub

    <Fact>
    Sub ClosingSavesEverySettingAndTheNextStartLoadsIt()
        Settings()
        Dim form = Open()
        form.TextBox1.Text = "90"
        form.TextBox3.Text = "8500"
        form.TextBox6.Text = "X"
        form.TextBox16.Text = "7"
        form.TextBox20.Text = "30"
        form.CheckBox9.Checked = False
        form.CheckBox24.Checked = True
        form.CheckBox29.Checked = True
        form.RadioButton2.Checked = True
        form.WormOnToolStripMenuItem.PerformClick()
        form.Close()
        form = Open()
        Assert.Equal({"90", "8500", "X", "7", "30"}, {form.TextBox1.Text, form.TextBox3.Text, form.TextBox6.Text, form.TextBox16.Text, form.TextBox20.Text})
        Assert.Equal({False, True, True}, {form.CheckBox9.Checked, form.CheckBox24.Checked, form.CheckBox29.Checked})
        Assert.True(form.RadioButton2.Checked)
        Assert.False(form.RadioButton1.Checked)
        ' One click from the default settings leaves the worm item unchecked, and that state is
        ' saved too.
        Assert.False(form.WormOnToolStripMenuItem.Checked)
    End Sub

    <Fact>
    Sub InterfaceMenuSwitchesPanelsControlsAndSize()
        Settings()
        Dim form = Open()
        form.SimlightInterfaceToolStripMenuItem.PerformClick()
        Assert.True(form.Panel2.Visible)
        Assert.False(form.Panel1.Visible)
        Assert.False(form.TextBox1.Enabled Or form.RadioButton2.Enabled)
        Assert.False(form.LannoroLCDInterfaceToolStripMenuItem.Enabled)
        form.LannoroInterfaceToolStripMenuItem.PerformClick()
        Assert.True(form.Panel1.Visible)
        Assert.False(form.Panel2.Visible)
        Assert.True(form.TextBox1.Enabled And form.RadioButton2.Enabled)
        Assert.True(form.LannoroLCDInterfaceToolStripMenuItem.Enabled)
        Assert.False(form.SimlightInterfaceToolStripMenuItem.Checked)
        ' Box mode uses a 520 by 475 window, and the LCD item toggles the height between 475 and
        ' 630.
        Assert.Equal(New Size(520, 475), form.Size)
        form.LannoroLCDInterfaceToolStripMenuItem.PerformClick()
        Assert.Equal(New Size(520, 630), form.Size)
        form.LannoroLCDInterfaceToolStripMenuItem.PerformClick()
        Assert.Equal(New Size(520, 475), form.Size)
        form.Close()
        ' The chosen interface is saved on close, so box mode comes back when the form reopens.
        form = Open()
        Assert.True(form.LannoroInterfaceToolStripMenuItem.Checked)
        Assert.True(form.Panel1.Visible)
    End Sub

    <Fact>
    Sub WormItemSwitchesOnAndOff()
        Settings("WORMON", "False")
        Dim form = Open()
        form.WormOnToolStripMenuItem.PerformClick()
        Assert.True(form.WormOnToolStripMenuItem.Checked)
        form.WormOnToolStripMenuItem.PerformClick()
        Assert.False(form.WormOnToolStripMenuItem.Checked)
    End Sub

    <Fact>
    Sub LedButtonLightsOneLedUntilPressedAgain()
        Settings("SH1RED", "0", "PITBLU", "0", "SPEDLIMYEL", "0")
        Dim form = Open()
        ' Each button pairs with one colour bit (red 1, blue 2, yellow 4); masking LIGHTS with 7
        ' ignores the higher bits.
        For Each test In {(form.Button2, 1), (form.Button3, 2), (form.Button4, 4)}
            test.Item1.PerformClick()
            Pump(400)
            Assert.Equal(test.Item2, LIGHTS And 7)
            ' Lighting a LED by hand leaves the worm item unchecked.
            Assert.False(form.WormOnToolStripMenuItem.Checked)
            test.Item1.PerformClick()
            ' A second press stops Timer4 and clears the colour bits at once, with no Pump in
            ' between.
            Assert.False(form.Timer4.Enabled)
            Assert.Equal(0, LIGHTS And 7)
        Next
    End Sub
End Class
