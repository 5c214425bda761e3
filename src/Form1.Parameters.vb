' Declares plain data classes that Form1 uses to hold device connection state, raw register
' buffers and decoded module readings. They carry no logic of their own, so whatever code fills or
' reads them must keep the flags and arrays consistent.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Most operations pair a request flag with a matching _Finished flag, all False on creation.
    ''' ft2Dev is built with each instance, while lanDev stays Nothing until assigned.
    ''' </summary>
    Public Class DeviceParams
        Public Connect As Boolean = False
        Public ConnectLAN As Boolean = False
        Public Connect_Finished As Boolean = False
        Public Disconnect As Boolean = False
        Public Disconnect_Finished As Boolean = False
        Public Refresh As Boolean = False
        Public Refresh_Finished As Boolean = False
        Public Init As Boolean = False
        Public Init_Finished As Boolean = False
        Public LastDeviceDescr As String
        Public LastDeviceIP As String
        ''' <summary>
        ''' Three separate link flags; nothing here stops more than one from being True at once.
        ''' </summary>
        Public IsConnectedByUSB2 As Boolean = False
        Public IsConnectedByUSB3 As Boolean = False
        Public IsConnectedByLAN As Boolean = False
        Public lanDev As System.Net.Sockets.Socket
        Public ft2Dev As FTD2XX_NET.FTDI = New FTD2XX_NET.FTDI()
    End Class

    Public Class RegBuffer
        ''' <summary>
        ''' VB array bounds are inclusive, so each buffer holds 1024 16-bit words, indices 0 to
        ''' 1023.
        ''' </summary>
        Public UI_Reg(1023) As UInt16
        Public LU_Reg(1023) As UInt16
    End Class

    Public Class WorkParameters
        Public BGW_Status As Int32 = 0

        ''' <summary>
        ''' DevLU and DevList are created with each WorkParameters, so neither starts as Nothing;
        ''' DevList starts empty.
        ''' </summary>
        Public DevLU As DeviceParams = New DeviceParams()
        Public DevList As List(Of String) = New List(Of String)

        Public LU_FirmwareBCD As UInt16
        Public LU_NoOfLasers As UInt16
        Public LU_ModuleTypeString As String
        Public LU_SerialNumber As UInt16
        Public LU_BoardTemperature As Double
        Public LU_BoardTemperature2 As Double

        ''' <summary>
        ''' Bound 3 gives four entries, indices 0 to 3. LU_NoOfLasers is stored separately and does
        ''' not change these sizes.
        ''' </summary>
        Public LU_ModCap(3) As UInt16

        Public LU_DFB_Frequency(3) As UInt16
        Public LU_MinimumOpticalPower(3) As UInt16
        Public LU_MaximumOpticalPower(3) As UInt16


        ''' <summary>
        ''' Each frequency is kept as two integer parts plus a Double; nothing here combines them,
        ''' so the Double only reflects whatever code last set it.
        ''' </summary>
        Public LU_MinFrequencyTHz(3) As UInt16
        Public LU_MinFrequencyGHzX10(3) As UInt16
        Public LU_MinFrequency(3) As Double

        Public LU_MaxFrequencyTHz(3) As UInt16
        Public LU_MaxFrequencyGHzX10(3) As UInt16
        Public LU_MaxFrequency(3) As Double

        Public LU_MinimumGridSpacing(3) As UInt16
        Public LU_MaximumGridSpacing(3) As UInt16
        Public LU_CurrentGridSpacing(3) As UInt16
        Public LU_MaxChannels(3) As Double
        Public LU_LaserTemperature(3) As Double

        Public LU_CurrentChannel(3) As UInt16
        Public LU_EnStatus(3) As UInt16
        Public LU_TargetPower(3) As UInt16
        Public LU_CurrentFShift(3) As UInt16
        Public LU_CurrentWhisper(3) As UInt16

        Public LU_DFB_Temperature_mC(3) As UInt16
        Public LU_DFB_Current_uAx10(3) As UInt16
        Public LU_DFB_Power_uW(3) As UInt16

        Public LU_StartFrequencyTHz(3) As UInt16
        Public LU_StartFrequencyGHzX10(3) As UInt16
        Public LU_StartFrequency(3) As Double

        Public LU_ChannelFrequencyTHz(3) As UInt16
        Public LU_ChannelFrequencyGHzX10(3) As UInt16
        Public LU_ChannelFrequency(3) As Double


        Public LU_CurrentPower(3) As UInt16


    End Class
End Class
