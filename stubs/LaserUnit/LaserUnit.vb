' Stand-in for the laser unit: there is no device here. It listens on 127.0.0.1:5025, keeps 1024
' 16-bit registers loaded from registers.txt beside it, and answers the register frames that
' COM_LAN sends, the same frames that COM_DEV sends over USB. Addresses wrap around at 1024.
Public Class LaserUnit
    Public Registers(1023) As UInt16
    Private Listener As New TcpListener(IPAddress.Loopback, 5025)
    Private Clients As New List(Of TcpClient)

    ''' <summary>
    ''' Each line of the data file is an address and a value (VB literals such as &amp;H1010 too);
    ''' lines starting with ' are comments.
    ''' </summary>
    Public Sub New(DataFile As String)
        For Each Line As String In File.ReadAllLines(DataFile)
            Dim Parts As String() = Line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If Parts.Length = 2 AndAlso Not Parts(0).StartsWith("'") Then Registers(CInt(Parts(0))) = CUShort(CInt(Parts(1)))
        Next
    End Sub

    Public Sub Start()
        Listener.Start()
        Dim Accepting As New Threading.Thread(AddressOf AcceptClients) With {.IsBackground = True}
        Accepting.Start()
    End Sub

    Public Sub [Stop]()
        Listener.Stop()
        SyncLock Clients
            For Each Client As TcpClient In Clients
                Client.Close()
            Next
        End SyncLock
    End Sub

    Private Sub AcceptClients()
        Try
            Do
                Dim Client As TcpClient = Listener.AcceptTcpClient()
                SyncLock Clients
                    Clients.Add(Client)
                End SyncLock
                Dim Serving As New Threading.Thread(Sub() Serve(Client)) With {.IsBackground = True}
                Serving.Start()
            Loop
        Catch ex As SocketException
            ' The listener was stopped.
        End Try
    End Sub

    Private Sub Serve(Client As TcpClient)
        Client.NoDelay = True
        Dim Stream As NetworkStream = Client.GetStream()
        Try
            Do
                Select Case Stream.ReadByte()
                    Case &H52
                        Reply(Stream, New Long() {ReadWord(Stream)}, True)
                    Case &H57
                        Dim Address As Integer = ReadWord(Stream)
                        Store(Stream, Address, ReadWord(Stream))
                    Case &H4D
                        Dim Addresses(ReadByteOf(Stream) - 1) As Long
                        For i As Integer = 0 To Addresses.Length - 1
                            Addresses(i) = ReadWord(Stream)
                        Next
                        Reply(Stream, Addresses, True)
                    Case -1
                        Exit Do
                End Select
            Loop
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is ObjectDisposedException
            ' The client went away.
        End Try
        Client.Close()
    End Sub

    ''' <summary>
    ''' A write of a trigger value to &amp;H268 starts a block transfer set up in &amp;H269 to
    ''' &amp;H26B.
    ''' </summary>
    Private Sub Store(Stream As NetworkStream, Address As Integer, Value As Integer)
        SyncLock Registers
            Registers(Address Mod 1024) = CUShort(Value)
        End SyncLock
        If Address <> &H268 Then Exit Sub
        Select Case Value
            Case &H6A8B, &H6A8C
                Reply(Stream, Range(Registers(&H269), CLng(Registers(&H26B)) - Registers(&H269) + 1), False)
            Case &H6A89
                Reply(Stream, Range(Registers(&H269) * 2048L, 2048), False)
            Case &H997E
                Reply(Stream, Range((Registers(&H26A) * 65536L + Registers(&H269)) * 4, Registers(&H26B) * 4L), True)
        End Select
    End Sub

    Private Shared Function Range(First As Long, Count As Long) As Long()
        Dim Addresses(CInt(Math.Max(0, Count)) - 1) As Long
        For i As Integer = 0 To Addresses.Length - 1
            Addresses(i) = First + i
        Next
        Return Addresses
    End Function

    Private Sub Reply(Stream As NetworkStream, Addresses As Long(), HighByteFirst As Boolean)
        Dim Data(2 * Addresses.Length - 1) As Byte
        SyncLock Registers
            For i As Integer = 0 To Addresses.Length - 1
                Dim Value As UInt16 = Registers(CInt(Addresses(i) Mod 1024))
                Data(2 * i) = CByte(If(HighByteFirst, Value >> 8, Value And &HFF))
                Data(2 * i + 1) = CByte(If(HighByteFirst, Value And &HFF, Value >> 8))
            Next
        End SyncLock
        Stream.Write(Data, 0, Data.Length)
    End Sub

    Private Shared Function ReadWord(Stream As NetworkStream) As Integer
        Return ReadByteOf(Stream) * 256 + ReadByteOf(Stream)
    End Function

    Private Shared Function ReadByteOf(Stream As NetworkStream) As Integer
        Dim Value As Integer = Stream.ReadByte()
        If Value < 0 Then Throw New IOException("The client went away.")
        Return Value
    End Function
End Class

Module Program
    Sub Main()
        Dim Unit As New LaserUnit(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registers.txt"))
        Unit.Start()
        Console.WriteLine("Laser unit stand-in listening on 127.0.0.1:5025")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
