' Talks to a register-based device over TCP on port 5025 using short binary frames: 0x57 writes
' one 16-bit register, 0x52 reads one, and 0x4D reads a list of them. Connect opens the socket and
' checks an ASCII identity reply before anything else runs. All reads go through ReadRegister_RAW,
' which sends one frame and takes a single Receive. The burst, block and HS readers set up a
' transfer by writing control registers, then poll Available until the expected byte count has
' arrived.
Imports System.IO
Imports System.Net.Sockets
Imports System.Net
Imports System.Text

Public Class COM_LAN
    ''' <summary>
    ''' Returns 1 only when the device answers the identity read with text starting "LU", and 0
    ''' otherwise. Errors from closing the old socket are appended to ResStr, including the
    ''' NullReferenceException raised when LocalSocket is Nothing on first use.
    ''' </summary>
    Public Function Connect(ByRef LocalSocket As Socket, ByVal IP As String, ByRef ResStr As String) As Integer
        Dim retVal As Integer = 0
        Try
            LocalSocket.Shutdown(SocketShutdown.Both)
        Catch ex As Exception
            ResStr = ResStr & ex.ToString()
        End Try
        Try
            LocalSocket.Close()
        Catch ex As Exception
            ResStr = ResStr & ex.ToString()
        End Try
        ' The 4000 ms timeouts bound every blocking Send and Receive on this socket, including
        ' those inside ReadRegister_RAW.
        LocalSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp) With {
            .ReceiveTimeout = 4000,
            .SendTimeout = 4000,
            .NoDelay = True,
            .ReceiveBufferSize = 32768
        }

        Dim remoteEndPoint As New IPEndPoint(IPAddress.Parse(IP), 5025)

        ' Waits at most 2000 ms for the connect attempt to complete; on timeout the socket is left
        ' as created and 0 is returned.
        Dim brc As Boolean = LocalSocket.BeginConnect(remoteEndPoint, Nothing, Nothing).AsyncWaitHandle.WaitOne(2000, False)
        If Not brc Then
            ResStr = ResStr & "Handle not received."
        Else
            ' REQ holds a 0x4D multi-read: opcode, a count of 16, then 16 big-endian addresses.
            ' ANS fits the 16 two-byte answers.
            Dim REQ(33) As Byte
            Dim ANS(31) As Byte

            REQ(0) = &H4D
            REQ(1) = &H10S
            ' Fills only the low address bytes, so the high bytes stay 0; i = 3 gives 64 + 1 + 3 =
            ' 68 and i = 33 gives 83, so addresses 68 to 83 are read.
            For i = 3 To 33 Step 2
                REQ(i) = 64 + (i \ 2) + 3
            Next i
            Dim bytesRec1 As Integer = ReadRegister_RAW(LocalSocket, REQ, ANS)
            If bytesRec1 < 32 Then
                MsgBox("Cannot read from Device: " & bytesRec1)
            Else
                If bytesRec1 <> 32 Then
                    MsgBox("bytesRec1 (32) = " & bytesRec1)
                End If
                Dim str As String = Encoding.ASCII.GetString(ANS)
                ' Spaces are stripped before the prefix test, so padded text still matches.
                str = str.Replace(" ", "")
                If str.StartsWith("LU") Then
                    retVal = 1
                Else
                    MsgBox("Device is not a PM1000: " & str)
                End If
            End If
        End If
        Return retVal
    End Function
    ''' <summary>
    ''' Returns 1 if either Shutdown or Close succeeds. Unlike Connect, it replaces ResStr with the
    ''' collected errors, each ending in a CR.
    ''' </summary>
    Public Function Disconnect(ByRef LanDev As Socket, ByRef ResStr As String) As Integer
        Dim retVal As Integer = 0
        Dim err As String = ""
        Try
            LanDev.Shutdown(SocketShutdown.Both)
            retVal = 1
        Catch ex As Exception
            err = err & ex.ToString & ControlChars.Cr
        End Try
        Try
            LanDev.Close()
            retVal = 1
        Catch ex As Exception
            err = err & ex.ToString & ControlChars.Cr
        End Try
        ResStr = err

        Return retVal
    End Function
    ''' <summary>
    ''' Sends the 5-byte write frame and returns 1 without reading any reply; Send errors propagate
    ''' to the caller.
    ''' </summary>
    Public Function WriteRegister(ByRef Dev As Socket, ByVal RegAddr As UInt16, ByVal RegData As UInt16) As Integer
        Dim REQ() As Byte = {&H57, RegAddr >> 8, RegAddr Mod 256, RegData >> 8, RegData Mod 256}
        Dev.Send(REQ)
        Return 1
    End Function
    ''' <summary>
    ''' Returns the byte count from ReadRegister_RAW. The value is read big-endian: 0x12 0x34 gives
    ''' 4660. With fewer than 2 bytes, RegData is set to 0.
    ''' </summary>
    Public Function ReadRegister(ByRef Dev As Socket, ByVal RegAddr As UInt16, ByRef RegData As UInt16) As Integer
        Dim ANS(1023) As Byte

        Dim REQ() As Byte = {&H52, RegAddr >> 8, RegAddr Mod 256}
        Dim bytesRec3 As Integer = ReadRegister_RAW(Dev, REQ, ANS)
        If bytesRec3 >= 2 Then
            If bytesRec3 > 2 Then
                MsgBox("bytesRec3(2) = " & bytesRec3)
            End If
            RegData = ANS(0) * 256 + ANS(1)
        Else
            RegData = 0
        End If
        Return bytesRec3
    End Function
    ''' <summary>
    ''' Reads several registers in one 0x4D request. It returns the byte count, and returns 0 after
    ''' closing the socket when nothing comes back.
    ''' </summary>
    Public Function ReadRegister(ByRef Dev As Form1.DeviceParams, ByVal RegAddr() As UInt16, ByRef RegData() As UInt16) As Integer
        Dim bytesRec4 As Integer
        Dim ANS(1023) As Byte

        Dim RegCnt As Integer = RegAddr.Length
        ' Size is 2 + 2 × RegCnt; for RegAddr {&H100, &H2A} the frame is 4D 02 01 00 00 2A. REQ(1)
        ' is a Byte, so RegCnt must fit in 0 to 255.
        Dim REQ(2 * RegCnt + 1) As Byte
        REQ(0) = &H4D : REQ(1) = RegCnt

        For i% = 1 To RegCnt
            REQ(2 * i) = RegAddr(i - 1) >> 8
            REQ(2 * i + 1) = RegAddr(i - 1) Mod 256
        Next

        Dim retries As Integer = 0
        bytesRec4 = 0
        ' With retries < 1 the body runs once.
        While bytesRec4 = 0 And retries < 1
            bytesRec4 = ReadRegister_RAW(Dev.lanDev, REQ, ANS)
            retries += 1
        End While
        If bytesRec4 = 0 Then
            Dim str$ = ""
            Call Disconnect(Dev.lanDev, str)
            ' On failure RegData becomes RegAddr.Length + 1 zeros.
            ReDim RegData(RegAddr.Length)
            Return 0
        End If
        Dim compare As Integer = RegAddr.Count * 2
        If bytesRec4 <> compare Then
            MsgBox("bytesRec4 (" & compare & ") = " & bytesRec4)
        End If
        ' RegData is sized by the bytes received, not by the count requested, so a short reply
        ' yields a shorter array.
        ReDim RegData((bytesRec4 \ 2) - 1)
        For i As Integer = 1 To bytesRec4 \ 2
            RegData(i - 1) = ANS((i - 1) * 2) * 256 + ANS((i - 1) * 2 + 1)
        Next
        Return bytesRec4
    End Function
    ''' <summary>
    ''' Returns 1 when the burst arrives and -2 after 11 failed passes. BurstArr must already hold
    ''' at least RegStop − RegStart + 1 elements.
    ''' </summary>
    Public Function ReadRegisterBurst(ByRef Dev As Form1.DeviceParams, ByVal RegAddr As UInt16, ByVal RegStart As UInt16, ByVal RegStop As UInt16, ByVal RegData As UInt16, ByRef BurstArr() As UInt16) As Integer
        Dim stat As Integer = -2

        Dim bytesOFRegisters As Integer
        ' RegStart 0 and RegStop 3 give 4 registers, which is 8 bytes.
        bytesOFRegisters = ((RegStop - RegStart) + 1) * 2 'For UInt16 2-bytes per port -> + 1 to read to (including) stop

        ' UInt16.MaxValue \ 16 = 4095, so the buffer is 4096 bytes and holds at most 2048
        ' registers.
        Dim Targetbuffer(UInt16.MaxValue \ 16) As Byte
        Dim seq As Integer = 0
        Do While stat <> 1
            Dim bytesRecBurst As Integer = 0
            Dim nbOfSequences = 0

            Do While bytesRecBurst < bytesOFRegisters And nbOfSequences < 1000
                ' Discards stale bytes so they are not mistaken for the new burst.
                If Dev.lanDev.Available > 0 Then
                    Dev.lanDev.Receive(Targetbuffer)
                End If

                ' Start goes to &H269 and stop to &H26B before the trigger on &H268. The 10 ms
                ' pauses separate the writes.
                WriteRegister(Dev.lanDev, &H269, RegStart)
                Threading.Thread.Sleep(10)
                WriteRegister(Dev.lanDev, &H26B, RegStop)
                Threading.Thread.Sleep(10)
                ' Only these two values of RegData start a transfer; any other value writes no
                ' trigger and ends the pass.
                If RegData = &H2E7 Then
                    WriteRegister(Dev.lanDev, &H268, &H6A8B)
                ElseIf RegData = &H2E5 Then
                    WriteRegister(Dev.lanDev, &H268, &H6A8C)
                Else
                    Exit Do
                End If

                Dim timeout As Integer = 0
                ' Polls in 1 ms sleeps, about 2000 ms at most, until the full burst is buffered.
                While Dev.lanDev.Available < bytesOFRegisters And timeout < 2000
                    timeout += 1
                    Threading.Thread.Sleep(1)
                End While

                ' If only part of the burst has arrived, the inner loop repeats: it drains the
                ' buffer, rewrites the registers and triggers again.
                If Dev.lanDev.Available >= bytesOFRegisters Then
                    bytesRecBurst = Dev.lanDev.Receive(Targetbuffer)
                    ' Unlike ReadRegister, burst data is little-endian: the low byte comes first.
                    For k = 0 To (RegStop - RegStart)
                        BurstArr(k) = Targetbuffer(2 * k) + Targetbuffer(2 * k + 1) * 256
                    Next
                    stat = 1
                ElseIf Dev.lanDev.Available = 0 Then
                    ' Nothing arrived within the wait: the pass ends.
                    Exit Do
                End If

                nbOfSequences += 1
            Loop
            If nbOfSequences >= 1000 Then
                Form1.AddToLogFile(Form1.LOGFILE_FULLPATHNAME, vbCr & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & vbCr)
                Form1.AddToLogFile(Form1.LOGFILE_FULLPATHNAME, "ReadRegisterBurst: Max. sequences reached during transfer of Frame" & vbCr)
            End If

            ' Each failed pass yields to the UI with DoEvents; the pass after seq reaches 11 is
            ' never started.
            If stat <> 1 Then
                seq += 1
                If seq > 10 Then
                    Exit Do
                Else
                    Application.DoEvents()
                End If
            End If
        Loop
        ReadRegisterBurst = stat
    End Function
    ''' <summary>
    ''' Reads one 4096-byte block selected by BlockNr, using the same drain, trigger, wait and retry
    ''' pattern as ReadRegisterBurst.
    ''' </summary>
    Public Function ReadRegisterFr(ByRef Dev As Form1.DeviceParams, ByVal BlockNr As UInt16, ByRef BurstArr() As Byte) As Integer
        Dim stat As Integer = -2

        ReDim BurstArr(4095)

        Dim Targetbuffer(4095) As Byte
        Dim seq As Integer = 0
        Do While stat <> 1
            Dim bytesRecBurst As Integer = 0
            Dim nbOfSequences = 0

            Do While bytesRecBurst < 4096 And nbOfSequences < 1000
                If Dev.lanDev.Available > 0 Then
                    Dev.lanDev.Receive(Targetbuffer)
                End If

                WriteRegister(Dev.lanDev, &H269, BlockNr)
                Threading.Thread.Sleep(10)
                WriteRegister(Dev.lanDev, &H268, &H6A89)

                Dim timeout As Integer = 0
                While Dev.lanDev.Available < 4096 And timeout < 2000
                    timeout += 1
                    Threading.Thread.Sleep(1)
                End While

                If Dev.lanDev.Available >= 4096 Then
                    bytesRecBurst = Dev.lanDev.Receive(Targetbuffer)
                    ' BurstArr now refers to Targetbuffer itself, so the array made by the earlier
                    ' ReDim is dropped.
                    BurstArr = Targetbuffer
                    stat = 1
                ElseIf Dev.lanDev.Available = 0 Then
                    Exit Do
                End If
                nbOfSequences += 1
            Loop
            If nbOfSequences >= 1000 Then
                Form1.AddToLogFile(Form1.LOGFILE_FULLPATHNAME, vbCr & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & vbCr)
                Form1.AddToLogFile(Form1.LOGFILE_FULLPATHNAME, "ReadRegisterHS: Max. sequences reached during transfer of Frame" & vbCr)
            End If

            If stat <> 1 Then
                seq += 1
                If seq > 10 Then
                    Exit Do
                Else
                    Application.DoEvents()
                End If
            End If
        Loop
        ReadRegisterFr = stat
    End Function
    ''' <summary>
    ''' Reads NumAddr packets of 8 bytes, each unpacked into 4 big-endian UInt16 values, so BurstArr
    ''' must hold 4 × NumAddr elements.
    ''' </summary>
    Public Function ReadRegisterHS(ByRef Dev As Form1.DeviceParams, ByVal StartAddr As UInt32, ByVal NumAddr As UInt16, ByRef BurstArr() As UInt16) As Integer
        Dim RetVal As Integer = -2

        Const MaxArraySizeBytes = 1024 * 16
        Dim TargetArr(MaxArraySizeBytes - 1) As Byte

        ' 16384 \ 8 = 2048 packets per command, which is what TargetArr can hold.
        Const MaxNumberPacketsPerCmd As Integer = MaxArraySizeBytes \ 8

        Dim CurrentPacket As Integer = 0

        'Loop as long as we do not have requested bytes of data in buffer
        While CurrentPacket < NumAddr

            ' NumAddr 5000 gives chunks of 2048, 2048 and 904, starting at StartAddr, StartAddr +
            ' 2048 and StartAddr + 4096.
            Dim requestSize = Math.Min(MaxNumberPacketsPerCmd, NumAddr - CurrentPacket)
            Dim CurrentStartAddr As UInt32 = StartAddr + CurrentPacket

            'Read one set of the requested number of addresses
            RetVal = ReadRegisterHSLAN_requestpackets(Dev, CurrentStartAddr, requestSize, TargetArr)

            'Translate to output array
            For i As Integer = 0 To (requestSize - 1)
                ' The output offset is 4 × CurrentPacket because each earlier packet filled four
                ' slots. A failed chunk is still copied before the loop exits.
                BurstArr(4 * CurrentPacket + 4 * i) = TargetArr(8 * i) * 256 + TargetArr(8 * i + 1)
                BurstArr(4 * CurrentPacket + 4 * i + 1) = TargetArr(8 * i + 2) * 256 + TargetArr(8 * i + 3)
                BurstArr(4 * CurrentPacket + 4 * i + 2) = TargetArr(8 * i + 4) * 256 + TargetArr(8 * i + 5)
                BurstArr(4 * CurrentPacket + 4 * i + 3) = TargetArr(8 * i + 6) * 256 + TargetArr(8 * i + 7)
            Next
            CurrentPacket += requestSize
            If RetVal <> 1 Then Exit While
        End While

        ' The first failed chunk ends the read and its status is returned; NumAddr = 0 sends
        ' nothing and returns -2.
        ReadRegisterHS = RetVal
    End Function
    ''' <summary>
    ''' Returns 1 if at least PacketsinthisSequence × 8 bytes land in Res, and -1 otherwise.
    ''' </summary>
    Private Function ReadRegisterHSLAN_requestpackets(ByRef Dev As Form1.DeviceParams, ByVal startaddrseq As UInt32, ByVal PacketsinthisSequence As Integer, ByRef Res() As Byte) As Integer

        Dim Targetbuffer(&H10000 - 1) As Byte

        Dim Status As Integer = -1

        'Read out the data
        Dim ProgBarDnoffset As Integer = 0
        Dim bytesRec2 As Integer = 0
        Dim BytesRecLocal As Integer = 0

        'Define default values for the LAN command
        Dim REGADDR_CONF As UInt16 = &H269
        Dim REGADDR_STARTADDLAN As UInt16 = &H26A
        Dim REGADDR_STARTADDHIGHSPEED As UInt16 = &H26B
        Dim REGADDR_COMMONCONTROL As UInt16 = &H268

        ' The 32-bit start is split in two: &H12345 puts &H2345 in &H269 and &H0001 in &H26A.
        Dim CurrentStartAddLAN As UInt16 = startaddrseq And &HFFFFUL
        ' ProgBarDnoffset is 0, so the offset term adds nothing and CurrentNumPacks equals the
        ' packet count.
        Dim CurrentStartAddHS As UInt16 = (startaddrseq \ &H10000) + (ProgBarDnoffset * &H1000)
        Dim CurrentNumPacks As UInt16 = PacketsinthisSequence / (2 ^ ProgBarDnoffset)

        Dim REGDATA_COMM As UInt16 = &H997E

        ' Four 5-byte write frames are packed into one 20-byte Send, ending with the trigger value
        ' on &H268.
        Dim Command(19) As Byte
        Command(0) = &H57 : Command(1) = REGADDR_CONF >> 8 : Command(2) = REGADDR_CONF Mod 256
        Command(3) = CurrentStartAddLAN >> 8 : Command(4) = CurrentStartAddLAN Mod 256
        Command(5) = &H57 : Command(6) = REGADDR_STARTADDLAN >> 8 : Command(7) = REGADDR_STARTADDLAN Mod 256
        Command(8) = CurrentStartAddHS >> 8 : Command(9) = CurrentStartAddHS Mod 256
        Command(10) = &H57 : Command(11) = REGADDR_STARTADDHIGHSPEED >> 8 : Command(12) = REGADDR_STARTADDHIGHSPEED Mod 256
        Command(13) = CurrentNumPacks >> 8 : Command(14) = CurrentNumPacks Mod 256
        Command(15) = &H57 : Command(16) = REGADDR_COMMONCONTROL >> 8 : Command(17) = REGADDR_COMMONCONTROL Mod 256
        Command(18) = REGDATA_COMM >> 8 : Command(19) = REGDATA_COMM Mod 256

        Dev.lanDev.Send(Command)
        Status = 1

        Dim Timeout As Integer = 0
        'Wait for the answer, get available bytes
        While bytesRec2 < (PacketsinthisSequence * 8) And Timeout < 2000
            While Dev.lanDev.Available = 0 And Timeout < 2000
                Timeout += 1
                Threading.Thread.Sleep(1)
            End While
            BytesRecLocal = 0
            If Dev.lanDev.Available > 0 Then
                BytesRecLocal = Dev.lanDev.Receive(Targetbuffer)
                Status = 1
            End If
            ' Each Receive is appended at offset bytesRec2, so pieces split across TCP segments
            ' are reassembled in order.
            Array.Copy(Targetbuffer, 0, Res, bytesRec2, BytesRecLocal)
            bytesRec2 += BytesRecLocal
        End While
        ' Fewer bytes than asked for when the wait ran out is a failed read.
        If bytesRec2 < (PacketsinthisSequence * 8) Then Status = -1

        Return Status

    End Function
    ''' <summary>
    ''' Returns the bytes from one Receive into ANS, or 0 if Send or Receive throws, because
    ''' numBytes stays at its default.
    ''' </summary>
    Private Function ReadRegister_RAW(ByRef LocalSocket As Socket, ByVal REQ() As Byte, ByRef ANS() As Byte) As Integer
        ' Leftover bytes are reported and read into ANS, where the real answer then overwrites
        ' them.
        If LocalSocket.Available > 0 Then
            MsgBox("LocalSocket.Available = " & LocalSocket.Available)
            LocalSocket.Receive(ANS)
        End If
        Try
            LocalSocket.Send(REQ)
        Catch ex As Exception
        End Try
        Dim numBytes As Integer
        Try
            numBytes = LocalSocket.Receive(ANS)
        Catch ex As Exception
        End Try
        Return numBytes
    End Function


End Class
