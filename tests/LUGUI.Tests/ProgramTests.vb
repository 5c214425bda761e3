''' <summary>
''' The program's own start and close, the log file, and COM_LAN's block reads.
''' </summary>
Public Class ProgramTests

    ''' <summary>
    ''' Starts the program as its Sub Main does and hands its main window to Act on every tick of a
    ''' timer. Returns False when the window had to be closed after 20 seconds.
    ''' </summary>
    Private Shared Function RunProgram(Act As Action(Of Form1)) As Boolean
        ' Gives the test thread a WinForms context before the program starts, as a UI thread would
        ' have.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim Deadline As Date = Now.AddSeconds(20)
        Dim InTime As Boolean = True
        ' A WinForms timer ticks only inside a message loop. It is therefore created first and
        ' fires once Main below runs the program's loop on this thread.
        Using Ticker As New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
            AddHandler Ticker.Tick, Sub()
                                        ' ToList copies the open forms, since Act may close one,
                                        ' and a closed form leaves Application.OpenForms while it
                                        ' is being walked.
                                        For Each Main As Form1 In Application.OpenForms.OfType(Of Form1)().ToList()
                                            ' Set on every tick, so the return value tells whether
                                            ' the last tick came before the deadline.
                                            InTime = Now < Deadline
                                            If InTime Then Act(Main) Else Main.Close()
                                        Next
                                    End Sub
            ' Blocks while the program's message loop runs.
            Global.LU_GUI.My.MyApplication.Main(New String() {})
        End Using
        Return InTime
    End Function

    <Fact>
    Public Sub Start_OpensMainWindow_WithLastLanAddress_AndScansUsb()
        ' No USB device is listed, so the scan must settle on the empty-list text.
        Environment.SetEnvironmentVariable("FTD2XX_DEVICES", Nothing)
        Global.LU_GUI.My.MySettings.Default.LastIpAddress = "127.0.0.1"
        Dim LanBox As String = Nothing, Listed As String = Nothing
        Assert.True(RunProgram(Sub(Main)
                                   LanBox = Main.TextBoxLanDevice.Text
                                   ' SelectedIndex turns non-negative once the USB scan has filled
                                   ' the list and chosen an entry; only then is the window closed.
                                   If Main.COMPortsBox.SelectedIndex >= 0 Then
                                       Listed = Main.COMPortsBox.Text
                                       Main.Close()
                                   End If
                               End Sub))
        Assert.Equal("127.0.0.1", LanBox)
        Assert.Equal("No compatible device found.", Listed)
    End Sub

    <Fact>
    Public Sub CloseButton_EndsProgram()
        Dim Closed As Form1 = Nothing
        Assert.True(RunProgram(Sub(Main)
                                   Closed = Main
                                   Main.CloseButton.PerformClick()
                               End Sub))
        ' The window closed by the button ends up disposed, not merely hidden.
        Assert.True(Closed.IsDisposed)
    End Sub

    <Fact>
    Public Sub LogFile_FirstCallWritesHeader_LaterCallsAppend()
        ' A fresh file name means the first call meets no existing file and so writes the header.
        Dim LogPath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".txt")
        Try
            ' The My.Forms default instance is created for these calls but never shown.
            Global.LU_GUI.My.MyProject.Forms.Form1.AddToLogFile(LogPath, "first" & vbCr)
            Global.LU_GUI.My.MyProject.Forms.Form1.AddToLogFile(LogPath, "second" & vbCr)
            ' Lines end in vbCr alone. The header is a name line, a version line and an empty
            ' line, written only once.
            Assert.Equal("Privaren LU_GUI" & vbCr & "Software Version 1.1.0.1." & vbCr & vbCr & "first" & vbCr & "second" & vbCr,
                         File.ReadAllText(LogPath))
        Finally
            File.Delete(LogPath)
        End Try
    End Sub

    <Fact>
    Public Sub BlockReads_ReturnRegistersAsDeviceSendsThem()
        Dim Unit As New LaserUnit(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registers.txt"))
        Unit.Start()
        Dim Dev As New Form1.DeviceParams With {.LastDeviceIP = "127.0.0.1"}
        Try
            Assert.Equal(1, New COM_DEV().LAN_Connect(Dev))
            Dim Lan As New COM_LAN

            Dim Values() As UInt16 = Nothing
            ' Three registers give 6, two bytes each.
            Assert.Equal(6, Lan.ReadRegister(Dev, New UInt16() {2, 64, 65}, Values))
            Assert.Equal(New UInt16() {2, &H1010, 4711}, Values)

            Dim Burst(6) As UInt16
            ' Registers 176 through 182 are seven values, exactly filling Burst(6).
            Assert.Equal(1, Lan.ReadRegisterBurst(Dev, 0, 176, 182, &H2E7, Burst))
            Assert.Equal(New UInt16() {1, 1000, 0, 0, 500, 191, 5000}, Burst)

            Dim Frame() As Byte = Nothing
            Assert.Equal(1, Lan.ReadRegisterFr(Dev, 0, Frame))
            ' Register 64 starts at byte 128, with two bytes per register, low byte first. &H1010
            ' gives 10 10, and 4711 (&H1267) gives 67 12.
            Assert.Equal(New Byte() {&H10, &H10, &H67, &H12}, Frame.Skip(128).Take(4).ToArray())

            ' Packet 16 holds registers 64 to 67, packet 17 registers 68 to 71.
            Dim Packets(7) As UInt16
            ' Packets hold four registers each, so two packets fill the eight entries.
            Assert.Equal(1, Lan.ReadRegisterHS(Dev, 16, 2, Packets))
            Assert.Equal(New UInt16() {&H1010, 4711, 0, 0, &H4C55, &H3130, &H3030, &H2D32}, Packets)

            ' With no reply the socket is closed and the values are zeros, one more than asked for.
            Unit.Stop()
            Assert.Equal(0, Lan.ReadRegister(Dev, New UInt16() {2, 64, 65}, Values))
            Assert.Equal(New UInt16(3) {}, Values)
            ' Socket.Available throws ObjectDisposedException on a closed socket, which shows that
            ' ReadRegister closed Dev.lanDev.
            Assert.Throws(Of ObjectDisposedException)(Function() Dev.lanDev.Available)
        Finally
            ' The Finally releases the socket and port 5025 even when an assert above fails.
            Dev.lanDev.Close()
            Unit.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub BlockReads_GiveUp_WhenDeviceAnswersPartlyOrNotAtAll()
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim Dev As New Form1.DeviceParams
        Dev.lanDev = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        ' The connection waits in the listener's backlog, so AcceptSocket below returns at once.
        Dev.lanDev.Connect(Listener.LocalEndpoint)
        Using Unit As Socket = Listener.AcceptSocket()
            Dim Lan As New COM_LAN
            ' One packet of the two asked for arrives, then nothing.
            Unit.Send(New Byte() {0, 1, 0, 2, 0, 3, 0, 4})
            Dim Packets(7) As UInt16
            ' With the second packet missing, the read gives -1 and leaves that packet's four
            ' entries at zero. The first packet arrives high byte first as 1, 2, 3, 4.
            Assert.Equal(-1, Lan.ReadRegisterHS(Dev, 0, 2, Packets))
            Assert.Equal(New UInt16() {1, 2, 3, 4, 0, 0, 0, 0}, Packets)

            ' A silent device ends each pass after one wait; a trigger value that starts no
            ' transfer ends it at once.
            Dim Frame() As Byte = Nothing
            ' Task.Run with a bounded Wait turns a read that never returns into a failed assert
            ' instead of a hung test run.
            Dim FrameRead As Task(Of Integer) = Task.Run(Function() Lan.ReadRegisterFr(Dev, 0, Frame))
            Assert.True(FrameRead.Wait(TimeSpan.FromSeconds(60)))
            Assert.Equal(-2, FrameRead.Result)
            Dim Burst(6) As UInt16
            Dim BurstRead As Task(Of Integer) = Task.Run(Function() Lan.ReadRegisterBurst(Dev, 0, 176, 182, 0, Burst))
            Assert.True(BurstRead.Wait(TimeSpan.FromSeconds(10)))
            Assert.Equal(-2, BurstRead.Result)
        End Using
        ' This socket was opened by hand here, so the test closes it itself, along with the
        ' listener.
        Dev.lanDev.Close()
        Listener.Stop()
    End Sub
End Class
