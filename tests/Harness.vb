Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the real window the way the program runs it, and the stand-ins of stubs/bin. Each test
' starts clean of settings and ends with its windows closed and its stand-ins ended.
Public Class Scenario
    Implements IDisposable

    ' Titles of the message boxes that opened, each read and closed as it came.
    Protected Boxes As New List(Of String)
    Private WithEvents Closer As Windows.Forms.Timer
    Private ReadOnly started As New List(Of Process)
    ' What the device stand-in printed: its pseudo-terminal, then what it received.
    Protected Received As New Concurrent.ConcurrentQueue(Of String)
    Private mounted As Boolean

    ' Clears the saved settings, then saves the given ones: key, value, key, value...
    Protected Sub Settings(ParamArray pairs() As String)
        Try
            DeleteSetting("Lannoro")
        Catch ex As ArgumentException
        End Try
        For i = 0 To pairs.Length - 1 Step 2
            SaveSetting("Lannoro", "Myini", pairs(i), pairs(i + 1))
        Next
    End Sub

    ' Opens the window as the program does at its start, with the module's values as a new
    ' process has them, and lets it run until its first poll of the game.
    Protected Function Open() As Form1
        For Each field In GetType(Module1).GetFields()
            If Not field.IsLiteral Then field.SetValue(Nothing, Nothing)
        Next
        Boxes.Clear()
        If Closer Is Nothing Then Closer = New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
        Dim form As New Form1
        form.Show()
        Pump(1300)
        Return form
    End Function

    ' Runs the window's messages and timers for the given time.
    Protected Sub Pump(milliseconds As Integer)
        Dim until = Date.Now.AddMilliseconds(milliseconds)
        Do While Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ' Starts a stand-in from stubs/bin; the runner works in the folder of this build.
    Protected Function Start(name As String, Optional input As Boolean = False, Optional output As Boolean = False, Optional arguments As String = "") As Process
        Dim stand = Process.Start(New ProcessStartInfo(IO.Path.GetFullPath("../../../../stubs/bin/" & name), arguments) With {
            .UseShellExecute = False, .RedirectStandardInput = input, .RedirectStandardOutput = output})
        started.Add(stand)
        Return stand
    End Function

    ' Starts the game stand-in and gives it the lines "name value".
    Protected Function Game(ParamArray lines() As String) As Process
        Dim race = Start("Race_Steam", input:=True)
        Send(race, lines)
        Return race
    End Function

    ' Types lines into the game stand-in, then lets the window poll it a few times.
    Protected Sub Send(race As Process, ParamArray lines() As String)
        For Each line In lines
            race.StandardInput.WriteLine(line)
        Next
        race.StandardInput.Flush()
        Pump(400)
    End Sub

    ' Starts the device stand-in, which answers the probe after the given milliseconds, and binds
    ' its pseudo-terminal over /dev/ttyS0, the one port.
    Protected Function Box(Optional answer As Integer = 0) As Process
        Received = New Concurrent.ConcurrentQueue(Of String)
        Dim device = Start("lightbox", output:=True, arguments:=CStr(answer))
        Dim record = Received
        AddHandler device.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then record.Enqueue(e.Data)
        device.BeginOutputReadLine()
        Dim pty As String = Nothing
        Do Until Received.TryDequeue(pty)
            Pump(10)
        Loop
        Run("mount", $"--bind {pty} /dev/ttyS0")
        mounted = True
        Return device
    End Function

    ' Ends the device stand-in and leaves /dev/null at /dev/ttyS0.
    Protected Sub Unplug(device As Process)
        Quit(device)
        Run("umount", "/dev/ttyS0")
        mounted = False
    End Sub

    Protected Sub Run(command As String, arguments As String)
        Process.Start(command, arguments).WaitForExit()
    End Sub

    ' Ends a stand-in as a user does, so that it cleans up.
    Protected Sub Quit(stand As Process)
        Run("kill", stand.Id.ToString())
        stand.WaitForExit()
    End Sub

    Private Sub CloseBoxes(sender As Object, e As EventArgs) Handles Closer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf box IsNot Form1 Then
                Boxes.Add(box.Text)
                box.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            form.Close()
        Next
        Closer?.Dispose()
        If mounted Then Run("umount", "/dev/ttyS0")
        For Each stand In started.Where(Function(p) Not p.HasExited)
            Quit(stand)
        Next
    End Sub
End Class
