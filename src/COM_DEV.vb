Imports FTD2XX_NET

''' <summary>
''' The device layer under Form1. Over USB the register frames go through the FTDI object in
''' DeviceParams.ft2Dev; over LAN the same frames go through COM_LAN on DeviceParams.lanDev.
''' </summary>
Public Class COM_DEV
    Private LAN As New COM_LAN

    ''' <summary>
    ''' DevList is refilled with the description of every FTDI device found.
    ''' </summary>
    Public Sub USB_CreateList(ByRef DevList As List(Of String))
        Dim ft As New FTDI
        Dim DevCount As UInt32 = 0
        DevList.Clear()
        If ft.GetNumberOfDevices(DevCount) <> FTDI.FT_STATUS.FT_OK Or DevCount = 0 Then Exit Sub
        Dim Nodes(DevCount - 1) As FTDI.FT_DEVICE_INFO_NODE
        If ft.GetDeviceList(Nodes) <> FTDI.FT_STATUS.FT_OK Then Exit Sub
        For Each Node As FTDI.FT_DEVICE_INFO_NODE In Nodes
            DevList.Add(Node.Description)
        Next
    End Sub

    ''' <summary>
    ''' Reads wait at most 4 seconds, as over LAN.
    ''' </summary>
    Public Function USB_Connect(ByRef Dev As Form1.DeviceParams, Description As String) As FTDI.FT_STATUS
        Dim Status As FTDI.FT_STATUS = Dev.ft2Dev.OpenByDescription(Description)
        If Status = FTDI.FT_STATUS.FT_OK Then
            Dev.ft2Dev.SetTimeouts(4000, 4000)
            Dev.IsConnectedByUSB2 = True
        End If
        Return Status
    End Function

    Public Sub USB_Disconnect(ByRef Dev As Form1.DeviceParams)
        Dev.ft2Dev.Close()
        Dev.IsConnectedByUSB2 = False
    End Sub

    Public Function LAN_Connect(ByRef Dev As Form1.DeviceParams) As Integer
        Dim ResStr As String = ""
        Dim Result As Integer = LAN.Connect(Dev.lanDev, Dev.LastDeviceIP, ResStr)
        If Result = 1 Then Dev.IsConnectedByLAN = True
        Return Result
    End Function

    Public Sub LAN_Disconnect(ByRef Dev As Form1.DeviceParams)
        Dim ResStr As String = ""
        LAN.Disconnect(Dev.lanDev, ResStr)
        Dev.IsConnectedByLAN = False
    End Sub

    ''' <summary>
    ''' Returns the number of bytes received, so less than 1 is a failure.
    ''' </summary>
    Public Function ReadRegister(ByRef Dev As Form1.DeviceParams, RegAddr As UInt16, ByRef RegData As UInt16) As Integer
        If Dev.IsConnectedByLAN Then Return LAN.ReadRegister(Dev.lanDev, RegAddr, RegData)
        Dim ANS(1) As Byte
        Dim BytesRead As UInt32 = 0
        Dim REQ() As Byte = {&H52, RegAddr >> 8, RegAddr Mod 256}
        Dev.ft2Dev.Write(REQ, REQ.Length, 0)
        Dev.ft2Dev.Read(ANS, 2, BytesRead)
        ' High byte first, as over LAN.
        RegData = If(BytesRead = 2, ANS(0) * 256 + ANS(1), 0)
        Return BytesRead
    End Function

    Public Function WriteRegister(ByRef Dev As Form1.DeviceParams, RegAddr As UInt16, RegData As UInt16) As Integer
        If Dev.IsConnectedByLAN Then Return LAN.WriteRegister(Dev.lanDev, RegAddr, RegData)
        Dim REQ() As Byte = {&H57, RegAddr >> 8, RegAddr Mod 256, RegData >> 8, RegData Mod 256}
        Return If(Dev.ft2Dev.Write(REQ, REQ.Length, 0) = FTDI.FT_STATUS.FT_OK, 1, 0)
    End Function
End Class
