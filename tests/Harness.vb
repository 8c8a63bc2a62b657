Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the real window the way the program runs it, and the stand-ins of stubs/bin.
Module Harness
    ' Titles of the message boxes that opened, each read and closed as it came.
    Public Boxes As New List(Of String)
    Private WithEvents Closer As Windows.Forms.Timer

    ' Clears the saved settings, then saves the given ones: key, value, key, value...
    Sub Settings(ParamArray pairs() As String)
        Try
            DeleteSetting("Lannoro")
        Catch ex As ArgumentException
        End Try
        For i = 0 To pairs.Length - 1 Step 2
            SaveSetting("Lannoro", "Myini", pairs(i), pairs(i + 1))
        Next
    End Sub

    ' Opens the window as the program does and lets it run for a moment.
    Function Open() As Form1
        Boxes.Clear()
        Closer = New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
        Dim form As New Form1
        form.Show()
        Pump(300)
        Return form
    End Function

    ' Runs the window's messages and timers for the given time.
    Sub Pump(milliseconds As Integer)
        Dim until = Date.Now.AddMilliseconds(milliseconds)
        Do While Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Private Sub CloseBoxes(sender As Object, e As EventArgs) Handles Closer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf box IsNot Form1 Then
                Boxes.Add(box.Text)
                box.Close()
            End If
        Next
    End Sub
End Module
