Imports FTD2XX_NET

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ITLA_GridSpacingSoll_KeyDown(sender As Object, e As KeyEventArgs) Handles ITLA_GridSpacingSoll.KeyDown
        ' KeyData includes modifiers, so Enter held with Shift or Ctrl does not send.
        If e.KeyData = Keys.Enter Then ITLA_GridSpacingSend_Click(sender, e)
    End Sub

    Private Function SetGrid(DesiredGrid As Double) As Double     'steps of 100MHz
        'CODE in STM32 F100: Grid := (UINT16) ((double) LU_GridSpacing * 10.0 / (double) LU_MinimumGridSpacing[Laser] + 0.5);
        Dim LaserNo As Integer = Convert.ToInt32(NumericUpDownLaserNr.Value - 1)
        ' CInt rounds half to even. The steps are capped so that steps times the minimum spacing
        ' fits the UInt16 register. Example: minimum 5 and input 12.34 give 24.68, which rounds
        ' to 25 steps.
        Dim NewGrid As UInt16 = CInt(Math.Min(&HFFFF \ WP.LU_MinimumGridSpacing(LaserNo), 10 * DesiredGrid / WP.LU_MinimumGridSpacing(LaserNo)))
        ' Zero steps is never written, so an empty or tiny entry becomes one step.
        If NewGrid = 0 Then NewGrid = 1
        ' The request snaps to a multiple of a tenth of the minimum spacing. The example returns
        ' 12.5 and writes 25 * 5 = 125 to the register.
        DesiredGrid = NewGrid * WP.LU_MinimumGridSpacing(LaserNo) / 10

        'final code is Registers.UI_Reg(0x34 | (Laser << 7)) = Grid * LU_MinimumGridSpacing[Laser];
        rb.UI_Reg((LaserNo + 1) * 128 + &H34) = NewGrid * WP.LU_MinimumGridSpacing(LaserNo)

        Return DesiredGrid
    End Function

    Private Sub ITLA_GridSpacingSend_Click(sender As Object, e As EventArgs) Handles ITLA_GridSpacingSend.Click
        'CODE in STM32 F100: Grid := (UINT16) ((double) LU_GridSpacing * 10.0 / (double) LU_MinimumGridSpacing[Laser] + 0.5);
        Dim InputGrid As Double
        ' Val only accepts '.' as the decimal point, whatever the culture, so commas are replaced
        ' first. Text not starting with a number gives 0.
        InputGrid = Val(Replace(ITLA_GridSpacingSoll.Text, ",", "."))
        InputGrid = SetGrid(InputGrid)
        ' Example: 12.5 shows as "12.5" and 5 as "05.0".
        ITLA_GridSpacingSoll.Text = Format(InputGrid, "00.0")
    End Sub

    Private Sub ITLA_GridSpacingDec_Click(sender As Object, e As EventArgs) Handles ITLA_GridSpacingDec.Click
        Dim NewGrid As Double
        Dim LaserNo As Integer = Convert.ToInt32(NumericUpDownLaserNr.Value - 1)
        ' The current spacing is in register units, ten times the text-box value, so it is divided
        ' by 10 before SetGrid multiplies back. Max(1, ...) keeps it above zero. Example: current
        ' 125 and minimum 5 give 12.0, so 24 steps and 120 are written.
        NewGrid = Math.Max(1, WP.LU_CurrentGridSpacing(LaserNo) - WP.LU_MinimumGridSpacing(LaserNo)) / 10
        SetGrid(NewGrid)
    End Sub

    Private Sub ITLA_GridSpacingInc_Click(sender As Object, e As EventArgs) Handles ITLA_GridSpacingInc.Click
        Dim NewGrid As Double
        Dim LaserNo As Integer = Convert.ToInt32(NumericUpDownLaserNr.Value - 1)
        NewGrid = Math.Max(1, WP.LU_CurrentGridSpacing(LaserNo) + WP.LU_MinimumGridSpacing(LaserNo)) / 10
        SetGrid(NewGrid)
    End Sub

    Private Sub ITLA_FShiftSoll_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ITLA_FShiftSoll.KeyPress
        ' Handled = True drops the character. Backspace is let through so entries can still be
        ' corrected.
        If InStr("-0123456789" & ChrW(Keys.Back), e.KeyChar) = 0 Then e.Handled = True
    End Sub


    Private Sub ITLA_FShiftSoll_KeyDown(sender As Object, e As KeyEventArgs) Handles ITLA_FShiftSoll.KeyDown
        If e.KeyData = Keys.Enter Then ITLA_FShiftSend_Click(sender, e)
    End Sub

    Private Sub ITLA_FShiftSend_Click(sender As Object, e As EventArgs) Handles ITLA_FShiftSend.Click
        ' An empty entry or one with a minus sign gives 0, and the value is capped at &HFFFF before
        ' narrowing to UInt16. Values above 240 are passed on unchanged.
        FShiftSend(Math.Min(&HFFFF, Math.Max(0, Val(ITLA_FShiftSoll.Text))))      'unit: 0..240  -> -2.00..+2.00 MHz
    End Sub

    Private Sub FShiftSend(ShiftVal As UInt16)
        Dim LaserNo As Integer = Convert.ToInt32(NumericUpDownLaserNr.Value - 1)
        ' Each module owns a 128-register block starting at 128 for module 1. Module 2's shift
        ' register is therefore 256 + &H62.
        rb.UI_Reg((LaserNo + 1) * 128 + &H62) = ShiftVal     'unit: 0..240  -> -2.00..+2.00 MHz
    End Sub

    Private Sub ITLA_WhisperSoll_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ITLA_WhisperSoll.KeyPress
        If InStr("01" & ChrW(Keys.Back), e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub ITLA_WhisperSoll_KeyDown(sender As Object, e As KeyEventArgs) Handles ITLA_WhisperSoll.KeyDown
        If e.KeyData = Keys.Return Then ITLA_WhisperSend_Click(sender, e)
    End Sub

    Private Sub ITLA_WhisperSend_Click(sender As Object, e As EventArgs) Handles ITLA_WhisperSend.Click
        Dim value As UInt16 = WhisperSend(Math.Min(&HFFFF, Val(ITLA_WhisperSoll.Text)))       'unit: 0/1  -> 0..1
        ITLA_WhisperSoll.Text = value
    End Sub

    Private Function WhisperSend(WhisperSoll As UInt16) As UInt16
        Dim LaserNo As Integer = Convert.ToInt32(NumericUpDownLaserNr.Value - 1)   '0..3
        ' The clamp keeps the register at 0 or 1 even for entries like "10". The caller writes the
        ' clamped value back to the text box.
        WhisperSoll = Math.Min(1, Math.Max(0, WhisperSoll))
        rb.UI_Reg((LaserNo + 1) * 128 + &H6C) = WhisperSoll       'unit: 0/1  -> 0..1
        Return WhisperSoll
    End Function

    Private Sub Enable_Toggle(LaserNo As UInt16)    'LaserNumber: 1..4
        ' LaserNo is 1-based here, so it scales by 128 directly and is reduced by 1 only for the
        ' status array. Any status other than 8 counts as off and is answered with 8.
        If WP.LU_EnStatus(LaserNo - 1) = 8 Then
            rb.UI_Reg(LaserNo * 128 + &H32) = 0
        Else
            rb.UI_Reg(LaserNo * 128 + &H32) = 8
        End If
    End Sub

    Private Sub Button_L1_Enable_Click(sender As Object, e As EventArgs) Handles Button_L1_Enable.Click
        Enable_Toggle(1)
    End Sub

    Private Sub Button_L2_Enable_Click(sender As Object, e As EventArgs) Handles Button_L2_Enable.Click
        Enable_Toggle(2)
    End Sub

    Private Sub Button_L3_Enable_Click(sender As Object, e As EventArgs) Handles Button_L3_Enable.Click
        Enable_Toggle(3)
    End Sub

    Private Sub Button_L4_Enable_Click(sender As Object, e As EventArgs) Handles Button_L4_Enable.Click
        Enable_Toggle(4)
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub TextBoxLanDevice_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxLanDevice.KeyPress
        If InStr("0123456789." & ChrW(Keys.Back), e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub NumericUpDownLaserNr_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownLaserNr.ValueChanged
        EnablePanels()
    End Sub

    Private Sub EnablePanels()
        LabelLaserNr.Text = "Module " & NumericUpDownLaserNr.Value & ":"
        ' LaserIsDFB needs an entry for each selectable module. At most one of the two panels is
        ' enabled at a time, the ITLA panel only once a device is connected and its limits are read.
        If LaserIsDFB(Convert.ToInt32(NumericUpDownLaserNr.Value - 1)) Then
            Panel_DFB.Enabled = True
            Panel_ITLA.Enabled = False
        Else
            Panel_DFB.Enabled = False
            Panel_ITLA.Enabled = WP.DevLU.IsConnectedByUSB2 Or WP.DevLU.IsConnectedByLAN
        End If
    End Sub

    Private Sub Button_LU_Refresh_Click(sender As Object, e As EventArgs) Handles Button_LU_Refresh.Click
        ' This only raises a flag. The worker's CheckRefresh does the scan and acknowledges with
        ' Refresh_Finished.
        WP.DevLU.Refresh = True
    End Sub

    Private Sub Button_BGW_Click(sender As Object, e As EventArgs) Handles Button_BGW.Click
        ' RunWorkerAsync throws InvalidOperationException while the worker is still busy.
        BGW.RunWorkerAsync(WP)
    End Sub

    Private Sub ButtonLanDeviceConnect_Click(sender As Object, e As EventArgs) Handles ButtonLanDeviceConnect.Click
        ' While USB is connected, this button disconnects instead of connecting.
        If WP.DevLU.IsConnectedByUSB2 Or WP.DevLU.IsConnectedByUSB3 Then
            WP.DevLU.Disconnect = True
        Else
            Dim IPValid As Boolean = False
            Dim IPParts As String() = TextBoxLanDevice.Text.Split(".")
            ' The address needs exactly four dot-separated numeric parts, each 0..255. An invalid
            ' address is ignored without a message.
            If IPParts.Count = 4 Then
                IPValid = True
                For n As Integer = 0 To 3
                    If IsNumeric(IPParts(n)) Then
                        Dim Octet As Integer = CInt(IPParts(n))
                        If Octet < 0 Or Octet > 255 Then IPValid = False
                    Else
                        IPValid = False
                    End If
                Next
            End If
            If IPValid Then
                My.Settings.LastIpAddress = TextBoxLanDevice.Text
                WP.DevLU.LastDeviceIP = TextBoxLanDevice.Text
                WP.DevLU.ConnectLAN = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Request flags are cleared before the work, so a request raised meanwhile is kept for the
    ''' next pass. ByRef lets flag changes reach the caller's DeviceParams.
    ''' </summary>
    Private Sub CheckRefresh(ByRef LocalDev As DeviceParams, ByRef DevList As List(Of String))
        If LocalDev.Refresh Then
            LocalDev.Refresh = False        'check-back of called subroutine
            Comm.USB_CreateList(DevList)           'updates the global device infos (properties DevList_SerNrA/B/C)
            LocalDev.Refresh_Finished = True       'acknowledging to calling thread
        End If
    End Sub


    Private Sub CheckDisconnect(ByRef LocalDev As DeviceParams)
        If LocalDev.Disconnect Then
            LocalDev.Disconnect = False     'check-back first
            If LocalDev.IsConnectedByUSB2 Or LocalDev.IsConnectedByUSB3 Then Comm.USB_Disconnect(LocalDev)           'only sets the Global Properties IsConnectedBy... true/false -> sequencer then closes the local handle
            If LocalDev.IsConnectedByLAN Then Comm.LAN_Disconnect(LocalDev)                                           'only sets the Global Properties IsConnectedBy... true/false -> sequencer then closes the LAN (UDP) Socket
            LocalDev.Disconnect_Finished = True
        End If
    End Sub


    Private Sub CheckConnect(ByRef LocalDev As DeviceParams)
        If LocalDev.Connect Then
            LocalDev.Connect = False                    'check-back first
            ' On failure Init stays unset and no finished flag is raised, so the request is simply
            ' dropped.
            If Comm.USB_Connect(LocalDev, LocalDev.LastDeviceDescr) = FTDI.FT_STATUS.FT_OK Then
                LocalDev.Init = True                'sets Global Properties IsConnectedBy...=True and sets model name -> sequencer then opens the local Handle
            End If
        End If
        'Laser DevLU.Model is set in Init() 
        If LocalDev.ConnectLAN Then
            LocalDev.ConnectLAN = False                 'check-back first
            If Comm.LAN_Connect(LocalDev) > 0 Then      'creates the global UdpClient1, Socket -> sequencer then sets the local udpClient Localport = Global udpClient1.Localport
                LocalDev.Init = True                                        'sets the Global Properties IsConnectedBy...=True and sets model name and DevLU.DevName -> sequencer then connects to LAN
            End If
        End If
    End Sub
End Class
