''' <summary>
''' Holds the program-wide state that the Form1 handlers share, plus the kernel32 calls they use to
''' reach the game. Timer3 fills the game values from a SLOTSTRUCT snapshot of the named mapping and
''' from reads of the game process, and UpdateOutputs then uses them. The port routines keep
''' comerror, COMSELE and SIMBOXON as the record of which port answered the probe.
''' </summary>
Module Module1
    ' Values read from the game and worked on by UpdateOutputs.
    Public SPEED As Single
    Public RPM As Single
    Public MAXRPM As Single
    Public GEAR As String
    Public literleft As Single
    Public literleftold As Single
    Public literavg As Single
    Public literavglap As Single
    Public lapcount As Single
    Public nyttvarav As Integer
    Public nyttvaravold As Integer
    Public count2 As Integer
    Public WATEMP As Single
    Public OLTEMP As Single
    Public PIT As Integer
    Public PITSLIM As Integer
    Public ign As Integer
    ''' <summary>
    ''' Read from the game as an index, then replaced in Timer3 by its product with 33672, so after
    ''' a tick it holds a byte offset and not the index.
    ''' </summary>
    Public slot As Integer
    Public SPEEDKmh As Integer
    Public Scaleadju As Double
    Public SpeScaleadju As Double
    Public Maxrpmset As Double
    Public fact As Double

    ' Parts of the frame sent to the box.
    Public LIGHTS As Integer
    Public LIGHTSSET As String
    Public GEARSET As String
    Public rpmGauge As String
    Public rpmGaugeCal As Integer
    Public SpeGauge As String
    Public SpeGaugeCal As Integer
    Public neutralgear As String
    Public REVERSGEAR As String
    Public WATEMPSEND As String
    Public OLTEMPSEND As String

    ' Flashing, LED tests and the start sequence.
    Public Counton As Boolean
    Public Count As Integer
    Public led1on As Boolean
    Public led2on As Boolean
    Public led3on As Boolean
    Public led4on As Boolean
    ''' <summary>
    ''' Counted up by Timer1; at 10 the Simlight lights are forced off and that timer stops.
    ''' </summary>
    Public TIMERCOUNT As Integer
    Public setonce As Boolean

    ' Serial port state and messages.
    Public SIMBOXON As String
    Public COMSELE As String
    Public RPMSAVE As String
    ''' <summary>
    ''' Each open attempt clears this first and sets it on any failure, so it reflects only the
    ''' latest attempt.
    ''' </summary>
    Public comerror As Boolean
    Public msg As String
    Public style As MsgBoxStyle
    Public title As String
    Public response As MsgBoxResult
    ''' <summary>
    ''' Timecom and DUMMY are only touched inside the one-second busy-wait after the probe is
    ''' written.
    ''' </summary>
    Public Timecom As Integer
    Public DUMMY As String
    Public returndata As String
    ''' <summary>
    ''' nextpos indexes ListBox1 in Findcom, and endpos is the count of system port names where the
    ''' scan stops.
    ''' </summary>
    Public nextpos As Integer
    Public endpos As Integer

    ' Handles to the game's shared memory and process.
    Public Globaladress As Integer
    Public inputmmf As IntPtr
    Public myProcesses As Process()
    Public processHandle As IntPtr
    Public Const PROCESS_ALL_ACCESS As Integer = &H1F0FFF

    ' Layout of the game's "$Race$" shared memory: 6 engine speed, 7 max engine speed, 9 fuel
    ' left, 11 water temperature, 12 oil temperature, 14 speed in m/s, 16 laps completed, 22 gear,
    ' 35 negative while no session runs.
    Public Structure SLOTSTRUCT
        ''' <summary>
        ''' The fields are 36 consecutive Singles, 144 bytes, and PtrToStructure copies exactly that
        ''' many from the view, so adding or reordering fields shifts every index named above.
        ''' </summary>
        Public slotstarted0, slotstarted1, slotstarted2, slotstarted3, slotstarted4, slotstarted5 As Single
        Public slotstarted6, slotstarted7, slotstarted8, slotstarted9, slotstarted10, slotstarted11 As Single
        Public slotstarted12, slotstarted13, slotstarted14, slotstarted15, slotstarted16, slotstarted17 As Single
        Public slotstarted18, slotstarted19, slotstarted20, slotstarted21, slotstarted22, slotstarted23 As Single
        Public slotstarted24, slotstarted25, slotstarted26, slotstarted27, slotstarted28, slotstarted29 As Single
        Public slotstarted30, slotstarted31, slotstarted32, slotstarted33, slotstarted34, slotstarted35 As Single
    End Structure

    Public Declare Function OpenFileMappingA Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal lpName As String) As Integer
    Public Declare Function MapViewOfFile Lib "kernel32" (ByVal hFileMappingObject As Integer, ByVal dwDesiredAccess As Integer, ByVal dwFileOffsetHigh As Integer, ByVal dwFileOffsetLow As Integer, ByVal dwNumberOfBytesToMap As Integer) As IntPtr
    Public Declare Function UnmapViewOfFile Lib "kernel32" (ByVal lpBaseAddress As IntPtr) As Boolean
    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Boolean, ByVal dwProcessId As Integer) As IntPtr
    ''' <summary>
    ''' The buffer is a single ByRef Integer, so each call passes nSize 4 to match it.
    ''' </summary>
    Public Declare Function ReadProcessMemory Lib "kernel32" (ByVal hProcess As IntPtr, ByVal lpBaseAddress As Integer, ByRef lpBuffer As Integer, ByVal nSize As Integer, ByRef lpNumberOfBytesRead As Integer) As Boolean
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Boolean
End Module
