' Polls a laser unit connected by USB or LAN once per call, keeps a local register image in step
' with the device, and unpacks that image into per-laser values on the work parameters. On a
' pending init request it waits for the device's init status to reach zero. It then reads
' identity, limits and per-laser settings once, and copies the device image into the user-side
' image. Every pass reads a fixed set of per-laser registers, writes back user-side changes under
' one condition, and recomputes derived frequency, temperature and channel-count values. Laser n
' uses the 128-register block starting at 128*n, so one offset addresses the same setting on each
' laser.
Option Strict On
Option Explicit On 
Option Infer Off
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs one synchronisation pass against param.DevLU and stores results in param. Any read or
    ''' write returning less than 1 ends the pass at once, leaving later fields with their earlier
    ''' values. ByRef lets the updates reach the caller's variable even if WorkParameters is a value
    ''' type.
    ''' </summary>
    Public Sub SYNC(ByRef param As WorkParameters)
        ' Status is reset at the start of every pass, before any device access.
        param.BGW_Status = 0


        ' These three checks run on every pass, before the connection test below.
        CheckRefresh(param.DevLU, param.DevList)
        CheckDisconnect(param.DevLU)
        CheckConnect(param.DevLU)

        ' Register traffic only happens while one of the two links is up; otherwise the pass just
        ' ends with the final sleep.
        If (param.DevLU.IsConnectedByUSB2 Or param.DevLU.IsConnectedByLAN) Then

            ' Disconnect works as a one-shot request: the flag is cleared before the call, so it
            ' acts once even if the call fails.
            If param.DevLU.Disconnect Then
                param.DevLU.Disconnect = False
                Comm.USB_Disconnect(param.DevLU)
            End If

            ' Init is also one-shot and is cleared before any read, so an early exit in this block
            ' does not retry the initialization on the next pass unless Init is set again.
            If param.DevLU.Init Then
                param.DevLU.Init = False

                Dim InitStatus As UInt16

                ' Register 1 is read twice in a row; only the value from the second read enters
                ' the wait loop.
                If (Comm.ReadRegister(param.DevLU, 1, InitStatus) < 1) Then
                    Exit Sub
                End If

                If (Comm.ReadRegister(param.DevLU, 1, InitStatus) < 1) Then
                    Exit Sub
                End If

                ' Busy-waits until the device reports a zero init status, sending the high byte as
                ' progress every 10 ms. DoEvents keeps the message queue moving during the wait.
                ' Example: a status of 0x3200 reports 50.
                While InitStatus > 0
                    Dim Status8 As UInt16 = InitStatus >> 8
                    BGW.ReportProgress(Status8)
                    Application.DoEvents()
                    Thread.Sleep(10)
                    If (Comm.ReadRegister(param.DevLU, 1, InitStatus) < 1) Then
                        Exit Sub
                    End If
                End While


                If Comm.ReadRegister(param.DevLU, 64, param.LU_FirmwareBCD) < 1 Then
                    Exit Sub
                End If

                ' The laser count is clamped to 1..4 before the read result is checked, so even a
                ' failed read leaves a count the later loops and array indexes accept. Examples: 0
                ' becomes 1 and 7 becomes 4.
                Dim ReadResult As Integer = Comm.ReadRegister(param.DevLU, 2, param.LU_NoOfLasers)
                param.LU_NoOfLasers = CUShort(Math.Max(1, Math.Min(4, CInt(param.LU_NoOfLasers))))
                If ReadResult < 1 Then
                    Exit Sub
                End If

                ' Builds a 32-character text from registers 68..83, taking the high byte and then
                ' the low byte of each register as characters.
                param.LU_ModuleTypeString = ""
                For index As Integer = 0 To 15
                    If Comm.ReadRegister(param.DevLU, CUShort(68 + index), RegValue) < 1 Then
                        Exit Sub
                    End If
                    param.LU_ModuleTypeString = param.LU_ModuleTypeString & Chr(RegValue >> 8) & Chr(RegValue Mod 256)
                Next

                If Comm.ReadRegister(param.DevLU, 65, param.LU_SerialNumber) < 1 Then
                    Exit Sub
                End If

                If Comm.ReadRegister(param.DevLU, 51, RegValue) < 1 Then
                    Exit Sub
                End If
                ' The raw value is in sixteenths of a degree, so 400 becomes 25.
                param.LU_BoardTemperature = RegValue / 16

                If Comm.ReadRegister(param.DevLU, 52, RegValue) < 1 Then
                    Exit Sub
                End If
                param.LU_BoardTemperature2 = RegValue / 16
                ' Readings above 100 after scaling are replaced by 0.
                If param.LU_BoardTemperature2 > 100 Then
                    param.LU_BoardTemperature2 = 0
                End If

                If Comm.ReadRegister(param.DevLU, 3, param.LU_ModCap(0)) < 1 Then
                    Exit Sub
                End If
                If Comm.ReadRegister(param.DevLU, 4, param.LU_ModCap(1)) < 1 Then
                    Exit Sub
                End If
                If Comm.ReadRegister(param.DevLU, 5, param.LU_ModCap(2)) < 1 Then
                    Exit Sub
                End If
                If Comm.ReadRegister(param.DevLU, 6, param.LU_ModCap(3)) < 1 Then
                    Exit Sub
                End If

                ' The register at offset 30 of each laser block is read into the zero-based
                ' frequency slot. For laser 1 that is register 158, and for laser 2 it is 286.
                For index As Integer = 1 To param.LU_NoOfLasers
                    If Comm.ReadRegister(param.DevLU, CUShort(128 * index + 30), param.LU_DFB_Frequency(index - 1)) < 1 Then
                        Exit Sub
                    End If
                Next

                ' Registers 208..214 hold laser 1's power, frequency and grid-spacing limits. The
                ' matching blocks for lasers 2..4 sit 128 registers higher each time, at 336, 464
                ' and 592.
                If Comm.ReadRegister(param.DevLU, 208, param.LU_MinimumOpticalPower(0)) < 1 Then
                    Exit Sub
                End If

                If Comm.ReadRegister(param.DevLU, 209, param.LU_MaximumOpticalPower(0)) < 1 Then
                    Exit Sub
                End If

                If Comm.ReadRegister(param.DevLU, 210, param.LU_MinFrequencyTHz(0)) < 1 Then
                    Exit Sub
                End If

                If Comm.ReadRegister(param.DevLU, 211, param.LU_MinFrequencyGHzX10(0)) < 1 Then
                    Exit Sub
                End If
                ' Frequencies are split into whole THz plus a remainder in tenths of GHz. Dividing
                ' that remainder by 10000 gives THz, so 193 and 1250 give 193.125.
                param.LU_MinFrequency(0) = param.LU_MinFrequencyTHz(0) + param.LU_MinFrequencyGHzX10(0) / 10000

                If Comm.ReadRegister(param.DevLU, 212, param.LU_MaxFrequencyTHz(0)) < 1 Then
                    Exit Sub
                End If

                If Comm.ReadRegister(param.DevLU, 213, param.LU_MaxFrequencyGHzX10(0)) < 1 Then
                    Exit Sub
                End If
                param.LU_MaxFrequency(0) = param.LU_MaxFrequencyTHz(0) + param.LU_MaxFrequencyGHzX10(0) / 10000


                If Comm.ReadRegister(param.DevLU, 214, param.LU_MinimumGridSpacing(0)) < 1 Then
                    Exit Sub
                End If

                ' Lasers beyond the reported count keep their previous limit values.
                If param.LU_NoOfLasers > 1 Then
                    If Comm.ReadRegister(param.DevLU, 336, param.LU_MinimumOpticalPower(1)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 337, param.LU_MaximumOpticalPower(1)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 338, param.LU_MinFrequencyTHz(1)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 339, param.LU_MinFrequencyGHzX10(1)) < 1 Then
                        Exit Sub
                    End If
                    param.LU_MinFrequency(1) = param.LU_MinFrequencyTHz(1) + param.LU_MinFrequencyGHzX10(1) / 10000

                    If Comm.ReadRegister(param.DevLU, 340, param.LU_MaxFrequencyTHz(1)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 341, param.LU_MaxFrequencyGHzX10(1)) < 1 Then
                        Exit Sub
                    End If
                    param.LU_MaxFrequency(1) = param.LU_MaxFrequencyTHz(1) + param.LU_MaxFrequencyGHzX10(1) / 10000

                    If Comm.ReadRegister(param.DevLU, 342, param.LU_MinimumGridSpacing(1)) < 1 Then
                        Exit Sub
                    End If
                End If

                If param.LU_NoOfLasers > 2 Then
                    If Comm.ReadRegister(param.DevLU, 464, param.LU_MinimumOpticalPower(2)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 465, param.LU_MaximumOpticalPower(2)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 466, param.LU_MinFrequencyTHz(2)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 467, param.LU_MinFrequencyGHzX10(2)) < 1 Then
                        Exit Sub
                    End If
                    param.LU_MinFrequency(2) = param.LU_MinFrequencyTHz(2) + param.LU_MinFrequencyGHzX10(2) / 10000

                    If Comm.ReadRegister(param.DevLU, 468, param.LU_MaxFrequencyTHz(2)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 469, param.LU_MaxFrequencyGHzX10(2)) < 1 Then
                        Exit Sub
                    End If
                    param.LU_MaxFrequency(2) = param.LU_MaxFrequencyTHz(2) + param.LU_MaxFrequencyGHzX10(2) / 10000

                    If Comm.ReadRegister(param.DevLU, 470, param.LU_MinimumGridSpacing(2)) < 1 Then
                        Exit Sub
                    End If
                End If

                If param.LU_NoOfLasers > 3 Then
                    If Comm.ReadRegister(param.DevLU, 592, param.LU_MinimumOpticalPower(3)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 593, param.LU_MaximumOpticalPower(3)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 594, param.LU_MinFrequencyTHz(3)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 595, param.LU_MinFrequencyGHzX10(3)) < 1 Then
                        Exit Sub
                    End If
                    param.LU_MinFrequency(3) = param.LU_MinFrequencyTHz(3) + param.LU_MinFrequencyGHzX10(3) / 10000

                    If Comm.ReadRegister(param.DevLU, 596, param.LU_MaxFrequencyTHz(3)) < 1 Then
                        Exit Sub
                    End If

                    If Comm.ReadRegister(param.DevLU, 597, param.LU_MaxFrequencyGHzX10(3)) < 1 Then
                        Exit Sub
                    End If
                    param.LU_MaxFrequency(3) = param.LU_MaxFrequencyTHz(3) + param.LU_MaxFrequencyGHzX10(3) / 10000

                    If Comm.ReadRegister(param.DevLU, 598, param.LU_MinimumGridSpacing(3)) < 1 Then
                        Exit Sub
                    End If
                End If
                ' Grid spacing is used below as a divisor in the channel count, so a reported zero
                ' becomes 1. This runs for all four slots, whatever the laser count.
                If param.LU_MinimumGridSpacing(0) = 0 Then param.LU_MinimumGridSpacing(0) = 1
                If param.LU_MinimumGridSpacing(1) = 0 Then param.LU_MinimumGridSpacing(1) = 1
                If param.LU_MinimumGridSpacing(2) = 0 Then param.LU_MinimumGridSpacing(2) = 1
                If param.LU_MinimumGridSpacing(3) = 0 Then param.LU_MinimumGridSpacing(3) = 1

                ' The upper grid-spacing limit is fixed at 200 for every slot rather than read
                ' from the device.
                param.LU_MaximumGridSpacing(0) = 200
                param.LU_MaximumGridSpacing(1) = 200
                param.LU_MaximumGridSpacing(2) = 200
                param.LU_MaximumGridSpacing(3) = 200


                ' Per-laser offsets read during init into the device image. With laser 1's base of
                ' 128 they land on 180 (grid spacing), 176 (channel), 177 (target power), 178
                ' (enable status), 226, 236, 151 and 152. These are the same indexes unpacked just
                ' below.
                Dim RegList As UInt16() = {52, 48, 49, 50, 98, 108, 23, 24}
                For Each RegIdx As UInt16 In RegList

                    ' Each offset is read for laser 1 and then only for the lasers that exist, so
                    ' the image for absent lasers keeps its old contents.
                    If Comm.ReadRegister(param.DevLU, CUShort(128 + RegIdx), rb.LU_Reg(128 + RegIdx)) < 1 Then Exit Sub
                    If param.LU_NoOfLasers > 1 Then
                        If Comm.ReadRegister(param.DevLU, CUShort(256 + RegIdx), rb.LU_Reg(256 + RegIdx)) < 1 Then Exit Sub
                    End If
                    If param.LU_NoOfLasers > 2 Then
                        If Comm.ReadRegister(param.DevLU, CUShort(384 + RegIdx), rb.LU_Reg(384 + RegIdx)) < 1 Then Exit Sub
                    End If
                    If param.LU_NoOfLasers > 3 Then
                        If Comm.ReadRegister(param.DevLU, CUShort(512 + RegIdx), rb.LU_Reg(512 + RegIdx)) < 1 Then Exit Sub
                    End If
                Next
                ' The values for all four slots are copied out regardless of laser count; absent
                ' lasers get whatever the image already holds.
                param.LU_CurrentGridSpacing(0) = rb.LU_Reg(180)
                param.LU_CurrentGridSpacing(1) = rb.LU_Reg(308)
                param.LU_CurrentGridSpacing(2) = rb.LU_Reg(436)
                param.LU_CurrentGridSpacing(3) = rb.LU_Reg(564)

                ' LU_StartFrequency is only computed later in the sync section, so here it holds
                ' the value from an earlier pass, or its initial value. The span in THz times
                ' 10000 gives tenths of GHz, which is then divided by the spacing in the same
                ' unit. Example: 196.1 - 191.5 = 4.6 gives 46000; 46000 / 500 = 92, so the count
                ' is 93 channels.
                param.LU_MaxChannels(0) = Math.Floor((param.LU_MaxFrequency(0) - param.LU_StartFrequency(0)) * 10000 / param.LU_CurrentGridSpacing(0)) + 1
                If param.LU_NoOfLasers > 1 Then
                    param.LU_MaxChannels(1) = Math.Floor((param.LU_MaxFrequency(1) - param.LU_StartFrequency(1)) * 10000 / param.LU_CurrentGridSpacing(1)) + 1
                End If
                If param.LU_NoOfLasers > 2 Then
                    param.LU_MaxChannels(2) = Math.Floor((param.LU_MaxFrequency(2) - param.LU_StartFrequency(2)) * 10000 / param.LU_CurrentGridSpacing(2)) + 1
                End If
                If param.LU_NoOfLasers > 3 Then
                    param.LU_MaxChannels(3) = Math.Floor((param.LU_MaxFrequency(3) - param.LU_StartFrequency(3)) * 10000 / param.LU_CurrentGridSpacing(3)) + 1
                End If


                param.LU_CurrentChannel(0) = rb.LU_Reg(176)
                param.LU_CurrentChannel(1) = rb.LU_Reg(304)
                param.LU_CurrentChannel(2) = rb.LU_Reg(432)
                param.LU_CurrentChannel(3) = rb.LU_Reg(560)

                param.LU_EnStatus(0) = rb.LU_Reg(178)
                param.LU_EnStatus(1) = rb.LU_Reg(306)
                param.LU_EnStatus(2) = rb.LU_Reg(434)
                param.LU_EnStatus(3) = rb.LU_Reg(562)

                param.LU_TargetPower(0) = rb.LU_Reg(177)
                param.LU_TargetPower(1) = rb.LU_Reg(305)
                param.LU_TargetPower(2) = rb.LU_Reg(433)
                param.LU_TargetPower(3) = rb.LU_Reg(561)

                param.LU_CurrentFShift(0) = rb.LU_Reg(226)
                param.LU_CurrentFShift(1) = rb.LU_Reg(354)
                param.LU_CurrentFShift(2) = rb.LU_Reg(482)
                param.LU_CurrentFShift(3) = rb.LU_Reg(610)

                param.LU_CurrentWhisper(0) = rb.LU_Reg(236)
                param.LU_CurrentWhisper(1) = rb.LU_Reg(364)
                param.LU_CurrentWhisper(2) = rb.LU_Reg(492)
                param.LU_CurrentWhisper(3) = rb.LU_Reg(620)

                param.LU_DFB_Temperature_mC(0) = rb.LU_Reg(151)
                param.LU_DFB_Temperature_mC(1) = rb.LU_Reg(279)
                param.LU_DFB_Temperature_mC(2) = rb.LU_Reg(407)
                param.LU_DFB_Temperature_mC(3) = rb.LU_Reg(535)

                param.LU_DFB_Current_uAx10(0) = rb.LU_Reg(152)
                param.LU_DFB_Current_uAx10(1) = rb.LU_Reg(280)
                param.LU_DFB_Current_uAx10(2) = rb.LU_Reg(408)
                param.LU_DFB_Current_uAx10(3) = rb.LU_Reg(536)


                ' Marks initialization as done. The sync loop below tests this flag to decide
                ' whether user-side values may be written.
                param.DevLU.Init_Finished = True

                ' The user-side image is made identical to the device image, so the compare in the
                ' sync loop finds no differences straight after init. Both arrays must hold at
                ' least 1024 entries.
                Array.Copy(rb.LU_Reg, rb.UI_Reg, 1024)
            End If


            ' Set when any register was written during this pass, to add an extra settle delay at
            ' the end.
            Dim Write As Boolean = False

            Dim Reg_Idx As UInt16
            ' Offsets refreshed on every pass, covering 15 per laser. Each offset is visited for
            ' lasers 1..LU_NoOfLasers in turn, so laser 2's offset 48 maps to register 304.
            Dim List As UInt16() = {48, 49, 50, 52, 53, 54, 64, 65, 66, 67, 98, 108, 23, 24, 29}

            Reg_Idx = 0

            For Each RegOffset As UInt16 In List

                For index As UInt16 = 1 To param.LU_NoOfLasers
                    Reg_Idx = CUShort(index * 128 + RegOffset)
                    ' The live device value is always read first, even if a write follows.
                    If (Comm.ReadRegister(param.DevLU, Reg_Idx, RegValue) < 1) Then
                        Exit Sub
                    End If
                    ' A user-side value is written to the device only when it differs from the
                    ' device image and Init_Finished is False. After a successful write the device
                    ' image takes the written value.
                    If (rb.LU_Reg(Reg_Idx) <> rb.UI_Reg(Reg_Idx)) And (Not param.DevLU.Init_Finished) Then
                        Write = True
                        If Comm.WriteRegister(param.DevLU, Reg_Idx, rb.UI_Reg(Reg_Idx)) < 1 Then Exit Sub
                        rb.LU_Reg(Reg_Idx) = rb.UI_Reg(Reg_Idx)
                    Else
                        ' In every other case the device wins: a changed reading overwrites both
                        ' images, replacing any pending user-side edit for that register.
                        If (RegValue <> rb.LU_Reg(Reg_Idx)) Then
                            rb.LU_Reg(Reg_Idx) = RegValue
                            rb.UI_Reg(Reg_Idx) = RegValue
                        End If
                    End If
                Next
            Next


            ' Unpacks laser 1 from its block at 128. The other lasers below use the same offsets
            ' from 256, 384 and 512.
            param.LU_CurrentChannel(0) = rb.LU_Reg(176)
            param.LU_TargetPower(0) = rb.LU_Reg(177)
            param.LU_EnStatus(0) = rb.LU_Reg(178)
            param.LU_CurrentGridSpacing(0) = rb.LU_Reg(180)
            param.LU_ChannelFrequencyTHz(0) = rb.LU_Reg(192)
            param.LU_ChannelFrequencyGHzX10(0) = rb.LU_Reg(193)
            param.LU_StartFrequencyTHz(0) = rb.LU_Reg(181)
            param.LU_StartFrequencyGHzX10(0) = rb.LU_Reg(182)
            ' Laser temperature is stored in hundredths of a degree, so 2550 becomes 25.5.
            param.LU_LaserTemperature(0) = rb.LU_Reg(195) / 100
            param.LU_CurrentPower(0) = rb.LU_Reg(194)
            param.LU_CurrentFShift(0) = rb.LU_Reg(226)
            param.LU_CurrentWhisper(0) = rb.LU_Reg(236)
            param.LU_DFB_Temperature_mC(0) = rb.LU_Reg(151)
            param.LU_DFB_Current_uAx10(0) = rb.LU_Reg(152)
            param.LU_DFB_Power_uW(0) = rb.LU_Reg(157)

            ' Channel and start frequencies use the same THz plus tenths-of-GHz split as the
            ' limits read during init.
            param.LU_ChannelFrequency(0) = param.LU_ChannelFrequencyTHz(0) + param.LU_ChannelFrequencyGHzX10(0) / 10000
            param.LU_StartFrequency(0) = param.LU_StartFrequencyTHz(0) + param.LU_StartFrequencyGHzX10(0) / 10000

            ' Recomputed with this pass's start frequency and grid spacing, using the same formula
            ' and units as during init.
            param.LU_MaxChannels(0) = Math.Floor((param.LU_MaxFrequency(0) - param.LU_StartFrequency(0)) * 10000 / param.LU_CurrentGridSpacing(0)) + 1
            ' Lasers beyond the reported count are not refreshed, so their fields keep whatever
            ' values they last held.
            If param.LU_NoOfLasers > 1 Then
                param.LU_CurrentChannel(1) = rb.LU_Reg(304)
                param.LU_TargetPower(1) = rb.LU_Reg(305)
                param.LU_EnStatus(1) = rb.LU_Reg(306)
                param.LU_CurrentGridSpacing(1) = rb.LU_Reg(308)
                param.LU_ChannelFrequencyTHz(1) = rb.LU_Reg(320)
                param.LU_ChannelFrequencyGHzX10(1) = rb.LU_Reg(321)
                param.LU_StartFrequencyTHz(1) = rb.LU_Reg(309)
                param.LU_StartFrequencyGHzX10(1) = rb.LU_Reg(310)
                param.LU_LaserTemperature(1) = rb.LU_Reg(323) / 100
                param.LU_CurrentPower(1) = rb.LU_Reg(322)
                param.LU_CurrentFShift(1) = rb.LU_Reg(354)
                param.LU_CurrentWhisper(1) = rb.LU_Reg(364)
                param.LU_DFB_Temperature_mC(1) = rb.LU_Reg(279)
                param.LU_DFB_Current_uAx10(1) = rb.LU_Reg(280)
                param.LU_DFB_Power_uW(1) = rb.LU_Reg(285)
                param.LU_ChannelFrequency(1) = param.LU_ChannelFrequencyTHz(1) + param.LU_ChannelFrequencyGHzX10(1) / 10000
                param.LU_StartFrequency(1) = param.LU_StartFrequencyTHz(1) + param.LU_StartFrequencyGHzX10(1) / 10000
                param.LU_MaxChannels(1) = Math.Floor((param.LU_MaxFrequency(1) - param.LU_StartFrequency(1)) * 10000 / param.LU_CurrentGridSpacing(1)) + 1
            End If

            If param.LU_NoOfLasers > 2 Then
                param.LU_CurrentChannel(2) = rb.LU_Reg(432)
                param.LU_TargetPower(2) = rb.LU_Reg(433)
                param.LU_EnStatus(2) = rb.LU_Reg(434)
                param.LU_CurrentGridSpacing(2) = rb.LU_Reg(436)
                param.LU_ChannelFrequencyTHz(2) = rb.LU_Reg(448)
                param.LU_ChannelFrequencyGHzX10(2) = rb.LU_Reg(449)
                param.LU_StartFrequencyTHz(2) = rb.LU_Reg(437)
                param.LU_StartFrequencyGHzX10(2) = rb.LU_Reg(438)
                param.LU_LaserTemperature(2) = rb.LU_Reg(451) / 100
                param.LU_CurrentPower(2) = rb.LU_Reg(450)
                param.LU_CurrentFShift(2) = rb.LU_Reg(482)
                param.LU_CurrentWhisper(2) = rb.LU_Reg(492)
                param.LU_DFB_Temperature_mC(2) = rb.LU_Reg(407)
                param.LU_DFB_Current_uAx10(2) = rb.LU_Reg(408)
                param.LU_DFB_Power_uW(2) = rb.LU_Reg(413)
                param.LU_ChannelFrequency(2) = param.LU_ChannelFrequencyTHz(2) + param.LU_ChannelFrequencyGHzX10(2) / 10000
                param.LU_StartFrequency(2) = param.LU_StartFrequencyTHz(2) + param.LU_StartFrequencyGHzX10(2) / 10000
                param.LU_MaxChannels(2) = Math.Floor((param.LU_MaxFrequency(2) - param.LU_StartFrequency(2)) * 10000 / param.LU_CurrentGridSpacing(2)) + 1
            End If


            If param.LU_NoOfLasers > 3 Then
                param.LU_CurrentChannel(3) = rb.LU_Reg(560)
                param.LU_TargetPower(3) = rb.LU_Reg(561)
                param.LU_EnStatus(3) = rb.LU_Reg(562)
                param.LU_CurrentGridSpacing(3) = rb.LU_Reg(564)
                param.LU_ChannelFrequencyTHz(3) = rb.LU_Reg(576)
                param.LU_ChannelFrequencyGHzX10(3) = rb.LU_Reg(577)
                param.LU_StartFrequencyTHz(3) = rb.LU_Reg(565)
                param.LU_StartFrequencyGHzX10(3) = rb.LU_Reg(566)
                param.LU_LaserTemperature(3) = rb.LU_Reg(579) / 100
                param.LU_CurrentPower(3) = rb.LU_Reg(578)
                param.LU_CurrentFShift(3) = rb.LU_Reg(610)
                param.LU_CurrentWhisper(3) = rb.LU_Reg(620)
                param.LU_DFB_Temperature_mC(3) = rb.LU_Reg(535)
                param.LU_DFB_Current_uAx10(3) = rb.LU_Reg(536)
                param.LU_DFB_Power_uW(3) = rb.LU_Reg(541)
                param.LU_ChannelFrequency(3) = param.LU_ChannelFrequencyTHz(3) + param.LU_ChannelFrequencyGHzX10(3) / 10000
                param.LU_StartFrequency(3) = param.LU_StartFrequencyTHz(3) + param.LU_StartFrequencyGHzX10(3) / 10000
                param.LU_MaxChannels(3) = Math.Floor((param.LU_MaxFrequency(3) - param.LU_StartFrequency(3)) * 10000 / param.LU_CurrentGridSpacing(3)) + 1
            End If

            ' After any write the pass waits an extra 300 ms before returning.
            If Write Then
                Thread.Sleep(300)
            End If
        End If

        ' Every pass ends with a 100 ms pause, including passes where no link is up.
        Thread.Sleep(100)
    End Sub

    ''' <summary>
    ''' Releases the designer components and then the base form; the Finally makes sure the base
    ''' dispose runs even if disposing the components throws. The components are only disposed on an
    ''' explicit dispose call, never from finalization.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
