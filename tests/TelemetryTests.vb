''' <summary>
''' Feeds game values through Game and Send, then checks what the form derives from them: the online
''' poll, dashboard labels, fuel statistics, shift and warning lights in LIGHTS, and the gauge
''' digits and signs sent to the box. Flashes samples LIGHTS repeatedly, so a steady light yields
''' one value and a flashing light yields both its on and off values.
''' </summary>
Public Class TelemetryTests
    Inherits Scenario

    ' The colour grid's bits in LIGHTS: red 1, blue 2, yellow 4, external LED 8.
    Const Red = 1, Blue = 2, Yellow = 4, Led = 8

    ' Collects the LIGHTS of the updates over two seconds.
    Private Function Flashes() As HashSet(Of Integer)
        Dim seen As New HashSet(Of Integer)
        ' Sixteen samples 125 ms apart span two seconds; the set drops repeats and order, so
        ' callers sort it before comparing.
        For i = 1 To 16
            Pump(125)
            seen.Add(LIGHTS)
        Next
        Return seen
    End Function

    <Fact>
    Sub PollsTheGameOnlineAndOffline()
        Settings()
        Dim form = Open()
        Assert.Equal("Race 07 OffLine", form.Label32.Text)
        Assert.Equal(2000, form.Timer3.Interval)
        Dim race = Game("slot 2", "pit 1", "limiter 1", "ign 1")
        ' Offline polls are 2000 ms apart, so 2100 ms lets one poll find the game, after which the
        ' interval drops to 120 ms.
        Pump(2100)
        Assert.Equal("Race 07 OnLine", form.Label32.Text)
        Assert.Equal(120, form.Timer3.Interval)
        Assert.Equal({"Pits", " ON", " ON"}, {form.Label5.Text, form.Label11.Text, form.Label37.Text})
        ' Each poll closes the handles that it opens.
        Dim descriptors = IO.Directory.GetFiles("/proc/self/fd").Length
        Pump(1000)
        Assert.Equal(descriptors, IO.Directory.GetFiles("/proc/self/fd").Length)
        Send(race, "pit 0", "limiter 0", "ign 0")
        Assert.Equal({"-", "OFF", "OFF"}, {form.Label5.Text, form.Label11.Text, form.Label37.Text})
        ' A value of -1 in slot 35 marks the game offline and restores the slow poll; 0 brings it
        ' back online within one slow poll.
        Send(race, "slotstarted35 -1")
        Assert.Equal("Race 07 OffLine", form.Label32.Text)
        Assert.Equal(2000, form.Timer3.Interval)
        Send(race, "slotstarted35 0")
        Pump(2000)
        Assert.Equal("Race 07 OnLine", form.Label32.Text)
        Quit(race)
        Pump(300)
        Assert.Equal("Race 07 OffLine", form.Label32.Text)
    End Sub

    <Fact>
    Sub DashboardShowsTheGamesValues()
        Settings()
        Dim engine = 800, top = 900, metres = 50
        Dim race = Game($"slotstarted6 {engine}", $"slotstarted7 {top}", $"slotstarted14 {metres}", "slotstarted22 -1")
        Dim form = Open()
        ' Engine values are shown times ten (800 gives 8000), 50 shows as 50*3.6 = 180, and gear
        ' -1 shows R.
        Assert.Equal({CStr(engine * 10), CStr(top * 10), CStr(metres * 3.6), "R"}, {form.Label1.Text, form.Label3.Text, form.Label13.Text, form.Label4.Text})
        Send(race, "slotstarted22 0", "slotstarted14 120")
        Assert.Equal({"-", "0"}, {form.Label4.Text, form.Label13.Text})
        Send(race, "slotstarted22 3")
        Assert.Equal("3", form.Label4.Text)
    End Sub

    <Fact>
    Sub FuelPerLapAverageAndResets()
        Settings()
        Dim race = Game("slotstarted16 0", "slotstarted9 100")
        Dim form = Open()
        ' At lap 0 the per-lap figures are N/A; Label42 then shows fuel used since the lap began:
        ' 100 - 97.5 = 2.50.
        Assert.Equal({"100.00", "N/A", "N/A"}, {form.Label19.Text, form.Label25.Text, form.Label42.Text})
        Send(race, "slotstarted9 97.5")
        Assert.Equal((100 - 97.5).ToString("0.00"), form.Label42.Text)
        Dim fuel = {100, 96, 93, 89}
        For lap = 1 To 3
            Send(race, $"slotstarted9 {fuel(lap)}", $"slotstarted16 {lap}")
            ' Lap 1 ends at 96, so 4.00 is used and Label40 shows 96/4 = 24.0; Label30 trails the
            ' lap number by one.
            Dim used = fuel(lap - 1) - fuel(lap)
            Assert.Equal(used.ToString("0.00"), form.Label25.Text)
            Assert.Equal((fuel(lap) / used).ToString("0.0"), form.Label40.Text)
            Assert.Equal(CStr(lap - 1), form.Label30.Text)
        Next
        ' The average leaves out lap 1: (96 - 89) / 2 = 3.50.
        Assert.Equal(((fuel(1) - fuel(3)) / 2).ToString("0.00"), form.Label28.Text)
        ' Refuelling to 100 clears the per-lap figures and the count; going back to lap 0 clears
        ' the average.
        Send(race, "slotstarted9 100")
        Assert.Equal({"N/A", "0", "N/A"}, {form.Label25.Text, form.Label30.Text, form.Label42.Text})
        Send(race, "slotstarted16 4", "slotstarted9 98", "slotstarted16 0")
        Assert.Equal("N/A", form.Label28.Text)
    End Sub

    <Fact>
    Sub ShiftLightsPerGearAndStage()
        Settings("SH1RED", "0", "PITBLU", "0", "SPEDLIMYEL", "0", "WORMON", "False")
        Dim top = 900, offset = -300
        ' 853 shows as 8530, ten above 9000 - 300 - 180 = 8520, so with the -300 offset only red
        ' lights; 883 (8830) passes 9000 - 180 = 8820 and adds blue.
        Dim race = Game($"slotstarted7 {top}", $"slotstarted6 {(top * 10 + offset - 180) \ 10 + 1}", "slotstarted22 1")
        Dim form = Open()
        form.TextBox11.Text = CStr(offset)
        form.CheckBox9.Checked = True
        form.CheckBox11.Checked = True
        Pump(300)
        Assert.Equal(Red, LIGHTS)
        Send(race, $"slotstarted6 {(top * 10 - 180) \ 10 + 1}")
        Assert.Equal(Red Or Blue, LIGHTS)
        form.TextBox14.Text = "X"
        Send(race, "slotstarted22 4")
        Assert.Equal(0, LIGHTS)
        Send(race, "slotstarted22 7")
        Assert.Equal(0, LIGHTS)
        ' In gear 2, 905 (9050) stays dark, while 911 (9110) passes the 9100 in TextBox5 and
        ' lights red and blue.
        form.TextBox12.Text = "100"
        form.TextBox3.Text = CStr(top * 10)
        form.TextBox5.Text = CStr(top * 10 + 100)
        Send(race, "slotstarted22 2", $"slotstarted6 {top + 5}")
        Assert.Equal(0, LIGHTS)
        Send(race, $"slotstarted6 {top + 11}")
        Assert.Equal(Red Or Blue, LIGHTS)
    End Sub

    <Fact>
    Sub PitsIgnitionWormAndFlashingWarnings()
        Settings("SH1RED", "0", "PITBLU", "0", "SPEDLIMYEL", "0", "WORMON", "True")
        Dim race = Game("pit 1", "ign 1", "slotstarted9 50", "slotstarted11 90", "slotstarted12 90")
        Dim form = Open()
        form.CheckBox5.Checked = True
        form.CheckBox16.Checked = True
        ' A single value means a steady light: blue 2, LED 8 and bit 64 make 74.
        Assert.Equal({Blue Or Led Or 64}, Flashes())
        form.CheckBox5.Checked = False
        form.CheckBox16.Checked = False
        form.WormOnToolStripMenuItem.PerformClick()
        form.CheckBox3.Checked = True
        form.CheckBox27.Checked = True
        form.CheckBox32.Checked = True
        form.CheckBox21.Checked = True
        Send(race, "pit 0", "ign 0", "limiter 1")
        ' Each warning then flashes its own bit: limiter yellow, water above TextBox17 blue, oil
        ' above TextBox18 red, fuel below TextBox16 the LED.
        Assert.Equal({0, Yellow}, Flashes().OrderBy(Function(l) l))
        Send(race, "limiter 0", "slotstarted11 " & form.TextBox17.Text + 1)
        Assert.Equal({0, Blue}, Flashes().OrderBy(Function(l) l))
        Send(race, "slotstarted11 90", "slotstarted12 " & form.TextBox18.Text + 1)
        Assert.Equal({0, Red}, Flashes().OrderBy(Function(l) l))
        Send(race, "slotstarted12 90", "slotstarted9 " & form.TextBox16.Text - 1)
        Assert.Equal({0, Led}, Flashes().OrderBy(Function(l) l))
    End Sub

    <Fact>
    Sub GaugeDigitsSignsAndTemperatures()
        Settings("RPMSCALE", "11000", "SCALE", "100", "SCALE2", "100")
        Dim race = Game("slotstarted6 800", "slotstarted7 900", "slotstarted14 50", "slotstarted11 95", "slotstarted12 105")
        Dim form = Open()
        Assert.Equal({"080", "060"}, {rpmGauge, SpeGauge})
        Assert.Equal({ChrW(8), ChrW(24), ChrW(95), ChrW(105)}, {neutralgear, REVERSGEAR, WATEMPSEND, OLTEMPSEND})
        form.TextBox1.Text = "50"
        form.TextBox2.Text = "150"
        Send(race, "slotstarted7 1200")
        ' Here 8000/100*50/100/2 = 20 and 180*150/100/3 = 90, so the digits are 020 and 090.
        Assert.Equal({CInt(8000 / 100 * 50 / 100 / 2).ToString("000"), CInt(180 * 150 / 100 / 3).ToString("000")}, {rpmGauge, SpeGauge})
        form.RadioButton2.Checked = True
        form.TextBox19.Text = "300"
        Pump(300)
        ' With RadioButton2, 40 is divided by 12000/11000, giving about 36.7, which rounds to 037.
        Assert.Equal(CInt(8000 / 100 * 50 / 100 / (12000 / 11000)).ToString("000"), rpmGauge)
        ' TextBox19 is held at 255, and the neutral sign follows it.
        Assert.Equal({"255", ChrW(255)}, {form.TextBox19.Text, neutralgear})
    End Sub
End Class
