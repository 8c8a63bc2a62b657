' Turns telemetry held in shared fields (speed, RPM, gear, pit, limiter, ignition, temperatures,
' fuel, lap count) into dashboard labels and serial frames for an external light and gauge box.
' UpdateOutputs rescales the raw values and tracks fuel use per lap in fields kept between calls.
' It then sets four light flags from thresholds and checkboxes, packs them into one bit mask,
' builds fixed-width gauge strings, and writes to comport for each checked interface menu item.
' Form1_Load restores every setting with GetSetting, names the port and starts Timer3 before the
' first UpdateOutputs call. Counton flips every third call and acts as the blink phase for
' flashing warnings.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call multiplies SPEED, RPM and MAXRPM in place, so those fields must hold fresh raw
    ''' values before every call. Otherwise the scaling is applied again on top of the previous
    ''' result.
    ''' </summary>
    Private Sub UpdateOutputs()
        ' The four flags are locals, so they start False on every call. A light is on only if some
        ' condition in this call sets it, or if the matching led1on to led4on field is set.
        Dim shiftlights1 As Boolean
        Dim shiftlights2 As Boolean
        Dim shiftledx As Boolean
        Dim shiftlights3 As Boolean
        ' This is the metres-per-second to km/h factor, so 20 becomes 72.
        SPEED = SPEED * 3.6 ' micro simbox

        ' Both values are scaled the same way, so thresholds built from MAXRPM stay in the same
        ' units as RPM. For example, 750 becomes 7500.
        RPM = RPM * 10 ' Micro simbox
        MAXRPM = MAXRPM * 10 ' Micro simbox

        ' After conversion, readings above 400 or below 1 are shown and sent as 0. For example,
        ' 0.5 km/h becomes 0.
        If SPEED > 400 Then SPEED = 0
        If SPEED < 1 Then SPEED = 0
        ' Count runs 1, 2, 3, then resets to 0 and toggles Counton. Counton therefore stays in
        ' each state for three calls, a full blink cycle of six calls.
        Count = Count + 1
        If Count > 2 Then
            Count = 0
            If Counton = False Then
                Counton = True
            Else
                Counton = False
            End If
        End If

        ' Val reads only a leading number, so an empty or non-numeric box gives 0 and flattens
        ' that gauge to 000.
        Scaleadju = Val(TextBox1.Text)
        SpeScaleadju = Val(TextBox2.Text)
        Label19.Text = String.Format("{0:N2}", literleft)
        ' The comma is swapped for a dot so the label shows a dot whatever the number format of
        ' the current culture.
        Label19.Text = Label19.Text.Replace(",", ".")
        nyttvarav = Val(lapcount)
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        If literleft > literleftold Then
            ' Fuel rose since the last stored level, as after refuelling, so the lap averages
            ' restart and the new level becomes the reference.
            count2 = 0
            Label30.Text = "0"
            literavg = 0
            literleftold = literleft
            Label25.Text = "N/A"
            Label28.Text = "N/A"

        End If
        ' The lap count went backwards, as in a new session, so every fuel statistic and both
        ' references are cleared.
        If nyttvaravold > nyttvarav Then
            nyttvaravold = 0
            literleftold = 0
            count2 = 0
            literavg = 0
            literavglap = 0
            Label30.Text = "0"
            Label28.Text = "N/A"
        End If
        If nyttvarav > nyttvaravold Then
            nyttvaravold = nyttvarav
            ' When a new lap starts, fuel that has not dropped since the reference gives nothing
            ' to measure, so the statistics restart from the current level.
            If literleft >= literleftold Then

                count2 = 0
                Label30.Text = "0"
                literavg = 0
                literavglap = 0
                literleftold = literleft
                Label25.Text = "N/A"
                Label28.Text = "N/A"
                Label30.Text = "0"
            Else
                ' Fuel used over the lap just finished. For example, a reference of 50.0 and 47.5
                ' left gives 2.50.
                literavglap = literleftold - literleft
                Label25.Text = String.Format("{0:N2}", literavglap)

                ' The first measured lap only raises count2 from 0 to 1 and is left out of the
                ' average. With later laps of 2.4 and 2.6, the average reads 2.40 over 1 lap, then
                ' 2.50 over 2 laps. Label30 shows the laps counted.
                If count2 > 0 Then
                    literavg = literavg + (literleftold - literleft)
                    Label28.Text = String.Format("{0:N2}", literavg / count2)
                    Label30.Text = Val(count2)
                End If
                count2 = count2 + 1

                literleftold = literleft
            End If

        End If
        Label28.Text = Label28.Text.Replace(",", ".")
        Label25.Text = Label25.Text.Replace(",", ".")
        ' Estimated laps left is the remaining fuel divided by the last lap's use. For example, 30
        ' / 2.5 gives 12.0. The guard avoids dividing by zero before any lap is measured.
        If literavglap > 0 Then
            Label40.Text = String.Format("{0:N1}", literleft / literavglap)
        Else
            Label40.Text = "N/A"
        End If
        ' Shows fuel used since the last lap boundary, and only while the level is below the
        ' reference.
        If literleft < literleftold Then
            Label42.Text = String.Format("{0:N2}", literleftold - literleft)
        Else
            Label42.Text = "N/A"
        End If
        Label42.Text = Label42.Text.Replace(",", ".")
        Label40.Text = Label40.Text.Replace(",", ".")
        '@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@
        Label3.Text = String.Format("{0:0}", Val(MAXRPM))
        ' LIGHTS is rebuilt each call as a bit mask: 1, 2, 4 and 8 for the four flags or led
        ' fields, and 64 for the worm menu item. For example, flags 1 and 3 with the worm item
        ' give 1+4+64=69. ChrW sends this as a single character.
        LIGHTS = 0

        Dim gearval As Integer
        Dim externallight As Boolean
        Select GEAR
            ' Gears 1 to 6 take an RPM offset from their own text box, and any other gear value
            ' leaves gearval at 0. Text "X" for gears 4 to 6, and gear 7 in every case, set
            ' externallight, which skips both RPM shift stages.
            Case "1"
                gearval = Val(TextBox11.Text)
            Case "2"
                gearval = Val(TextBox12.Text)
            Case "3"
                gearval = Val(TextBox13.Text)
            Case "4"
                gearval = Val(TextBox14.Text)
                ' Val("X") is 0, so the offset is also zero here, but the flag below disables the
                ' RPM check anyway.
                If TextBox14.Text = "X" Then externallight = True
            Case "5"
                gearval = Val(TextBox15.Text)
                If TextBox15.Text = "X" Then externallight = True
            Case "6"
                gearval = Val(TextBox6.Text)
                If TextBox6.Text = "X" Then externallight = True
            Case "7"
                externallight = True
        End Select
        If externallight = False Then

            ' First shift stage. With TextBox3 empty, the limit is MAXRPM + gearval - 180, so 8000
            ' with an offset of 200 gives 8020. Otherwise it is TextBox3 + gearval, so 7800 with
            ' -100 gives 7700.
            If TextBox3.Text = "" Then
                If RPM > (MAXRPM + gearval - 180) Then
                    If CheckBox9.CheckState = CheckState.Checked Then shiftlights1 = True
                    If CheckBox8.CheckState = CheckState.Checked Then shiftlights2 = True ' set simbox shiftlights on highspeed
                    If CheckBox7.CheckState = CheckState.Checked Then shiftlights3 = True ' set simbox shiftlights on highspeed
                    If CheckBox19.CheckState = CheckState.Checked Then shiftledx = True ' set simbox shiftlights on highspeed
                End If
            Else
                Maxrpmset = Val(TextBox3.Text)
                If RPM > (Maxrpmset + gearval) Then
                    If CheckBox9.CheckState = CheckState.Checked Then shiftlights1 = True
                    If CheckBox8.CheckState = CheckState.Checked Then shiftlights2 = True ' set simbox shiftlights on highspeed
                    If CheckBox7.CheckState = CheckState.Checked Then shiftlights3 = True ' set simbox shiftlights on highspeed
                    If CheckBox19.CheckState = CheckState.Checked Then shiftledx = True ' set simbox shiftlights on highspeed
                End If

            End If
            ' Second shift stage, with no gear offset. The limit is MAXRPM - 180 or the TextBox5
            ' value. It has its own checkbox set but ORs into the same four flags as the first
            ' stage.
            If TextBox5.Text = "" Then
                If RPM > (MAXRPM - 180) Then
                    If CheckBox12.CheckState = CheckState.Checked Then shiftlights1 = True
                    If CheckBox11.CheckState = CheckState.Checked Then shiftlights2 = True ' set simbox shiftlights on highspeed
                    If CheckBox10.CheckState = CheckState.Checked Then shiftlights3 = True ' set simbox shiftlights on highspeed
                    If CheckBox20.CheckState = CheckState.Checked Then shiftledx = True ' set simbox shiftlights on highspeed
                End If
            Else
                If RPM > Val(TextBox5.Text) Then
                    If CheckBox12.CheckState = CheckState.Checked Then shiftlights1 = True
                    If CheckBox11.CheckState = CheckState.Checked Then shiftlights2 = True ' set simbox shiftlights on highspeed
                    If CheckBox10.CheckState = CheckState.Checked Then shiftlights3 = True ' set simbox shiftlights on highspeed
                    If CheckBox20.CheckState = CheckState.Checked Then shiftledx = True ' set simbox shiftlights on highspeed
                End If
            End If
        End If


        ' Pit state lights the chosen outputs steadily, because this check does not depend on
        ' Counton.
        If PIT = 1 Then
            Label5.Text = "Pits"
            If CheckBox6.CheckState = CheckState.Checked Then shiftlights1 = True
            If CheckBox5.CheckState = CheckState.Checked Then shiftlights2 = True
            If CheckBox4.CheckState = CheckState.Checked Then shiftlights3 = True
            If CheckBox17.CheckState = CheckState.Checked Then shiftledx = True
        Else
            Label5.Text = "-"
        End If


        If PITSLIM <> 0 Then
            Label11.Text = " ON"


            ' The limiter outputs are set only during the Counton phase, so they blink while
            ' PITSLIM is nonzero.
            If Counton = True Then
                If CheckBox1.CheckState = CheckState.Checked Then shiftlights1 = True
                If CheckBox2.CheckState = CheckState.Checked Then shiftlights2 = True
                If CheckBox3.CheckState = CheckState.Checked Then shiftlights3 = True
                If CheckBox18.CheckState = CheckState.Checked Then shiftledx = True
            End If
        Else
            Label11.Text = "OFF"

        End If

        If ign = 1 Then
            ' Ignition lights its chosen outputs steadily while ign is 1.
            If CheckBox15.CheckState = CheckState.Checked Then shiftlights1 = True
            If CheckBox14.CheckState = CheckState.Checked Then shiftlights2 = True
            If CheckBox13.CheckState = CheckState.Checked Then shiftlights3 = True
            If CheckBox16.CheckState = CheckState.Checked Then shiftledx = True
            Label37.Text = " ON"
        Else
            Label37.Text = "OFF"
        End If
        '//// Temp indicators/// start
        If WATEMP > Val(TextBox17.Text) And Counton = True Then

            ' Water temperature above the TextBox17 limit blinks with Counton. An empty box reads
            ' as 0, so any positive temperature then qualifies.
            If CheckBox28.CheckState = CheckState.Checked Then shiftlights1 = True

            If CheckBox27.CheckState = CheckState.Checked Then shiftlights2 = True ' set simbox shiftlights 

            If CheckBox26.CheckState = CheckState.Checked Then shiftlights3 = True ' set simbox shiftlights

            If CheckBox25.CheckState = CheckState.Checked Then shiftledx = True ' set simbox shiftlights
        End If
        If OLTEMP > Val(TextBox18.Text) And Counton = True Then

            ' Same blinking rule for oil temperature against TextBox18.
            If CheckBox32.CheckState = CheckState.Checked Then shiftlights1 = True

            If CheckBox31.CheckState = CheckState.Checked Then shiftlights2 = True ' set simbox shiftlights 

            If CheckBox30.CheckState = CheckState.Checked Then shiftlights3 = True ' set simbox shiftlights

            If CheckBox29.CheckState = CheckState.Checked Then shiftledx = True ' set simbox shiftlights
        End If
        '//// Fuel indicators/// start
        If literleft < Val(TextBox16.Text) And Counton = True Then

            ' Fuel below the TextBox16 level blinks its chosen outputs with Counton.
            If CheckBox24.CheckState = CheckState.Checked Then shiftlights1 = True

            If CheckBox23.CheckState = CheckState.Checked Then shiftlights2 = True ' set simbox shiftlights 

            If CheckBox22.CheckState = CheckState.Checked Then shiftlights3 = True ' set simbox shiftlights


            If CheckBox21.CheckState = CheckState.Checked Then shiftledx = True ' set simbox shiftlights
        End If
        '//// Fuel indicators/// end

        '///// shift 1 /////
        If shiftlights1 = True Or led1on = True Then LIGHTS = LIGHTS + 1
        '///// shift 1 /////'///// shift 2 /////
        If shiftlights2 = True Or led2on = True Then LIGHTS = LIGHTS + 2
        '///// shift 2 /////'///// shift 3 /////
        If shiftlights3 = True Or led3on = True Then LIGHTS = LIGHTS + 4
        '///// shift 3 /////'///// shift 4 /////
        If shiftledx = True Or led4on = True Then LIGHTS = LIGHTS + 8
        '///// shift 4 /////'///// shift 5 /////
        If WormOnToolStripMenuItem.Checked = True Then LIGHTS = LIGHTS + 64
        '///// shift 5 /////

        LIGHTSSET = ChrW(LIGHTS)
        '############################################
        Label1.Text = String.Format("{0:0}", Val(RPM))
        ' The gear is shifted up by one, so reverse (-1) is sent as 0 and neutral (0) as 1.
        GEARSET = Val(GEAR + 1)
        If GEAR > 0 Then Label4.Text = GEAR
        If GEAR = "0" Then Label4.Text = "-"
        If GEAR = "-1" Then Label4.Text = "R"
        ' The box is clamped so Chr always gets a code of at most 255, which fits one character of
        ' the frame.
        If Val(TextBox19.Text) > 254 Then TextBox19.Text = "255"
        neutralgear = Chr(Val(TextBox19.Text))
        If Val(TextBox20.Text) > 254 Then TextBox20.Text = "255"
        REVERSGEAR = Chr(Val(TextBox20.Text))
        ' fact divides the RPM gauge when MAXRPM exceeds the TextBox4 scale. RadioButton1 halves
        ' it. RadioButton2 scales in proportion, so 16500 against 11000 gives 1.5.
        fact = 1
        If MAXRPM > Val(TextBox4.Text) Then
            If RadioButton1.Checked = True Then fact = 2
            If RadioButton2.Checked = True Then fact = (MAXRPM / Val(TextBox4.Text))
        End If
        ' The RPM gauge is RPM / 100 times the scale percentage / 100 / fact. For example, 7500 at
        ' 100% with fact 1 gives 75, sent as "075". With fact 1.5 it gives 50, sent as "050".
        rpmGaugeCal = (RPM / 100)
        rpmGaugeCal = rpmGaugeCal * Scaleadju / 100 / fact
        rpmGauge = Val(rpmGaugeCal)
        rpmGauge = "000" + rpmGauge
        ' Left-padding with zeros and keeping the right three characters gives the frame a fixed
        ' three-character field.
        rpmGauge = Microsoft.VisualBasic.Right(rpmGauge, 3)

        ' SPEED is already in km/h from the conversion at the top.
        SPEEDKmh = SPEED
        Label13.Text = Val(SPEEDKmh)

        SpeGaugeCal = SPEEDKmh
        ' The speed gauge is km/h times the scale percentage / 100, then divided by 3. For
        ' example, 150 at 100% gives 50, sent as "050".
        SpeGaugeCal = SpeGaugeCal * SpeScaleadju / 100
        SpeGaugeCal = SpeGaugeCal / 3

        SpeGauge = Val(SpeGaugeCal)
        SpeGauge = "000" + SpeGauge
        SpeGauge = Microsoft.VisualBasic.Right(SpeGauge, 3)
        ' Each temperature goes out as one character whose code is the raw reading.
        OLTEMPSEND = Chr(OLTEMP)
        WATEMPSEND = Chr(WATEMP)

        ' The frame is "A", lights, gear, three RPM digits, three speed digits, reverse char,
        ' neutral char, water and oil temperature chars, then "0Q". The baud rate is set just
        ' before the write because the other interface shares this port at a different rate.
        ' Label15 reflects the settings, not whether the port is open.
        If SIMBOXON = "ON" And LannoroInterfaceToolStripMenuItem.Checked = True Then
            If comport.IsOpen = True Then
                comport.BaudRate = 38400
                comport.Write("A" + LIGHTSSET + GEARSET + rpmGauge + SpeGauge + REVERSGEAR + neutralgear + WATEMPSEND + OLTEMPSEND + "0Q")

            End If
            Label15.Text = "YES"
        Else
            Label15.Text = "NO"
        End If

        ' This interface sends only the lights character at 9600 baud. It also mirrors bit 1 on
        ' RTS and bit 2 on DTR, but only when LIGHTS is exactly 1, 2 or 3. Any higher bit, such as
        ' 64, drops both lines.
        If SimlightInterfaceToolStripMenuItem.Checked = True Then
            If comport.IsOpen = True Then
                comport.BaudRate = 9600
                comport.Write("A" + LIGHTSSET + "Q")
                If LIGHTS = 1 Or LIGHTS = 3 Then
                    comport.RtsEnable = True
                Else
                    comport.RtsEnable = False
                End If
                If LIGHTS = 2 Or LIGHTS = 3 Then
                    comport.DtrEnable = True
                Else
                    comport.DtrEnable = False
                End If
            End If

        End If


    End Sub


    ''' <summary>
    ''' Restores every saved setting into the controls, prepares the port and timer, then runs one
    ''' update so the labels are filled at once.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This lets code on other threads set control properties without the cross-thread check
        ' throwing.
        Control.CheckForIllegalCrossThreadCalls = False
        ' The port name falls back to COM1 when nothing was saved.
        COMSELE = GetSetting("Lannoro", "Myini", "COMPORT", "COM1")

        ' No default is given here, so the box stays empty until a port has been stored.
        ComboBox1.Text = GetSetting("Lannoro", "Myini", "COMPORT")

        Scaleadju = GetSetting("Lannoro", "Myini", "SCALE", "100")
        SpeScaleadju = GetSetting("Lannoro", "Myini", "SCALE2", "100")
        ' No default is given. An empty value leaves TextBox3 empty, which makes UpdateOutputs use
        ' the MAXRPM - 180 rule.
        RPMSAVE = GetSetting("Lannoro", "Myini", "MAXRPM")

        ' The saved "0" or "1" string converts to the CheckState enum, where 0 is Unchecked and 1
        ' is Checked.
        CheckBox1.CheckState = GetSetting("Lannoro", "Myini", "SPLSHLED", "1")
        CheckBox2.CheckState = GetSetting("Lannoro", "Myini", "SPLPILED", "0")

        TextBox3.Text = RPMSAVE
        TextBox4.Text = GetSetting("Lannoro", "Myini", "RPMSCALE", "11000")
        TextBox5.Text = GetSetting("Lannoro", "Myini", "MAXRPM2")

        ' These are per-gear offsets that UpdateOutputs adds to the first-stage shift limit. "X"
        ' in gears 4 to 6 turns that stage off.
        TextBox11.Text = GetSetting("Lannoro", "Myini", "GEARRPM1", "200")
        TextBox12.Text = GetSetting("Lannoro", "Myini", "GEARRPM2", "100")
        TextBox13.Text = GetSetting("Lannoro", "Myini", "GEARRPM3", "000")
        TextBox14.Text = GetSetting("Lannoro", "Myini", "GEARRPM4", "-100")
        TextBox15.Text = GetSetting("Lannoro", "Myini", "GEARRPM5", "-200")
        TextBox6.Text = GetSetting("Lannoro", "Myini", "GEARRPM6", "-100")


        TextBox1.Text = Scaleadju
        TextBox2.Text = SpeScaleadju

        ' The saved "TRUE" or "FALSE" text converts to Boolean on assignment.
        RadioButton1.Checked = GetSetting("Lannoro", "Myini", "button1", "TRUE")
        RadioButton2.Checked = GetSetting("Lannoro", "Myini", "button2", "FALSE")

        CheckBox1.CheckState = GetSetting("Lannoro", "Myini", "SPEDLIMRED", "0")
        CheckBox2.CheckState = GetSetting("Lannoro", "Myini", "SPEDLIMBLU", "0")
        CheckBox3.CheckState = GetSetting("Lannoro", "Myini", "SPEDLIMYEL", "1")
        CheckBox6.CheckState = GetSetting("Lannoro", "Myini", "PITRED", "0")
        CheckBox5.CheckState = GetSetting("Lannoro", "Myini", "PITBLU", "1")
        CheckBox4.CheckState = GetSetting("Lannoro", "Myini", "PITYEL", "0")
        CheckBox9.CheckState = GetSetting("Lannoro", "Myini", "SH1RED", "1")
        CheckBox8.CheckState = GetSetting("Lannoro", "Myini", "SH1BLU", "0")
        CheckBox7.CheckState = GetSetting("Lannoro", "Myini", "SH1YEL", "0")
        CheckBox12.CheckState = GetSetting("Lannoro", "Myini", "SH2RED", "0")
        CheckBox11.CheckState = GetSetting("Lannoro", "Myini", "SH2BLU", "0")
        CheckBox10.CheckState = GetSetting("Lannoro", "Myini", "SH2YEL", "0")
        CheckBox12.CheckState = GetSetting("Lannoro", "Myini", "SH2RED", "0")
        CheckBox11.CheckState = GetSetting("Lannoro", "Myini", "SH2BLU", "0")
        CheckBox10.CheckState = GetSetting("Lannoro", "Myini", "SH2YEL", "0")
        CheckBox15.CheckState = GetSetting("Lannoro", "Myini", "IGNRED", "0")
        CheckBox14.CheckState = GetSetting("Lannoro", "Myini", "IGNBLU", "0")
        CheckBox13.CheckState = GetSetting("Lannoro", "Myini", "IGNYEL", "0")

        CheckBox18.CheckState = GetSetting("Lannoro", "Myini", "SPEDLIMEXLED", "0")
        CheckBox17.CheckState = GetSetting("Lannoro", "Myini", "PITEXLED", "0")
        CheckBox16.CheckState = GetSetting("Lannoro", "Myini", "IGNEXLED", "0")
        CheckBox19.CheckState = GetSetting("Lannoro", "Myini", "SH1EXLED", "0")
        CheckBox20.CheckState = GetSetting("Lannoro", "Myini", "SH2EXLED", "0")

        CheckBox24.CheckState = GetSetting("Lannoro", "Myini", "FUELRED", "0")
        CheckBox23.CheckState = GetSetting("Lannoro", "Myini", "FUELBLU", "0")
        CheckBox22.CheckState = GetSetting("Lannoro", "Myini", "FUELYEL", "0")
        CheckBox21.CheckState = GetSetting("Lannoro", "Myini", "FUELEXLED", "0")
        CheckBox28.CheckState = GetSetting("Lannoro", "Myini", "TEMPRED", "0")
        CheckBox27.CheckState = GetSetting("Lannoro", "Myini", "TEMPBLU", "0")
        CheckBox26.CheckState = GetSetting("Lannoro", "Myini", "TEMPYEL", "0")
        CheckBox25.CheckState = GetSetting("Lannoro", "Myini", "TEMPEXLED", "0")
        CheckBox32.CheckState = GetSetting("Lannoro", "Myini", "TEMPORED", "0")
        CheckBox31.CheckState = GetSetting("Lannoro", "Myini", "TEMPOBLU", "0")
        CheckBox30.CheckState = GetSetting("Lannoro", "Myini", "TEMPOYEL", "0")
        CheckBox29.CheckState = GetSetting("Lannoro", "Myini", "TEMPOEXLED", "0")
        ' This item adds bit 64 to every lights byte while checked.
        WormOnToolStripMenuItem.Checked = GetSetting("Lannoro", "Myini", "WORMON", "True")

        ' These are the thresholds for the blinking fuel and temperature warnings.
        TextBox16.Text = GetSetting("Lannoro", "Myini", "LOWFUEL", "10")
        TextBox17.Text = GetSetting("Lannoro", "Myini", "WMAXTEMP", "101")
        TextBox18.Text = GetSetting("Lannoro", "Myini", "OMAXTEMP", "101")
        ' These codes become single characters in the frame through Chr, which is why
        ' UpdateOutputs clamps them to 255.
        TextBox19.Text = GetSetting("Lannoro", "Myini", "NGEARSIGN", "8")
        TextBox20.Text = GetSetting("Lannoro", "Myini", "RGEARSIGN", "24")

        ' These menu items choose which write paths in UpdateOutputs run.
        SimlightInterfaceToolStripMenuItem.Checked = GetSetting("Lannoro", "Myini", "SIMLIGHT", "FALSE")
        LannoroInterfaceToolStripMenuItem.Checked = GetSetting("Lannoro", "Myini", "LANNORO", "FALSE")
        LannoroLCDInterfaceToolStripMenuItem.Checked = GetSetting("Lannoro", "Myini", "SIMBOXLCD", "FALSE")

        Me.Text() = "SIMBOX Race 07 Connect Bye T.Lantelix Ver:D"

        ' ComboBox1 lists the serial port names present on this machine.
        For Each port As String In My.Computer.Ports.SerialPortNames
            ComboBox1.Items.Add(port)
        Next port


        ' The port only gets its name here. Writes in UpdateOutputs happen only while it is open.
        comport.PortName = COMSELE

        Label25.Text = "N/A"
        ' Timer3 is started with a one-second interval.
        Timer3.Interval = 1000

        Timer3.Enabled = True

        Panel2.Visible = True
        ' firsttime runs before the first update, and UpdateOutputs then fills the labels from
        ' whatever the shared fields hold.
        Call firsttime()
        Call UpdateOutputs()
    End Sub
End Class
