' Polls race data and drives a light box over a serial port, and picks, opens and probes that
' port. The mode menu handlers set their check marks and then call firsttime, which resizes the
' form, switches panels and opens comport at the mode's baud rate. In Lannoro mode firsttime sends
' a probe string and falls back to Findcom when the echo does not match. These routines share
' form-level state: comport, comerror, COMSELE, SIMBOXON, returndata and the ListBox1 port list.
' Timer3 copies values from the "$Race$" mapping and the game process and calls UpdateOutputs,
' Timer4 calls it while an LED test button is on, and Timer1 sends Simlight light codes; on
' closing, the port is closed and the form values are written with SaveSetting.
Imports System.IO.Ports
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and reads only the three mode menu check marks, so a caller must set
    ''' those before calling. Port errors in Simlight mode are reported in message boxes, while in
    ''' Lannoro mode they stay silent and lead to a port scan.
    ''' </summary>
    Private Sub firsttime()
        ' The LCD option is disabled first and re-enabled only when Lannoro mode is checked, so it
        ' cannot be chosen in Simlight mode.
        LannoroLCDInterfaceToolStripMenuItem.Enabled = False

        ' The LCD item can be checked only through its own click handler, which also checks
        ' Lannoro mode, so the 630-high layout appears only in Lannoro mode.
        If LannoroLCDInterfaceToolStripMenuItem.Checked = True Then
            Me.Size = New System.Drawing.Size(520, 630) 'simplicity behind forms expansion

        Else
            Me.Size = New System.Drawing.Size(520, 475) 'simplicity behind forms minimasizing

        End If

        If LannoroInterfaceToolStripMenuItem.Checked = True Then
            Panel1.Visible = True
            Panel2.Visible = False
            LannoroLCDInterfaceToolStripMenuItem.Enabled = True
        End If

        ' Simlight mode disables the Lannoro scaling inputs and shows Panel2. comerror is cleared
        ' first so a failure from an earlier call does not carry over.
        If SimlightInterfaceToolStripMenuItem.Checked = True Then
            TextBox2.Enabled = False
            TextBox1.Enabled = False
            TextBox4.Enabled = False
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False

            Panel1.Visible = False
            Panel2.Visible = True

            comerror = False
            comport.BaudRate = 9600
            Try
                ' Open is called only when the port is closed, because SerialPort.Open throws
                ' InvalidOperationException on a port that is already open.
                If Not comport.IsOpen Then comport.Open()
                If comport.IsOpen Then
                    comport.ReadTimeout = 1000
                Else
                    comport.Close()
                    msg = "COMPORT BUSY !"
                    style = MsgBoxStyle.OkOnly
                    title = "COMERROR"
                    response = MsgBox(msg, style, title)
                    comerror = True
                End If
            Catch ex As InvalidOperationException
                msg = "COMPORT FAULT !"
                style = MsgBoxStyle.OkOnly
                title = "COMERROR"
                response = MsgBox(msg, style, title)
                comerror = True
            Catch ex As UnauthorizedAccessException
                msg = "SELECTED COMPORT BUSY !"
                style = MsgBoxStyle.OkOnly
                title = "COMERROR"
                response = MsgBox(msg, style, title)
                comerror = True
            Catch ex As System.IO.IOException
                msg = "SELECTED COMPORT MISSING !"
                style = MsgBoxStyle.OkOnly
                title = "COMERROR"
                response = MsgBox(msg, style, title)
                comerror = True
                ListBox1.Items.Remove(COMSELE)
                Label17.Text = "N/A"
            End Try

        Else

            ' This branch only restores the controls and panels; the port itself is opened by the
            ' Lannoro block below when that mode is checked.
            TextBox2.Enabled = True
            TextBox1.Enabled = True
            TextBox4.Enabled = True
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True

            Panel1.Visible = True
            Panel2.Visible = False

        End If

        ' The Lannoro box uses 8 data bits, no parity, one stop bit and no handshake at 19200
        ' baud, while Simlight uses 9600.
        If LannoroInterfaceToolStripMenuItem.Checked = True Then
            comport.DataBits = 8
            comport.Parity = Parity.None
            comport.StopBits = StopBits.One
            comport.Handshake = Handshake.None
            comport.BaudRate = 19200
            comerror = False

            ' Unlike the Simlight block, these failures show no message; the scan in Findcom
            ' reports the final outcome.
            Try
                If Not comport.IsOpen Then comport.Open()
                If comport.IsOpen Then
                    comport.ReadTimeout = 1000
                Else
                    comport.Close()
                    comerror = True
                End If

            Catch ex As InvalidOperationException
                comport.Close()
                comerror = True
            Catch ex As UnauthorizedAccessException
                comport.Close()
                comerror = True
            Catch ex As System.IO.IOException
                comport.Close()
                comerror = True
            End Try

            ' The probe runs only when the port is open; any open failure or wrong echo falls
            ' through to the full port scan below.
            If comerror <> True Then
                ' The box counts as present only when everything read after one second equals this
                ' 15-character string exactly. A partial reply, no reply, or the string arriving
                ' twice fails the comparison and sets comerror.
                comport.Write("A0100000000000Q")
                Timecom = 0
                Dim waited As Stopwatch = Stopwatch.StartNew()
                ' The wait is a busy loop that runs until the stopwatch passes 1000 ms, so no
                ' other form event is handled during that second.
                Do
                    Timecom = Timecom + 1
                    Dim DUMMY As String
                    DUMMY = Timecom
                Loop While waited.ElapsedMilliseconds < 1000    'wait 1 sec
                ' ReadExisting returns only the bytes already buffered and does not wait. Nothing
                ' is read before the write here, so bytes left over from earlier traffic end up in
                ' the comparison.
                returndata = comport.ReadExisting
                If returndata = "A0100000000000Q" Then
                    Label17.Text = "LANNORO 2 On Line."
                    SIMBOXON = "ON"
                Else
                    comerror = True
                End If
            End If
            ' Findcom runs both when the port could not be opened and when the echo was wrong, and
            ' it may change comport.PortName and COMSELE.
            If comerror = True Then
                Call Findcom()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the LCD item here means firsttime picks the 475-high layout.
    ''' </summary>
    Private Sub SimlightInterfaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimlightInterfaceToolStripMenuItem.Click
        SimlightInterfaceToolStripMenuItem.Checked = True
        LannoroInterfaceToolStripMenuItem.Checked = False
        LannoroLCDInterfaceToolStripMenuItem.Checked = False
        Call firsttime()
    End Sub

    ''' <summary>
    ''' The LCD check mark is left as it was; firsttime then enables the LCD item because Lannoro
    ''' mode is checked.
    ''' </summary>
    Private Sub LannoroInterfaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LannoroInterfaceToolStripMenuItem.Click
        SimlightInterfaceToolStripMenuItem.Checked = False
        LannoroInterfaceToolStripMenuItem.Checked = True
        Call firsttime()
    End Sub

    ''' <summary>
    ''' firsttime is not called here, so the port, the panels and the enabled controls stay as the
    ''' last mode click left them.
    ''' </summary>
    Private Sub LannoroLCDInterfaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LannoroLCDInterfaceToolStripMenuItem.Click
        ' This only toggles the LCD option and the form size; checking it also forces Lannoro mode
        ' on and Simlight off.
        If LannoroLCDInterfaceToolStripMenuItem.Checked = False Then
            LannoroLCDInterfaceToolStripMenuItem.Checked = True
            SimlightInterfaceToolStripMenuItem.Checked = False
            LannoroInterfaceToolStripMenuItem.Checked = True
            Me.Size = New System.Drawing.Size(520, 630) 'simplicity behind forms expansion
        Else
            LannoroLCDInterfaceToolStripMenuItem.Checked = False
            Me.Size = New System.Drawing.Size(520, 475)  'simplicity behind forms minimasizing
        End If
    End Sub

    ''' <summary>
    ''' comerror ends as True on every path, whether the close succeeded or raised one of the three
    ''' caught exceptions, and the settings below are saved in each case.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closing
        Try
            If comport.IsOpen Then
                comport.Close()
            End If
            comerror = True
        Catch ex As InvalidOperationException
            comport.Close()
            comerror = True
        Catch ex As UnauthorizedAccessException
            comport.Close()
            comerror = True
        Catch ex As System.IO.IOException
            comport.Close()
            comerror = True
        End Try
        ' Every value is stored under the Lannoro/Myini keys; renaming a key here without changing
        ' the loader loses the saved value.
        SaveSetting("Lannoro", "Myini", "SCALE", TextBox1.Text)
        SaveSetting("Lannoro", "Myini", "SCALE2", TextBox2.Text)
        SaveSetting("Lannoro", "Myini", "MAXRPM", TextBox3.Text)
        SaveSetting("Lannoro", "Myini", "RPMSCALE", TextBox4.Text)
        SaveSetting("Lannoro", "Myini", "MAXRPM2", TextBox5.Text)
        ' A CheckState is passed as its numeric text, so Unchecked, Checked and Indeterminate are
        ' stored as 0, 1 and 2. Control numbers do not follow key order: the PIT, SH1, SH2 and IGN
        ' keys take their checkboxes in descending order, so PITRED comes from CheckBox6.
        SaveSetting("Lannoro", "Myini", "SPEDLIMRED", CheckBox1.CheckState)
        SaveSetting("Lannoro", "Myini", "SPEDLIMBLU", CheckBox2.CheckState)
        SaveSetting("Lannoro", "Myini", "SPEDLIMYEL", CheckBox3.CheckState)
        SaveSetting("Lannoro", "Myini", "PITRED", CheckBox6.CheckState)
        SaveSetting("Lannoro", "Myini", "PITBLU", CheckBox5.CheckState)
        SaveSetting("Lannoro", "Myini", "PITYEL", CheckBox4.CheckState)
        SaveSetting("Lannoro", "Myini", "SH1RED", CheckBox9.CheckState)
        SaveSetting("Lannoro", "Myini", "SH1BLU", CheckBox8.CheckState)
        SaveSetting("Lannoro", "Myini", "SH1YEL", CheckBox7.CheckState)
        SaveSetting("Lannoro", "Myini", "SH2RED", CheckBox12.CheckState)
        SaveSetting("Lannoro", "Myini", "SH2BLU", CheckBox11.CheckState)
        SaveSetting("Lannoro", "Myini", "SH2YEL", CheckBox10.CheckState)
        SaveSetting("Lannoro", "Myini", "IGNRED", CheckBox15.CheckState)
        SaveSetting("Lannoro", "Myini", "IGNBLU", CheckBox14.CheckState)
        SaveSetting("Lannoro", "Myini", "IGNYEL", CheckBox13.CheckState)
        ' GEARRPM6 is read from TextBox6 rather than continuing the TextBox11 to TextBox15 run, so
        ' each key has to stay paired with its control when edited.
        SaveSetting("Lannoro", "Myini", "GEARRPM1", TextBox11.Text)
        SaveSetting("Lannoro", "Myini", "GEARRPM2", TextBox12.Text)
        SaveSetting("Lannoro", "Myini", "GEARRPM3", TextBox13.Text)
        SaveSetting("Lannoro", "Myini", "GEARRPM4", TextBox14.Text)
        SaveSetting("Lannoro", "Myini", "GEARRPM5", TextBox15.Text)
        SaveSetting("Lannoro", "Myini", "GEARRPM6", TextBox6.Text)

        ' Booleans are stored as the text True or False.
        SaveSetting("Lannoro", "Myini", "button1", RadioButton1.Checked)
        SaveSetting("Lannoro", "Myini", "button2", RadioButton2.Checked)

        SaveSetting("Lannoro", "Myini", "SIMLIGHT", SimlightInterfaceToolStripMenuItem.Checked)
        SaveSetting("Lannoro", "Myini", "LANNORO", LannoroInterfaceToolStripMenuItem.Checked)
        SaveSetting("Lannoro", "Myini", "SIMBOXLCD", LannoroLCDInterfaceToolStripMenuItem.Checked)
        ' COMSELE holds the last port assigned by Findcom or ComboBox1. After a scan that found
        ' nothing, that is the last port tried.
        SaveSetting("Lannoro", "Myini", "COMPORT", COMSELE)
        SaveSetting("Lannoro", "Myini", "SPEDLIMEXLED", CheckBox18.CheckState)
        SaveSetting("Lannoro", "Myini", "PITEXLED", CheckBox17.CheckState)
        SaveSetting("Lannoro", "Myini", "IGNEXLED", CheckBox16.CheckState)
        SaveSetting("Lannoro", "Myini", "SH1EXLED", CheckBox19.CheckState)
        SaveSetting("Lannoro", "Myini", "SH2EXLED", CheckBox20.CheckState)
        SaveSetting("Lannoro", "Myini", "FUELRED", CheckBox24.CheckState)
        SaveSetting("Lannoro", "Myini", "FUELBLU", CheckBox23.CheckState)
        SaveSetting("Lannoro", "Myini", "FUELYEL", CheckBox22.CheckState)
        SaveSetting("Lannoro", "Myini", "FUELEXLED", CheckBox21.CheckState)
        SaveSetting("Lannoro", "Myini", "TEMPRED", CheckBox28.CheckState)
        SaveSetting("Lannoro", "Myini", "TEMPBLU", CheckBox27.CheckState)
        SaveSetting("Lannoro", "Myini", "TEMPYEL", CheckBox26.CheckState)
        SaveSetting("Lannoro", "Myini", "TEMPEXLED", CheckBox25.CheckState)
        SaveSetting("Lannoro", "Myini", "TEMPORED", CheckBox32.CheckState)
        SaveSetting("Lannoro", "Myini", "TEMPOBLU", CheckBox31.CheckState)
        SaveSetting("Lannoro", "Myini", "TEMPOYEL", CheckBox30.CheckState)
        SaveSetting("Lannoro", "Myini", "TEMPOEXLED", CheckBox29.CheckState)
        SaveSetting("Lannoro", "Myini", "WORMON", WormOnToolStripMenuItem.Checked)
        SaveSetting("Lannoro", "Myini", "LOWFUEL", TextBox16.Text)
        SaveSetting("Lannoro", "Myini", "WMAXTEMP", TextBox17.Text)
        SaveSetting("Lannoro", "Myini", "OMAXTEMP", TextBox18.Text)
        SaveSetting("Lannoro", "Myini", "NGEARSIGN", TextBox19.Text)
        SaveSetting("Lannoro", "Myini", "RGEARSIGN", TextBox20.Text)


    End Sub

    ''' <summary>
    ''' Rebuilds ListBox1 from the system's serial port names and tries them in list order. The
    ''' first port that echoes the probe wins, and the sub returns with that port left open. For
    ''' example, with COM1 and COM3, a failed open on COM1 moves nextpos to 1, and if COM3 echoes,
    ''' Label17 shows online and the sub exits. If every port fails, the port is closed and a
    ''' message box appears.
    ''' </summary>
    Private Sub Findcom()
        Dim port As String
        ListBox1.Items.Clear()
        For Each port In My.Computer.Ports.SerialPortNames
            ListBox1.Items.Add(port)

        Next
        If comport.IsOpen Then
            comport.Close()
        End If
        nextpos = 0
        ' endpos comes from a second read of SerialPortNames and is the bound for indexing
        ' ListBox1 by nextpos.
        endpos = My.Computer.Ports.SerialPortNames.Count
        If endpos = 0 Then
            msg = "COMPORT MISSING !"
            style = MsgBoxStyle.OkOnly
            title = "COMPORT"
            response = MsgBox(msg, style, title)
        Else
            ' The zero-port case is handled above, so this post-tested loop runs only when there
            ' is at least one name to try.
            Do
                comerror = False
                COMSELE = ListBox1.Items(nextpos)
                comport.PortName = COMSELE
                Try
                    comport.Open()
                    If comport.IsOpen Then
                        comport.ReadTimeout = 1000
                    Else
                        comport.Close()
                        comerror = True
                    End If
                Catch ex As InvalidOperationException
                    comport.Close()
                    comerror = True
                Catch ex As UnauthorizedAccessException
                    comport.Close()
                    comerror = True
                Catch ex As System.IO.IOException
                    comport.Close()
                    comerror = True
                End Try

                If comerror <> True Then
                    Timecom = 0
                    ' Reading before the write discards any stale bytes, so the comparison below
                    ' sees only what arrived after the probe.
                    returndata = comport.ReadExisting
                    comport.Write("A0100000000000Q")
                    Dim waited As Stopwatch = Stopwatch.StartNew()
                    Do
                        Timecom = Timecom + 1
                        DUMMY = Timecom
                    Loop While waited.ElapsedMilliseconds < 1000    'wait 1 sec
                    returndata = comport.ReadExisting
                    If returndata = "A0100000000000Q" Then
                        Label17.Text = "LANNORO Online"
                        SIMBOXON = "ON"
                        ' Leaving here keeps comport open on the port that answered, with COMSELE
                        ' naming it.
                        Exit Sub
                    Else
                        comerror = True
                    End If
                End If

                ' The port must be closed before the next pass, because SerialPort throws
                ' InvalidOperationException when PortName is set on an open port.
                If comport.IsOpen Then
                    comport.Close()
                End If
                nextpos = nextpos + 1
            Loop While endpos > nextpos
            ' Reached only after every listed port has failed to open or to echo.
            msg = "NO LANNORO FOUND !"
            style = MsgBoxStyle.OkOnly
            title = "LANNORO MISSING"
            response = MsgBox(msg, style, title)
        End If

    End Sub


    ''' <summary>
    ''' Switches to the port picked in ComboBox1 without sending the probe. Close errors are ignored
    ''' so the new PortName can still be assigned, and comerror is only set here when an open fails.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If comport.IsOpen Then
            Try
                comport.Close()
            Catch ex As InvalidOperationException
            Catch ex As UnauthorizedAccessException
            Catch ex As System.IO.IOException
            End Try
        End If
        COMSELE = ComboBox1.SelectedItem
        ComboBox1.Text = COMSELE
        comport.PortName = COMSELE
        Try
            comport.Open()
            If comport.IsOpen Then
                comport.ReadTimeout = 1000
            Else
                comport.Close()
                msg = "COMPORT BUSY !"
                style = MsgBoxStyle.OkOnly
                title = "COMERROR"
                response = MsgBox(msg, style, title)
                comerror = True
            End If
        Catch ex As InvalidOperationException
            msg = "COMPORT FAULT !"
            style = MsgBoxStyle.OkOnly
            title = "COMERROR"
            response = MsgBox(msg, style, title)
            comerror = True
        Catch ex As UnauthorizedAccessException
            msg = "SELECTED COMPORT BUSY !"
            style = MsgBoxStyle.OkOnly
            title = "COMERROR"
            response = MsgBox(msg, style, title)
            comerror = True
        Catch ex As System.IO.IOException
            msg = "SELECTED COMPORT MISSING !"
            style = MsgBoxStyle.OkOnly
            title = "COMERROR"
            response = MsgBox(msg, style, title)
            comerror = True
            ListBox1.Items.Remove(COMSELE)
            Label17.Text = "N/A"

        End Try


    End Sub

    ''' <summary>
    ''' Each LED button toggles its own flag. Turning one on starts Timer4, which calls
    ''' UpdateOutputs on every tick, and clears the WormOn check mark.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If led1on = False Then
            led1on = True
            Timer4.Enabled = True
            Button2.BackColor = Color.Green
            WormOnToolStripMenuItem.Checked = False
        Else
            ' Timer4 is shared by all three LED buttons, so switching any one off stops it for
            ' all, and UpdateOutputs is then called once to refresh the state.
            Timer4.Enabled = False
            led1on = False
            Button2.BackColor = SystemColors.Control
            Call UpdateOutputs()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If led2on = False Then
            led2on = True
            Timer4.Enabled = True
            Button3.BackColor = Color.Green
            WormOnToolStripMenuItem.Checked = False
        Else
            Timer4.Enabled = False
            led2on = False
            Button3.BackColor = SystemColors.Control
            Call UpdateOutputs()
        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If led3on = False Then
            led3on = True
            Timer4.Enabled = True
            Button4.BackColor = Color.Green
            WormOnToolStripMenuItem.Checked = False
        Else
            Timer4.Enabled = False
            led3on = False
            Button4.BackColor = SystemColors.Control
            Call UpdateOutputs()
        End If

    End Sub

    ''' <summary>
    ''' TIMERCOUNT counts ticks in every mode, but codes are sent only in Simlight mode. On the
    ''' tenth tick LIGHTS is set to 0 and the timer stops, and that zero code is still sent during
    ''' the same tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        TIMERCOUNT = TIMERCOUNT + 1
        If SimlightInterfaceToolStripMenuItem.Checked = True Then
            If TIMERCOUNT = 10 Then
                LIGHTS = 0
                Timer1.Enabled = False

            End If
            LIGHTSSET = Val(LIGHTS)
            If comport.IsOpen Then
                comport.BaudRate = 9600
                ' For example, LIGHTS 3 is sent as A3Q and sets both lines. Code 1 sets only RTS,
                ' code 2 only DTR, and 0 clears both, so the two lines mirror the code's low two
                ' bits.
                comport.Write("A" & LIGHTSSET & "Q")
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
    ''' Toggles the check mark only. The state is saved on close, and any LED button that is
    ''' switched on clears it.
    ''' </summary>
    Private Sub WormOnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WormOnToolStripMenuItem.Click
        If WormOnToolStripMenuItem.Checked = False Then
            WormOnToolStripMenuItem.Checked = True
        Else
            WormOnToolStripMenuItem.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the named mapping on each tick and copies one SLOTSTRUCT out of it. The view and
    ''' handle are released right after the copy, so the fields are read from the managed copy. The
    ''' interval is 120 ms while the data is valid and 2000 ms otherwise, so the program polls fast
    ''' only while the game is running.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim MAPPEDname As String = "$Race$"
        Dim DefaultAccess As Integer = 2
        Dim DefaultInherit As Integer = -1
        Globaladress = OpenFileMappingA(DefaultAccess, DefaultInherit, MAPPEDname)
        Dim temporary As New SLOTSTRUCT

        If Globaladress <> 0 Then
            inputmmf = MapViewOfFile(Globaladress, DefaultAccess, 0, 0, 0)
            temporary = Marshal.PtrToStructure(inputmmf, GetType(SLOTSTRUCT))
            UnmapViewOfFile(inputmmf)
            CloseHandle(Globaladress)

            ' The slotstarted35 field being zero or above is the sole test for valid data. A
            ' negative value is handled the same way as a missing mapping.
            If temporary.slotstarted35 >= 0 Then
                RPM = temporary.slotstarted6
                MAXRPM = temporary.slotstarted7
                GEAR = temporary.slotstarted22
                SPEED = temporary.slotstarted14
                literleft = temporary.slotstarted9
                WATEMP = temporary.slotstarted11
                OLTEMP = temporary.slotstarted12
                lapcount = temporary.slotstarted16
                Timer3.Interval = 120
                Label32.Text = "Race 07 OnLine"
                setonce = True
                ' Only the first process with this name is read.
                myProcesses = Process.GetProcessesByName("Race_Steam")
                If myProcesses.Length = 0 Then
                    Exit Sub
                End If
                ' If the process is missing or cannot be opened, the tick ends before UpdateOutputs is
                ' called, so the lights are not refreshed even though the shared-memory values
                ' above were updated.
                processHandle = OpenProcess(PROCESS_ALL_ACCESS, False, myProcesses(0).Id)
                If processHandle = IntPtr.Zero Then
                    Exit Sub
                End If

                ' Each read copies 4 bytes. The slot value is multiplied by 33672 and added to two
                ' fixed base addresses; for example, slot 2 adds 67344, so PIT is read at
                ' 10654932.
                ReadProcessMemory(processHandle, 14121418, ign, 4, 0)
                ReadProcessMemory(processHandle, 10558288, slot, 4, 0)
                slot = slot * 33672
                ReadProcessMemory(processHandle, 10587588 + slot, PIT, 4, 0)
                ReadProcessMemory(processHandle, 10574752 + slot, PITSLIM, 4, 0)
                ' The process handle is closed before UpdateOutputs, so a handle opened on one
                ' tick is never reused on the next.
                CloseHandle(processHandle)

                Call UpdateOutputs()
            Else
                Timer3.Interval = 2000
                Label32.Text = "Race 07 OffLine"
                Exit Sub
            End If
        Else
            Timer3.Interval = 2000
            Label32.Text = "Race 07 OffLine"
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Runs only while an LED test button has Timer4 enabled, so outputs keep refreshing even when
    ''' Timer3 finds no race data.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Call UpdateOutputs()
    End Sub

End Class
