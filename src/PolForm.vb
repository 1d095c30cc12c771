Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.IO.Ports
Imports System.Text
Public Class PolForm
    'Define global variables 
    Dim writeStr As String = ""
    Dim messageLst As New List(Of String)

    Public Function ReceiveSerialData(comOut As SerialPort) As String
        'the serial data can be longer than what can be stored in the buffer
        'and therefore it must be read line by line until the end is reached.
        Dim Return_Value As String = ""
        Try
            ' ReadLine blocks until "]" arrives or 10 seconds pass. On timeout, the text read so far
            ' is the result, or the error message when nothing was read.
            comOut.ReadTimeout = 10000
            While (True)
                Return_Value += comOut.ReadLine() & vbCrLf
                'final portion of serial out recieved: nothing more is waiting to be read
                If comOut.BytesToRead = 0 Then
                    Exit While
                End If
            End While
        Catch err As TimeoutException
            If Return_Value = "" Then Return_Value = "Error: Serial Port read timed out."
        End Try
        Return Return_Value
    End Function

    'A function that changes the visual position of the VHWP plate
    Public Function ChangeVHWPPos(pos As Integer) As String
        'Set message and returns the function to Invalid Pos
        ChangeVHWPPos = "Invalid Pos"
        'Unselects all Lbls visually
        VHwpPosHomeLbl.BorderStyle = System.Windows.Forms.BorderStyle.None
        VHwpPosFirstLbl.BorderStyle = System.Windows.Forms.BorderStyle.None
        VHwpPosSecondLbl.BorderStyle = System.Windows.Forms.BorderStyle.None
        VHwpPosThirdLbl.BorderStyle = System.Windows.Forms.BorderStyle.None
        'Selects new Lbl based on given input
        If pos = 0 Then 'Moves plate to 0
            VHwpPosHomeLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ' Callers in MessageWorker discard this text; the monitor shows the received command
            ' instead.
            ChangeVHWPPos = "Moved VHWP to 0.00"
        End If
        If pos = 1 Then
            VHwpPosFirstLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ChangeVHWPPos = "Moved VHWP to 22.5"
        End If
        If pos = 2 Then
            VHwpPosSecondLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ChangeVHWPPos = "Moved VHWP to 45.0"
        End If
        If pos = 3 Then
            VHwpPosThirdLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ChangeVHWPPos = "Moved VHWP to 67.5"
        End If
    End Function
    'A function that changes the visual position of the IHWP plate
    Public Function ChangeIHWPPos(pos As Integer) As String
        'Set message and returns the function to Invalid Pos
        ChangeIHWPPos = "Invalid Pos"
        'Unselects all Lbls visually
        IHwpPosHomeLbl.BorderStyle = System.Windows.Forms.BorderStyle.None
        IHwpPosFirstLbl.BorderStyle = System.Windows.Forms.BorderStyle.None
        IHwpPosSecondLbl.BorderStyle = System.Windows.Forms.BorderStyle.None
        IHwpPosThirdLbl.BorderStyle = System.Windows.Forms.BorderStyle.None
        'Selects new Lbl based on given input
        If pos = 0 Then 'Moves plate to 0
            IHwpPosHomeLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ChangeIHWPPos = "Moved IHWP to 0.00"
        End If
        If pos = 1 Then
            IHwpPosFirstLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ChangeIHWPPos = "Moved IHWP to 22.5"
        End If
        If pos = 2 Then
            IHwpPosSecondLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ChangeIHWPPos = "Moved IHWP to 45.0"
        End If
        If pos = 3 Then
            IHwpPosThirdLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ChangeIHWPPos = "Moved IHWP to 67.5"
        End If
    End Function

    'A function that changes the visual postion of the Lens Array
    Public Function ChangeLAPos(pos As Integer) As String
        'Set message and returns the function to Invalid Pos
        ChangeLAPos = "Invalid Pos"
        'Unselects all Lbls visually
        OPvbandLbl.BorderStyle = System.Windows.Forms.BorderStyle.None
        OPopenLbl.BorderStyle = System.Windows.Forms.BorderStyle.None
        OPibandLbl.BorderStyle = System.Windows.Forms.BorderStyle.None


        ' Waits before executing
        Thread.Sleep(5000)

        'Selects new Lbl based on given input
        If pos = 1 Then
            OPopenLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ChangeLAPos = "Moved LA to 1"

        End If
        If pos = 0 Then
            OPvbandLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ChangeLAPos = "Moved LA to 0"

        End If
        If pos = 2 Then
            OPibandLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            ChangeLAPos = "Moved LA to 2"

        End If


    End Function

    'A function that runs a command line through the com0com setup tool
    Public Sub RunCommandCom(command As String, permanent As Boolean)

        'Initializes Process
        Using p As Process = New Process
            Dim s As ProcessStartInfo = New ProcessStartInfo

            'Sets Parameters 
            s.Arguments = " " & If(permanent, "/K", "/C") & " " & command
            ' "runas" asks for elevation, which setupc needs in order to install or remove port pairs.
            s.Verb = "runas"
            s.FileName = "cmd.exe"
            p.StartInfo = s
            'Begin Process 
            p.Start()

            'Wait for Process 
            p.WaitForExit()
        End Using

    End Sub
    'A function that generates the COM port pairs
    Public Sub StartPorts()
        ' The path is relative to the root of the current drive.
        Dim command As String = "cd ""\Program Files (x86)\com0com"" "
        'Start Pair COM100-101 (Input Output from polarimeter Sim) and Pair COM102-103 (input output from GUI)
        command = command & "& setupc install PortName=COM100 PortName=COM101 & setupc install PortName=COM102 PortName=COM103 "

        ' "- -" installs a third pair with names chosen by com0com.
        command = command & "& setupc install - - "

        RunCommandCom(command, False)


    End Sub
    'A function that removes the COM port pairs
    Public Sub RemovePorts()
        Dim command As String = "cd ""\Program Files (x86)\com0com"" "
        'Remove Pair COM100-101 and Pair COM102-103
        command = command & "& setupc remove 0 & setupc remove 1 "

        command = command & "& setupc remove 2"

        RunCommandCom(command, False)


    End Sub

    'Form_load 
    Private Sub PolForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Activate COM100-103
        StartPorts()
        'Wait for Port Generation
        Thread.Sleep(100)

        'Add empty string so commands can be parsed
        messageLst.Add("")

        'Start ALl Threads
        OutputWorker.RunWorkerAsync()

        CommandsWorker.RunWorkerAsync()

        ' MonitorWorker prints whatever writeStr holds when it runs, so writeStr must be set
        ' before the worker starts.
        writeStr = "Polarimeter Connected!"
        MonitorWorker.RunWorkerAsync()

        MessageWorker.RunWorkerAsync()


    End Sub
    'After form is closed remove the port pairs and kill threads
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        'Cancel Threads
        OutputWorker.CancelAsync()
        CommandsWorker.CancelAsync()
        MessageWorker.CancelAsync()
        'Sleep to seperate port closures
        Thread.Sleep(500)
        'Remove COM100-103
        RemovePorts()
        MyBase.OnFormClosing(e)
    End Sub
    'Thread for serial commands (PLEASE NOTE PARTS OF THIS CODE ARE WORKING BUT UNECESSARY AND CREATE BUGS)
    Private Sub CommandsWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles CommandsWorker.DoWork
        'Estabilish Serial port COM102
        Dim CommandSerial As SerialPort
        CommandSerial = New SerialPort()
        CommandSerial.BaudRate = 57600
        CommandSerial.PortName = "COM102"
        ' ReadExisting ignores NewLine, so this delimiter has no effect on how commands are split
        ' in this loop.
        CommandSerial.NewLine = "]"
        CommandSerial.Encoding = Encoding.UTF8

        'COM102 Message reading like normal commands
        CommandSerial.Open()

        While (1 = 1)
            'Values that are read
            Dim value = CommandSerial.ReadExisting()
            'Only add and remove messages, don't want to hangle user input
            If value IsNot "" Then
                ' Remove("") drops only the first empty entry, so once a real message is queued
                ' the empty placeholder is gone. MessageWorker changes the list too, so each
                ' change is made under its lock.
                SyncLock messageLst
                    messageLst.Add(value)
                    messageLst.Remove("")
                    'Waits if a command doesnt exist and calls monitor
                    If messageLst.Item(0) = "" Then
                        While MonitorWorker.IsBusy
                            If MessageWorker.CancellationPending Then
                                Exit While
                            End If
                        End While

                        writeStr = "No Messages"
                        MonitorWorker.RunWorkerAsync()
                    End If
                End SyncLock
            End If
            If CommandsWorker.CancellationPending Then
                e.Cancel = True
                Exit While
            End If
        End While
        CommandSerial.Close()
        CommandSerial.Dispose()

    End Sub
    'Worker which determines what output to give the GUI
    Private Sub OutputWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles OutputWorker.DoWork
        'Establish serial connection for output port COM100
        Dim byte_output_text As Byte() = Encoding.UTF8.GetBytes("[R11111]")
        Dim OutputSerial As SerialPort
        OutputSerial = New SerialPort()
        OutputSerial.BaudRate = 57600
        OutputSerial.PortName = "COM100"
        OutputSerial.NewLine = "]"
        ' The buffer holds exactly one 8-byte frame, the length of "[R11111]"; every frame built
        ' below is also 8 characters.
        OutputSerial.WriteBufferSize = byte_output_text.Length
        OutputSerial.Open()

        While (1 = 1)
            'Sets the VHWP LSB
            Dim vhwpStr As String = ""
            ' The framed label is the only stored position. The status frame is rebuilt from
            ' border styles on every pass, so the labels must stay in step with the simulated
            ' hardware.
            If (VHwpPosHomeLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                vhwpStr = vhwpStr & "1"
            Else
                vhwpStr = vhwpStr & "0"
            End If
            If (VHwpPosFirstLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                vhwpStr = vhwpStr & "1"
            Else
                vhwpStr = vhwpStr & "0"
            End If
            If (VHwpPosSecondLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                vhwpStr = vhwpStr & "1"
            Else
                vhwpStr = vhwpStr & "0"
            End If
            If (VHwpPosThirdLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                vhwpStr = vhwpStr & "1"
            Else
                vhwpStr = vhwpStr & "0"
            End If
            'Sets the IHWP LSB
            Dim ihwpStr As String = ""
            If (IHwpPosHomeLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                ihwpStr = ihwpStr & "1"
            Else
                ihwpStr = ihwpStr & "0"
            End If
            If (IHwpPosFirstLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                ihwpStr = ihwpStr & "1"
            Else
                ihwpStr = ihwpStr & "0"
            End If
            If (IHwpPosSecondLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                ihwpStr = ihwpStr & "1"
            Else
                ihwpStr = ihwpStr & "0"
            End If
            If (IHwpPosThirdLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                ihwpStr = ihwpStr & "1"
            Else
                ihwpStr = ihwpStr & "0"
            End If
            'Sets the OP LSBs
            Dim opStr As String = ""
            If (OPvbandLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                opStr = opStr & "1"
            Else
                opStr = opStr & "0"
            End If
            If (OPopenLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                opStr = opStr & "1"
            Else
                opStr = opStr & "0"
            End If
            If (OPibandLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
                opStr = opStr & "1"
            Else
                opStr = opStr & "0"
            End If


            'Set up output string
            Dim outputStr As String = "[R" & opStr
            If (ihwpStr = "1000") Then
                outputStr = outputStr & "1"
            Else
                outputStr = outputStr & "0"
            End If
            If (vhwpStr = "1000") Then
                outputStr = outputStr & "1"
            Else
                outputStr = outputStr & "0"
            End If

            outputStr = outputStr & "]"
            'If CTS handshaking is not activited wait to send message
            If OutputSerial.CtsHolding Then
                OutputSerial.Write(outputStr)
            End If

            If OutputWorker.CancellationPending Then
                e.Cancel = True
                Exit While
            End If
        End While
        'Cleanup to remove warnings
        OutputSerial.Close()
        OutputSerial.Dispose()
    End Sub

    ''' <summary>
    ''' Cancelled workers end silently, and any exception thrown in DoWork is shown in a message
    ''' box.
    ''' </summary>
    Private Sub Worker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles CommandsWorker.RunWorkerCompleted, MonitorWorker.RunWorkerCompleted, MessageWorker.RunWorkerCompleted, OutputWorker.RunWorkerCompleted
        'Cleanup function to override warnings
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message)
        ElseIf e.Cancelled Then
            Exit Sub
        End If
    End Sub

    'Worker which prints to a monitor
    Private Sub MonitorWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles MonitorWorker.DoWork
        Try
            ' MonitorWorker runs on a pool thread, so this normally marshals the append to the UI
            ' thread.
            If SerialMonitor.InvokeRequired Then
                Me.Invoke(Sub()
                              SerialMonitor.AppendText(writeStr & Environment.NewLine)
                          End Sub)
            Else
                SerialMonitor.AppendText(writeStr & Environment.NewLine)
            End If
        Catch
            'Do nothing
        End Try
    End Sub

    'Worker which sends commands from the GUI to the other threads
    Private Sub MessageWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles MessageWorker.DoWork
        'Loops until cancelled
        While (1 = 1)
            'Only runs when a message is waiting
            If (messageLst.Item(0) <> "") Then
                'Takes the message and sets a generic valid command message
                Dim commandStr As String
                Dim monitorStr As String = "Recieved Valid Command: "
                SyncLock messageLst
                    commandStr = messageLst.Item(0)
                    ' Remove deletes only the first match, so an identical command queued behind
                    ' this one stays in the list.
                    messageLst.Remove(commandStr)
                    'Keeps an empty entry in the list when no message is left
                    If messageLst.Count = 0 Then messageLst.Add("")
                End SyncLock
                'If Message is a H query everything back to reset
                If commandStr = "H" Then
                    Me.Invoke(Sub() ChangeIHWPPos(0))
                    Me.Invoke(Sub() ChangeLAPos(1))
                    Me.Invoke(Sub() ChangeVHWPPos(0))

                    monitorStr = monitorStr & commandStr
                    'If message is a V 0,1,2,3 selection moved deviced based on valid position given
                ElseIf commandStr.Length > 2 AndAlso (commandStr(0) = "V" And (commandStr(2) = "0" Or commandStr(2) = "1" Or commandStr(2) = "2" Or commandStr(2) = "3")) Then
                    Dim pos As Integer = Val(commandStr(2))
                    Me.Invoke(Sub() ChangeVHWPPos(pos))
                    monitorStr = monitorStr & commandStr
                ElseIf commandStr.Length > 2 AndAlso (commandStr(0) = "I" And (commandStr(2) = "0" Or commandStr(2) = "1" Or commandStr(2) = "2" Or commandStr(2) = "3")) Then
                    Dim pos As Integer = Val(commandStr(2))
                    Me.Invoke(Sub() ChangeIHWPPos(pos))
                    monitorStr = monitorStr & commandStr
                ElseIf commandStr.Length > 2 AndAlso (commandStr(0) = "L" And (commandStr(2) = "0" Or commandStr(2) = "1" Or commandStr(2) = "2")) Then
                    Dim pos As Integer = Val(commandStr(2))
                    Me.Invoke(Sub() ChangeLAPos(pos))
                    monitorStr = monitorStr & commandStr
                Else
                    monitorStr = "Invalid Command: " & commandStr
                End If
                ' RunWorkerAsync throws if MonitorWorker is still busy. writeStr is a single
                ' shared slot, so it is overwritten only after the previous line has been printed.
                While MonitorWorker.IsBusy
                    If MessageWorker.CancellationPending Then
                        Exit While
                    End If
                End While

                writeStr = monitorStr
                MonitorWorker.RunWorkerAsync()
            End If

            If MessageWorker.CancellationPending Then
                e.Cancel = True
                Return
            End If
        End While
    End Sub


End Class
