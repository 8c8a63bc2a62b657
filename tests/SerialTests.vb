''' <summary>
''' Checks both interface modes over the serial port, using a box plugged in by Box (optionally slow
''' to answer) and a game feed from Game. Each test seeds settings, opens the form, then reads the
''' frames logged in Received, the port's control lines and labels, and any faults recorded in Boxes
''' and msg. Closing the form before Unplug and then reopening repeats the start-up search with the
''' box gone.
''' </summary>
Public Class SerialTests
    Inherits Scenario

    ' Settings that leave no light on but the ones a test sets.
    Private ReadOnly dark() As String = {"SH1RED", "0", "PITBLU", "0", "SPEDLIMYEL", "0", "COMPORT", "/dev/ttyS0"}

    <Fact>
    Sub BoxModeFindsTheBoxOnTheSavedPortAndSendsFrames()
        Settings(dark.Concat({"LANNORO", "True", "WORMON", "True", "NGEARSIGN", "78", "RGEARSIGN", "82"}).ToArray())
        Dim device = Box()
        ' The frame below carries these values: gear 3 is sent as 4, 800 becomes 8000 and 8000\100
        ' = 80 is padded to 080, 50 gives 50*36\30 = 60 padded to 060, and NGEARSIGN 78 and
        ' RGEARSIGN 82 appear as N and R.
        Dim engine = 800, metres = 50, gear = 3, water = 95, oil = 105
        Game($"slotstarted6 {engine}", "slotstarted7 900", $"slotstarted14 {metres}", $"slotstarted22 {gear}", $"slotstarted11 {water}", $"slotstarted12 {oil}")
        Dim form = Open()
        Assert.Equal({"LANNORO 2 On Line.", "YES"}, {form.Label17.Text, form.Label15.Text})
        Assert.Contains($"38400 A{ChrW(64)}{gear + 1}{engine * 10 \ 100:000}{metres * 36 \ 30:000}RN{ChrW(water)}{ChrW(oil)}0Q", Received)
        Assert.Empty(Boxes)
        ' A box that takes a moment to answer is found there as well.
        form.Close()
        Unplug(device)
        Box(200)
        Assert.Equal("LANNORO 2 On Line.", Open().Label17.Text)
    End Sub

    <Fact>
    Sub PortSearchFindsTheBoxOrSaysNoneWasFound()
        Settings("LANNORO", "True", "COMPORT", "/dev/ttyS9")
        Dim device = Box(200)
        Dim form = Open()
        Assert.Equal("LANNORO Online", form.Label17.Text)
        ' No box answers on the saved /dev/ttyS9, so the search goes on and records the port it
        ' found in COMSELE.
        Assert.Equal("/dev/ttyS0", COMSELE)
        Assert.Empty(Boxes)
        form.Close()
        Unplug(device)
        form = Open()
        Assert.Equal({"LANNORO MISSING"}, Boxes)
        Assert.Equal("NO LANNORO FOUND !", msg)
        form.Close()
        ' An empty tmpfs over /dev hides every port, so the fault is a missing port rather than a
        ' missing box; the lazy unmount restores /dev afterwards.
        Run("mount", "-t tmpfs none /dev")
        Open()
        Run("umount", "-l /dev")
        Assert.Equal({"COMPORT"}, Boxes)
        Assert.Equal("COMPORT MISSING !", msg)
    End Sub

    <Fact>
    Sub SimlightFrameAndLinesOrTheMessageForAMissingPort()
        Settings(dark.Concat({"SIMLIGHT", "True", "PITBLU", "1", "IGNRED", "1", "WORMON", "False"}).ToArray())
        Box()
        Dim race = Game("pit 1")
        Dim form = Open()
        Assert.Contains("9600 A\x02Q", Received)
        ' With the pit light (2) lit, RTS is low and DTR high; adding ignition (3) raises both,
        ' and switching the worm on drops both.
        Assert.Equal({False, True}, {form.comport.RtsEnable, form.comport.DtrEnable})
        Send(race, "ign 1")
        Assert.Contains("9600 A\x03Q", Received)
        Assert.Equal({True, True}, {form.comport.RtsEnable, form.comport.DtrEnable})
        form.WormOnToolStripMenuItem.PerformClick()
        Pump(300)
        Assert.Contains($"9600 A{ChrW(3 + 64)}Q", Received)
        Assert.Equal({False, False}, {form.comport.RtsEnable, form.comport.DtrEnable})
        ' Switching to the box and back keeps the open port: the probe goes out on it, and no fault.
        form.LannoroInterfaceToolStripMenuItem.PerformClick()
        Assert.Equal("LANNORO 2 On Line.", form.Label17.Text)
        form.SimlightInterfaceToolStripMenuItem.PerformClick()
        Pump(300)
        Assert.Empty(Boxes)
        form.Close()
        SaveSetting("Lannoro", "Myini", "COMPORT", "/dev/ttyS9")
        Open()
        Assert.Equal({"COMERROR"}, Boxes)
        Assert.Equal("SELECTED COMPORT MISSING !", msg)
    End Sub

    <Fact>
    Sub SimlightStartSequence()
        Settings(dark.Concat({"SIMLIGHT", "True", "WORMON", "True"}).ToArray())
        Box()
        Dim form = Open()
        Assert.False(form.Timer1.Enabled)
        ' The Like pattern keeps frames whose body starts with a digit: nine frames of 64, then
        ' one of 0.
        Dim sequence = Received.Where(Function(line) line Like "9600 A#*Q").ToArray()
        Assert.Equal(Enumerable.Repeat($"9600 A{64}Q", 9).Append("9600 A0Q"), sequence)
    End Sub

    <Fact>
    Sub ChoosingAPortOpensIt()
        Settings()
        Dim form = Open()
        form.ComboBox1.SelectedItem = "/dev/ttyS0"
        ' With no box on the chosen port, the port stays closed and the fault is COMERROR.
        Assert.False(form.comport.IsOpen)
        Assert.Equal({"COMERROR"}, Boxes)
        Assert.Equal("SELECTED COMPORT MISSING !", msg)
        form.Close()
        Settings()
        Box()
        form = Open()
        form.ComboBox1.SelectedItem = "/dev/ttyS0"
        Assert.True(form.comport.IsOpen)
        Assert.Equal("/dev/ttyS0", form.comport.PortName)
        Assert.Empty(Boxes)
    End Sub
End Class
