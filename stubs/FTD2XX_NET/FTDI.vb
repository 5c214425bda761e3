' Stand-in for FTDI's managed D2XX wrapper (FTD2XX_NET), with only the members that LU_GUI calls.
' There is no USB bus here: the devices are those named in the environment variable
' FTD2XX_DEVICES, entries separated by ';', each 'description=host:port'. An opened device carries
' its bytes over TCP to that address, so that pointed at the laser unit stand-in the USB path runs.
Public Class FTDI

    Public Enum FT_STATUS
        FT_OK = 0
        FT_DEVICE_NOT_FOUND = 2
        FT_DEVICE_NOT_OPENED = 3
        FT_IO_ERROR = 4
    End Enum

    Public Class FT_DEVICE_INFO_NODE
        Public Description As String
    End Class

    Private Client As TcpClient

    Private Shared Function Devices() As String()
        Dim List As String = Environment.GetEnvironmentVariable("FTD2XX_DEVICES")
        If List Is Nothing Then List = ""
        Return List.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Public Function GetNumberOfDevices(ByRef devcount As UInt32) As FT_STATUS
        devcount = CUInt(Devices().Length)
        Return FT_STATUS.FT_OK
    End Function

    Public Function GetDeviceList(devicelist As FT_DEVICE_INFO_NODE()) As FT_STATUS
        Dim Entries As String() = Devices()
        For i As Integer = 0 To Math.Min(Entries.Length, devicelist.Length) - 1
            devicelist(i) = New FT_DEVICE_INFO_NODE With {.Description = Entries(i).Substring(0, Entries(i).LastIndexOf("="c))}
        Next
        Return FT_STATUS.FT_OK
    End Function

    Public Function OpenByDescription(description As String) As FT_STATUS
        For Each Entry As String In Devices()
            Dim Split As Integer = Entry.LastIndexOf("="c)
            If Entry.Substring(0, Split) = description Then
                Dim Address As String() = Entry.Substring(Split + 1).Split(":"c)
                Try
                    Client = New TcpClient(Address(0), CInt(Address(1))) With {.NoDelay = True}
                    Return FT_STATUS.FT_OK
                Catch ex As SocketException
                    Return FT_STATUS.FT_DEVICE_NOT_OPENED
                End Try
            End If
        Next
        Return FT_STATUS.FT_DEVICE_NOT_FOUND
    End Function

    ''' <summary>
    ''' Timeouts are in milliseconds; 0, the default, waits without end.
    ''' </summary>
    Public Function SetTimeouts(ReadTimeout As UInt32, WriteTimeout As UInt32) As FT_STATUS
        If Client Is Nothing Then Return FT_STATUS.FT_DEVICE_NOT_OPENED
        Client.ReceiveTimeout = CInt(ReadTimeout)
        Client.SendTimeout = CInt(WriteTimeout)
        Return FT_STATUS.FT_OK
    End Function

    Public Function Write(dataBuffer As Byte(), numBytesToWrite As Int32, ByRef numBytesWritten As UInt32) As FT_STATUS
        numBytesWritten = 0
        If Client Is Nothing Then Return FT_STATUS.FT_DEVICE_NOT_OPENED
        Try
            Client.GetStream().Write(dataBuffer, 0, numBytesToWrite)
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is InvalidOperationException
            Return FT_STATUS.FT_IO_ERROR
        End Try
        numBytesWritten = CUInt(numBytesToWrite)
        Return FT_STATUS.FT_OK
    End Function

    ''' <summary>
    ''' Like the driver's read, a timeout is no error: numBytesRead then tells how many came.
    ''' </summary>
    Public Function Read(dataBuffer As Byte(), numBytesToRead As UInt32, ByRef numBytesRead As UInt32) As FT_STATUS
        numBytesRead = 0
        If Client Is Nothing Then Return FT_STATUS.FT_DEVICE_NOT_OPENED
        Try
            While numBytesRead < numBytesToRead
                Dim Count As Integer = Client.GetStream().Read(dataBuffer, CInt(numBytesRead), CInt(numBytesToRead - numBytesRead))
                If Count = 0 Then Return FT_STATUS.FT_IO_ERROR
                numBytesRead += CUInt(Count)
            End While
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is InvalidOperationException
        End Try
        Return FT_STATUS.FT_OK
    End Function

    Public Function Close() As FT_STATUS
        If Client Is Nothing Then Return FT_STATUS.FT_DEVICE_NOT_OPENED
        Client.Close()
        Client = Nothing
        Return FT_STATUS.FT_OK
    End Function
End Class
