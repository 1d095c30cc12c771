Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports Xunit

' Drives PolForm as the program does: Show runs Load (ports made, workers started), Close removes
' the ports. The tests of one class run one at a time, so only one form holds the ports.
Public Class PolFormTests
    Private ReadOnly form As New PolForm()

    ' Else the form installs its context on the test thread, xunit resumes its own work through it,
    ' and nothing pumps it after a test.
    Shared Sub New()
        WindowsFormsSynchronizationContext.AutoInstall = False
    End Sub

    ' Serves the form's Invoke calls until the condition holds.
    Private Shared Sub WaitFor(condition As Func(Of Boolean), what As String)
        Dim deadline = DateTime.Now.AddSeconds(30)
        Do Until condition()
            Assert.True(DateTime.Now < deadline, "timed out waiting for " & what)
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Private Shared Function OpenPort(name As String) As SerialPort
        Dim port As New SerialPort(name, 57600) With {.NewLine = "]"}
        port.Open()
        Return port
    End Function

    Private Function Monitor() As String
        Return form.Controls.Find("SerialMonitor", True)(0).Text
    End Function

    Private Function Framed(label As String) As Boolean
        Return CType(form.Controls.Find(label, True)(0), Label).BorderStyle = BorderStyle.FixedSingle
    End Function

    ' Reads COM101 until the last whole status frame read is the one given.
    Private Shared Sub WaitForFrame(status As SerialPort, frame As String)
        Dim received = "", last = ""
        WaitFor(Function()
                    received &= status.ReadExisting()
                    Dim frames = received.Split("]"c)
                    received = frames(frames.Length - 1)
                    If frames.Length > 1 Then last = frames(frames.Length - 2) & "]"
                    Return last = frame
                End Function, "status frame " & frame)
    End Sub

    ' Shows the form and waits until its monitor has printed, so no worker waits on the form when
    ' it closes.
    Private Sub Start()
        form.Show()
        WaitFor(Function() Monitor().Contains("Polarimeter Connected!"), "the connected message")
    End Sub

    Private Sub Command(commands As SerialPort, text As String, shown As String)
        commands.Write(text)
        WaitFor(Function() Monitor().Contains(shown & vbLf), shown)
    End Sub

    <Fact>
    Public Sub StartConnectsAndSendsHomeStatus()
        Start()
        Try
            For Each name In {"COM100", "COM101", "COM102", "COM103"}
                Assert.True(File.Exists(name), name)
            Next
            Using status = OpenPort("COM101")
                WaitForFrame(status, "[R01011]")
            End Using
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CommandsMoveThePlatesAndTheOpticalPath()
        Start()
        Try
            Using commands = OpenPort("COM103"), status = OpenPort("COM101")
                Command(commands, "V 2", "Recieved Valid Command: V 2")
                Command(commands, "I 3", "Recieved Valid Command: I 3")
                Assert.True(Framed("VHwpPosSecondLbl") AndAlso Framed("IHwpPosThirdLbl"))
                WaitForFrame(status, "[R01000]")
                Command(commands, "L 0", "Recieved Valid Command: L 0")
                WaitForFrame(status, "[R10000]")
                Command(commands, "H", "Recieved Valid Command: H")
                WaitForFrame(status, "[R01011]")
                Command(commands, "X 9", "Invalid Command: X 9")
                Assert.True(Framed("OPopenLbl") AndAlso Framed("VHwpPosHomeLbl") AndAlso Framed("IHwpPosHomeLbl"))
            End Using
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CloseRemovesThePorts()
        Start()
        form.Close()
        For Each name In {"COM100", "COM101", "COM102", "COM103"}
            Assert.False(File.Exists(name), name)
        Next
    End Sub

    <Fact>
    Public Sub ReceiveSerialDataReturnsWhatArrivedOnTheThirdPair()
        Start()
        Try
            Using sender = OpenPort("CNCA2"), receiver = OpenPort("CNCB2")
                sender.Write("[R01011][R01000]")
                WaitFor(Function() receiver.BytesToRead = 16, "both frames")
                Dim reading = Stopwatch.StartNew()
                Assert.Equal("[R01011" & vbCrLf & "[R01000" & vbCrLf, form.ReceiveSerialData(receiver))
                Assert.True(reading.Elapsed.TotalSeconds < 5, "read until the timeout")
                Assert.Equal("Error: Serial Port read timed out.", form.ReceiveSerialData(receiver))
            End Using
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PositionsOutOfRangeAreInvalid()
        Assert.Equal("Invalid Pos", form.ChangeVHWPPos(4))
        Assert.Equal("Invalid Pos", form.ChangeIHWPPos(-1))
        Assert.Equal("Invalid Pos", form.ChangeLAPos(3))
    End Sub
End Class
