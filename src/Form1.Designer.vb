<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New MenuStrip()
        Me.InterfaceToolStripMenuItem = New ToolStripMenuItem()
        Me.SimlightInterfaceToolStripMenuItem = New ToolStripMenuItem()
        Me.LannoroInterfaceToolStripMenuItem = New ToolStripMenuItem()
        Me.LannoroLCDInterfaceToolStripMenuItem = New ToolStripMenuItem()
        Me.WormOnToolStripMenuItem = New ToolStripMenuItem()
        Me.Panel1 = New Panel()
        Me.Panel2 = New Panel()
        Me.Button2 = New Button()
        Me.Button3 = New Button()
        Me.Button4 = New Button()
        Me.CheckBox1 = New CheckBox()
        Me.CheckBox2 = New CheckBox()
        Me.CheckBox3 = New CheckBox()
        Me.CheckBox4 = New CheckBox()
        Me.CheckBox5 = New CheckBox()
        Me.CheckBox6 = New CheckBox()
        Me.CheckBox7 = New CheckBox()
        Me.CheckBox8 = New CheckBox()
        Me.CheckBox9 = New CheckBox()
        Me.CheckBox10 = New CheckBox()
        Me.CheckBox11 = New CheckBox()
        Me.CheckBox12 = New CheckBox()
        Me.CheckBox13 = New CheckBox()
        Me.CheckBox14 = New CheckBox()
        Me.CheckBox15 = New CheckBox()
        Me.CheckBox16 = New CheckBox()
        Me.CheckBox17 = New CheckBox()
        Me.CheckBox18 = New CheckBox()
        Me.CheckBox19 = New CheckBox()
        Me.CheckBox20 = New CheckBox()
        Me.CheckBox21 = New CheckBox()
        Me.CheckBox22 = New CheckBox()
        Me.CheckBox23 = New CheckBox()
        Me.CheckBox24 = New CheckBox()
        Me.CheckBox25 = New CheckBox()
        Me.CheckBox26 = New CheckBox()
        Me.CheckBox27 = New CheckBox()
        Me.CheckBox28 = New CheckBox()
        Me.CheckBox29 = New CheckBox()
        Me.CheckBox30 = New CheckBox()
        Me.CheckBox31 = New CheckBox()
        Me.CheckBox32 = New CheckBox()
        Me.ComboBox1 = New ComboBox()
        Me.Label1 = New Label()
        Me.Label2 = New Label()
        Me.Label3 = New Label()
        Me.Label4 = New Label()
        Me.Label5 = New Label()
        Me.Label6 = New Label()
        Me.Label7 = New Label()
        Me.Label8 = New Label()
        Me.Label9 = New Label()
        Me.Label10 = New Label()
        Me.Label11 = New Label()
        Me.Label12 = New Label()
        Me.Label13 = New Label()
        Me.Label14 = New Label()
        Me.Label15 = New Label()
        Me.Label16 = New Label()
        Me.Label17 = New Label()
        Me.Label18 = New Label()
        Me.Label19 = New Label()
        Me.Label20 = New Label()
        Me.Label21 = New Label()
        Me.Label22 = New Label()
        Me.Label23 = New Label()
        Me.Label24 = New Label()
        Me.Label25 = New Label()
        Me.Label26 = New Label()
        Me.Label27 = New Label()
        Me.Label28 = New Label()
        Me.Label29 = New Label()
        Me.Label30 = New Label()
        Me.Label31 = New Label()
        Me.Label32 = New Label()
        Me.Label33 = New Label()
        Me.Label34 = New Label()
        Me.Label35 = New Label()
        Me.Label36 = New Label()
        Me.Label37 = New Label()
        Me.Label38 = New Label()
        Me.Label39 = New Label()
        Me.Label40 = New Label()
        Me.Label41 = New Label()
        Me.Label42 = New Label()
        Me.Label43 = New Label()
        Me.Label44 = New Label()
        Me.Label45 = New Label()
        Me.Label46 = New Label()
        Me.Label47 = New Label()
        Me.Label48 = New Label()
        Me.Label49 = New Label()
        Me.Label50 = New Label()
        Me.Label51 = New Label()
        Me.Label52 = New Label()
        Me.ListBox1 = New ListBox()
        Me.RadioButton1 = New RadioButton()
        Me.RadioButton2 = New RadioButton()
        Me.TextBox1 = New TextBox()
        Me.TextBox2 = New TextBox()
        Me.TextBox3 = New TextBox()
        Me.TextBox4 = New TextBox()
        Me.TextBox5 = New TextBox()
        Me.TextBox6 = New TextBox()
        Me.TextBox11 = New TextBox()
        Me.TextBox12 = New TextBox()
        Me.TextBox13 = New TextBox()
        Me.TextBox14 = New TextBox()
        Me.TextBox15 = New TextBox()
        Me.TextBox16 = New TextBox()
        Me.TextBox17 = New TextBox()
        Me.TextBox18 = New TextBox()
        Me.TextBox19 = New TextBox()
        Me.TextBox20 = New TextBox()
        Me.Timer1 = New Timer(Me.components)
        Me.Timer3 = New Timer(Me.components)
        Me.Timer4 = New Timer(Me.components)
        Me.comport = New System.IO.Ports.SerialPort(Me.components)
        Me.SuspendLayout()
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.InterfaceToolStripMenuItem, Me.WormOnToolStripMenuItem})
        Me.MenuStrip1.Location = New Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.InterfaceToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.SimlightInterfaceToolStripMenuItem, Me.LannoroInterfaceToolStripMenuItem, Me.LannoroLCDInterfaceToolStripMenuItem})
        Me.InterfaceToolStripMenuItem.Text = "Interface"
        Me.SimlightInterfaceToolStripMenuItem.Text = "Simlight"
        Me.LannoroInterfaceToolStripMenuItem.Text = "Lannoro"
        Me.LannoroLCDInterfaceToolStripMenuItem.Text = "Lannoro LCD"
        Me.WormOnToolStripMenuItem.Text = "Worm on"
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label45)
        Me.Panel1.Controls.Add(Me.Label46)
        Me.Panel1.Controls.Add(Me.Label47)
        Me.Panel1.Controls.Add(Me.Label48)
        Me.Panel1.Controls.Add(Me.Label49)
        Me.Panel1.Controls.Add(Me.Label50)
        Me.Panel1.Controls.Add(Me.Label51)
        Me.Panel1.Controls.Add(Me.ListBox1)
        Me.Panel1.Controls.Add(Me.RadioButton1)
        Me.Panel1.Controls.Add(Me.RadioButton2)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.TextBox19)
        Me.Panel1.Controls.Add(Me.TextBox20)
        Me.Panel1.Location = New Point(8, 310)
        Me.Panel1.Size = New Size(490, 115)
        Me.Panel2.Controls.Add(Me.Label52)
        Me.Panel2.Location = New Point(8, 310)
        Me.Panel2.Size = New Size(490, 115)
        Me.Button2.Location = New Point(230, 280)
        Me.Button2.Size = New Size(80, 23)
        Me.Button2.Text = "LED 1 test"
        Me.Button3.Location = New Point(318, 280)
        Me.Button3.Size = New Size(80, 23)
        Me.Button3.Text = "LED 2 test"
        Me.Button4.Location = New Point(406, 280)
        Me.Button4.Size = New Size(80, 23)
        Me.Button4.Text = "LED 3 test"
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New Point(322, 50)
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New Point(354, 50)
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New Point(386, 50)
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New Point(386, 72)
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New Point(354, 72)
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New Point(322, 72)
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New Point(386, 94)
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New Point(354, 94)
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New Point(322, 94)
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New Point(386, 116)
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New Point(354, 116)
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Location = New Point(322, 116)
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New Point(386, 138)
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New Point(354, 138)
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Location = New Point(322, 138)
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Location = New Point(418, 138)
        Me.CheckBox17.AutoSize = True
        Me.CheckBox17.Location = New Point(418, 72)
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.Location = New Point(418, 50)
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Location = New Point(418, 94)
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.Location = New Point(418, 116)
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.Location = New Point(418, 160)
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.Location = New Point(386, 160)
        Me.CheckBox23.AutoSize = True
        Me.CheckBox23.Location = New Point(354, 160)
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.Location = New Point(322, 160)
        Me.CheckBox25.AutoSize = True
        Me.CheckBox25.Location = New Point(418, 182)
        Me.CheckBox26.AutoSize = True
        Me.CheckBox26.Location = New Point(386, 182)
        Me.CheckBox27.AutoSize = True
        Me.CheckBox27.Location = New Point(354, 182)
        Me.CheckBox28.AutoSize = True
        Me.CheckBox28.Location = New Point(322, 182)
        Me.CheckBox29.AutoSize = True
        Me.CheckBox29.Location = New Point(418, 204)
        Me.CheckBox30.AutoSize = True
        Me.CheckBox30.Location = New Point(386, 204)
        Me.CheckBox31.AutoSize = True
        Me.CheckBox31.Location = New Point(354, 204)
        Me.CheckBox32.AutoSize = True
        Me.CheckBox32.Location = New Point(322, 204)
        Me.ComboBox1.Location = New Point(60, 282)
        Me.ComboBox1.Size = New Size(140, 21)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New Point(150, 50)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New Point(12, 50)
        Me.Label2.Text = "RPM"
        Me.Label3.AutoSize = True
        Me.Label3.Location = New Point(150, 67)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New Point(150, 84)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New Point(150, 118)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New Point(12, 67)
        Me.Label6.Text = "Max RPM"
        Me.Label7.AutoSize = True
        Me.Label7.Location = New Point(12, 84)
        Me.Label7.Text = "Gear"
        Me.Label8.AutoSize = True
        Me.Label8.Location = New Point(12, 101)
        Me.Label8.Text = "Speed km/h"
        Me.Label9.AutoSize = True
        Me.Label9.Location = New Point(12, 118)
        Me.Label9.Text = "Pits"
        Me.Label10.AutoSize = True
        Me.Label10.Location = New Point(12, 135)
        Me.Label10.Text = "Pit limiter"
        Me.Label11.AutoSize = True
        Me.Label11.Location = New Point(150, 135)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New Point(12, 152)
        Me.Label12.Text = "Ignition"
        Me.Label13.AutoSize = True
        Me.Label13.Location = New Point(150, 101)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New Point(12, 169)
        Me.Label14.Text = "Fuel left"
        Me.Label15.AutoSize = True
        Me.Label15.Location = New Point(135, 26)
        Me.Label16.AutoSize = True
        Me.Label16.Location = New Point(12, 186)
        Me.Label16.Text = "Fuel last lap"
        Me.Label17.AutoSize = True
        Me.Label17.Location = New Point(4, 4)
        Me.Label18.AutoSize = True
        Me.Label18.Location = New Point(12, 203)
        Me.Label18.Text = "Fuel average per lap"
        Me.Label19.AutoSize = True
        Me.Label19.Location = New Point(150, 169)
        Me.Label20.AutoSize = True
        Me.Label20.Location = New Point(12, 220)
        Me.Label20.Text = "Laps counted"
        Me.Label21.AutoSize = True
        Me.Label21.Location = New Point(12, 237)
        Me.Label21.Text = "Laps of fuel left"
        Me.Label22.AutoSize = True
        Me.Label22.Location = New Point(12, 254)
        Me.Label22.Text = "Fuel this lap"
        Me.Label23.AutoSize = True
        Me.Label23.Location = New Point(318, 30)
        Me.Label23.Text = "Red"
        Me.Label24.AutoSize = True
        Me.Label24.Location = New Point(350, 30)
        Me.Label24.Text = "Blue"
        Me.Label25.AutoSize = True
        Me.Label25.Location = New Point(150, 186)
        Me.Label26.AutoSize = True
        Me.Label26.Location = New Point(378, 30)
        Me.Label26.Text = "Yellow"
        Me.Label27.AutoSize = True
        Me.Label27.Location = New Point(416, 30)
        Me.Label27.Text = "LED"
        Me.Label28.AutoSize = True
        Me.Label28.Location = New Point(150, 203)
        Me.Label29.AutoSize = True
        Me.Label29.Location = New Point(448, 30)
        Me.Label29.Text = "Value"
        Me.Label30.AutoSize = True
        Me.Label30.Location = New Point(150, 220)
        Me.Label31.AutoSize = True
        Me.Label31.Location = New Point(230, 50)
        Me.Label31.Text = "Pit limiter"
        Me.Label32.AutoSize = True
        Me.Label32.Location = New Point(12, 30)
        Me.Label33.AutoSize = True
        Me.Label33.Location = New Point(230, 72)
        Me.Label33.Text = "Pits"
        Me.Label34.AutoSize = True
        Me.Label34.Location = New Point(230, 94)
        Me.Label34.Text = "Shift stage 1"
        Me.Label35.AutoSize = True
        Me.Label35.Location = New Point(230, 116)
        Me.Label35.Text = "Shift stage 2"
        Me.Label36.AutoSize = True
        Me.Label36.Location = New Point(230, 138)
        Me.Label36.Text = "Ignition"
        Me.Label37.AutoSize = True
        Me.Label37.Location = New Point(150, 152)
        Me.Label38.AutoSize = True
        Me.Label38.Location = New Point(230, 160)
        Me.Label38.Text = "Low fuel"
        Me.Label39.AutoSize = True
        Me.Label39.Location = New Point(230, 182)
        Me.Label39.Text = "Water temp"
        Me.Label40.AutoSize = True
        Me.Label40.Location = New Point(150, 237)
        Me.Label41.AutoSize = True
        Me.Label41.Location = New Point(230, 204)
        Me.Label41.Text = "Oil temp"
        Me.Label42.AutoSize = True
        Me.Label42.Location = New Point(150, 254)
        Me.Label43.AutoSize = True
        Me.Label43.Location = New Point(230, 230)
        Me.Label43.Text = "Shift offset per gear 1 to 6 (X = off)"
        Me.Label44.AutoSize = True
        Me.Label44.Location = New Point(12, 285)
        Me.Label44.Text = "Port"
        Me.Label45.AutoSize = True
        Me.Label45.Location = New Point(4, 26)
        Me.Label45.Text = "Sending to box"
        Me.Label46.AutoSize = True
        Me.Label46.Location = New Point(4, 50)
        Me.Label46.Text = "RPM gauge scale %"
        Me.Label47.AutoSize = True
        Me.Label47.Location = New Point(4, 74)
        Me.Label47.Text = "RPM gauge full scale"
        Me.Label48.AutoSize = True
        Me.Label48.Location = New Point(4, 98)
        Me.Label48.Text = "Speed gauge scale %"
        Me.Label49.AutoSize = True
        Me.Label49.Location = New Point(360, 4)
        Me.Label49.Text = "Neutral sign"
        Me.Label50.AutoSize = True
        Me.Label50.Location = New Point(360, 28)
        Me.Label50.Text = "Reverse sign"
        Me.Label51.AutoSize = True
        Me.Label51.Location = New Point(360, 52)
        Me.Label51.Text = "Ports searched"
        Me.Label52.AutoSize = True
        Me.Label52.Location = New Point(4, 4)
        Me.Label52.Text = "Simlight: light 1 on RTS, light 2 on DTR"
        Me.ListBox1.Location = New Point(360, 68)
        Me.ListBox1.Size = New Size(120, 43)
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New Point(195, 48)
        Me.RadioButton1.Text = "Halve above full scale"
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New Point(195, 72)
        Me.RadioButton2.Text = "Scale above full scale"
        Me.TextBox1.Location = New Point(135, 47)
        Me.TextBox1.Size = New Size(50, 20)
        Me.TextBox2.Location = New Point(135, 95)
        Me.TextBox2.Size = New Size(50, 20)
        Me.TextBox3.Location = New Point(448, 91)
        Me.TextBox3.Size = New Size(48, 20)
        Me.TextBox4.Location = New Point(135, 71)
        Me.TextBox4.Size = New Size(50, 20)
        Me.TextBox5.Location = New Point(448, 113)
        Me.TextBox5.Size = New Size(48, 20)
        Me.TextBox6.Location = New Point(450, 248)
        Me.TextBox6.Size = New Size(40, 20)
        Me.TextBox11.Location = New Point(230, 248)
        Me.TextBox11.Size = New Size(40, 20)
        Me.TextBox12.Location = New Point(274, 248)
        Me.TextBox12.Size = New Size(40, 20)
        Me.TextBox13.Location = New Point(318, 248)
        Me.TextBox13.Size = New Size(40, 20)
        Me.TextBox14.Location = New Point(362, 248)
        Me.TextBox14.Size = New Size(40, 20)
        Me.TextBox15.Location = New Point(406, 248)
        Me.TextBox15.Size = New Size(40, 20)
        Me.TextBox16.Location = New Point(448, 157)
        Me.TextBox16.Size = New Size(48, 20)
        Me.TextBox17.Location = New Point(448, 179)
        Me.TextBox17.Size = New Size(48, 20)
        Me.TextBox18.Location = New Point(448, 201)
        Me.TextBox18.Size = New Size(48, 20)
        Me.TextBox19.Location = New Point(440, 1)
        Me.TextBox19.Size = New Size(40, 20)
        Me.TextBox20.Location = New Point(440, 25)
        Me.TextBox20.Size = New Size(40, 20)
        Me.Timer1.Enabled = True
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.CheckBox8)
        Me.Controls.Add(Me.CheckBox9)
        Me.Controls.Add(Me.CheckBox10)
        Me.Controls.Add(Me.CheckBox11)
        Me.Controls.Add(Me.CheckBox12)
        Me.Controls.Add(Me.CheckBox13)
        Me.Controls.Add(Me.CheckBox14)
        Me.Controls.Add(Me.CheckBox15)
        Me.Controls.Add(Me.CheckBox16)
        Me.Controls.Add(Me.CheckBox17)
        Me.Controls.Add(Me.CheckBox18)
        Me.Controls.Add(Me.CheckBox19)
        Me.Controls.Add(Me.CheckBox20)
        Me.Controls.Add(Me.CheckBox21)
        Me.Controls.Add(Me.CheckBox22)
        Me.Controls.Add(Me.CheckBox23)
        Me.Controls.Add(Me.CheckBox24)
        Me.Controls.Add(Me.CheckBox25)
        Me.Controls.Add(Me.CheckBox26)
        Me.Controls.Add(Me.CheckBox27)
        Me.Controls.Add(Me.CheckBox28)
        Me.Controls.Add(Me.CheckBox29)
        Me.Controls.Add(Me.CheckBox30)
        Me.Controls.Add(Me.CheckBox31)
        Me.Controls.Add(Me.CheckBox32)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents InterfaceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SimlightInterfaceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LannoroInterfaceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LannoroLCDInterfaceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WormOnToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox5 As CheckBox
    Friend WithEvents CheckBox6 As CheckBox
    Friend WithEvents CheckBox7 As CheckBox
    Friend WithEvents CheckBox8 As CheckBox
    Friend WithEvents CheckBox9 As CheckBox
    Friend WithEvents CheckBox10 As CheckBox
    Friend WithEvents CheckBox11 As CheckBox
    Friend WithEvents CheckBox12 As CheckBox
    Friend WithEvents CheckBox13 As CheckBox
    Friend WithEvents CheckBox14 As CheckBox
    Friend WithEvents CheckBox15 As CheckBox
    Friend WithEvents CheckBox16 As CheckBox
    Friend WithEvents CheckBox17 As CheckBox
    Friend WithEvents CheckBox18 As CheckBox
    Friend WithEvents CheckBox19 As CheckBox
    Friend WithEvents CheckBox20 As CheckBox
    Friend WithEvents CheckBox21 As CheckBox
    Friend WithEvents CheckBox22 As CheckBox
    Friend WithEvents CheckBox23 As CheckBox
    Friend WithEvents CheckBox24 As CheckBox
    Friend WithEvents CheckBox25 As CheckBox
    Friend WithEvents CheckBox26 As CheckBox
    Friend WithEvents CheckBox27 As CheckBox
    Friend WithEvents CheckBox28 As CheckBox
    Friend WithEvents CheckBox29 As CheckBox
    Friend WithEvents CheckBox30 As CheckBox
    Friend WithEvents CheckBox31 As CheckBox
    Friend WithEvents CheckBox32 As CheckBox
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents Label50 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents Label52 As Label
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Timer3 As Timer
    Friend WithEvents Timer4 As Timer
    Friend WithEvents comport As System.IO.Ports.SerialPort
End Class
