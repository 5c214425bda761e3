' Drives the laser-control window. Each time the background worker finishes a cycle, its
' completion handler acts on one-shot flags in WP.DevLU (list refresh, disconnect, finished
' initialisation). It then updates the status controls of every installed laser and the parameter
' panel of the laser chosen in NumericUpDownLaserNr, and starts the worker again with WP so the
' cycle repeats. Initialisation fills the LaserIsDFB, LaserSupportsWhisper and LaserSupportsFShift
' arrays from capability bits, and every later cycle reads them to pick the DFB or ITLA display.
' The DFB and ITLA panel handlers parse a typed or stepped set point, clamp it and write it into
' rb.UI_Reg at index laser number × 128 plus a per-setting offset.
Imports FTD2XX_NET
Imports FTD2XX_NET.FTDI
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Events of BGW_Main
    Private Sub BGW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
        ' ChNr first serves as a loop index over the four laser slots and later holds the
        ' zero-based index of the laser picked in the selector.
        Dim ChNr As Integer
        ' Each *_Finished flag is cleared as soon as it is seen, so its UI action runs once per
        ' event rather than on every later cycle.
        If WP.DevLU.Refresh_Finished Then
            WP.DevLU.Refresh_Finished = False
            Call UpdateList()
        End If
        ' On disconnect all laser controls are greyed out and the LAN connect button is offered
        ' again.
        If WP.DevLU.Disconnect_Finished Then
            WP.DevLU.Disconnect_Finished = False
            ButtonShowDeviceInfo.Enabled = False
            LabelStatus.Text = "Status: Not Connected"
            Panel_DFB.Enabled = False
            Panel_ITLA.Enabled = False
            GroupBox_Laser1.Enabled = False
            GroupBox_Laser2.Enabled = False
            GroupBox_Laser3.Enabled = False
            GroupBox_Laser4.Enabled = False
            ButtonLanDeviceConnect.Enabled = True
        End If
        ' The whole refresh below runs only while a USB or LAN connection is reported; otherwise
        ' the handler goes straight to restarting the worker.
        If (WP.DevLU.IsConnectedByUSB2 Or WP.DevLU.IsConnectedByLAN) = True Then
            ' One-time setup after a connection finishes initialising: it limits the laser
            ' selector, enables group boxes per installed laser, decodes capabilities and loads
            ' the first laser's values into the panels.
            If WP.DevLU.Init_Finished Then

                WP.DevLU.Init_Finished = False
                ButtonShowDeviceInfo.Enabled = True
                LabelStatus.Text = "Status: Connected"
                ButtonLanDeviceConnect.Enabled = False
                ' The selector is 1-based, so its maximum equals the laser count and the later
                ' ChNr = Value - 1 stays within the installed lasers.
                NumericUpDownLaserNr.Maximum = WP.LU_NoOfLasers
                GroupBox_Laser1.Enabled = True
                GroupBox_Laser2.Enabled = True
                GroupBox_Laser3.Enabled = True
                GroupBox_Laser4.Enabled = True
                ' All four boxes are enabled first and those past the count are then disabled;
                ' with two lasers, boxes 3 and 4 end up disabled.
                If WP.LU_NoOfLasers < 4 Then
                    GroupBox_Laser4.Enabled = False
                End If
                If WP.LU_NoOfLasers < 3 Then
                    GroupBox_Laser3.Enabled = False
                End If
                If WP.LU_NoOfLasers < 2 Then
                    GroupBox_Laser2.Enabled = False
                End If

                ' The capability flags are reset before decoding so that a reconnect does not
                ' inherit flags decoded for an earlier device.
                For ChNr = 0 To 3
                    LaserSupportsFShift(ChNr) = False
                    LaserSupportsWhisper(ChNr) = False
                    LaserIsDFB(ChNr) = False
                Next
                ' The tuning and whisper group boxes start disabled and are enabled below if at
                ' least one laser reports the matching bit.
                ITLA_GroupBoxTuning.Enabled = False
                ITLA_GroupBoxWhisper.Enabled = False
                ' Capabilities are decoded only when both conditions hold; otherwise every laser
                ' stays non-DFB with no whisper or frequency-shift support. Per laser, bit &H2
                ' sets whisper support, bit &H4 sets frequency-shift support and bit &H8000 marks
                ' a DFB laser.
                If (WP.LU_FirmwareBCD >= &H1010) And (WP.LU_ModCap(0) < &H10000) Then       'fshift extension only if FW> 1.0.1.0
                    For ChNr = 3 To 0 Step -1
                        If (WP.LU_ModCap(ChNr) And &H2) > 0 Then
                            ITLA_GroupBoxWhisper.Enabled = True
                            LaserSupportsWhisper(ChNr) = True
                        End If
                        If (WP.LU_ModCap(ChNr) And &H4) > 0 Then
                            ITLA_GroupBoxTuning.Enabled = True
                            LaserSupportsFShift(ChNr) = True
                        End If
                    Next
                    For ChNr = 0 To 3
                        If (WP.LU_ModCap(ChNr) And &H8000) > 0 Then
                            LaserIsDFB(ChNr) = True
                        End If
                    Next
                End If
                ' DFB frequency is held in hundredths of a THz, so 19350 shows as 193.5 THz; 0 and
                ' 65535 leave the label as it was.
                If (WP.LU_DFB_Frequency(0) > 0) And (WP.LU_DFB_Frequency(0) < 65535) Then
                    DFB_Label_Frequency.Text = Format(WP.LU_DFB_Frequency(0) / 100, "0.0 THz")
                End If
                ' Powers are in hundredths of dBm and grid spacings in tenths of GHz, so 1350
                ' displays as +13.50 dBm and 500 as 50.0 GHz.
                ITLA_LabelMinOpticalPower.Text = Format(WP.LU_MinimumOpticalPower(0) / 100, "+0.00 dBm")
                ITLA_LabelMaxOpticalPower.Text = Format(WP.LU_MaximumOpticalPower(0) / 100, "+0.00 dBm")
                ITLA_LabelMinFrequency.Text = Format(WP.LU_MinFrequency(0), "000.00 THz")
                ITLA_LabelMaxFrequency.Text = Format(WP.LU_MaxFrequency(0), "000.00 THz")
                ITLA_LabelStartFrequency.Text = Format(WP.LU_StartFrequency(0), "000.00 THz")
                ITLA_LabelLaserTemperature.Text = Format(WP.LU_LaserTemperature(0), "00.00 °C")
                ITLA_LabelMinGridSpacing.Text = Format(WP.LU_MinimumGridSpacing(0) / 10, "00.0 GHz")
                ITLA_LabelCurGridSpacing.Text = Format(WP.LU_CurrentGridSpacing(0) / 10, "00.0 GHz")
                ' Channel count = floor((max - start frequency, in THz) × 10000 / grid spacing in
                ' 0.1 GHz) + 1, since 1 THz is 10000 tenths of a GHz. Start 191.5, max 196.25 and
                ' spacing 500 give 4.75 × 10000 / 500 = 95, so 96 channels. The selected laser's
                ' count is recomputed on every later cycle.
                For ChNr = 0 To WP.LU_NoOfLasers - 1
                    WP.LU_MaxChannels(ChNr) = Math.Floor((WP.LU_MaxFrequency(ChNr) - WP.LU_StartFrequency(ChNr)) * 10000 / WP.LU_CurrentGridSpacing(ChNr)) + 1
                Next
                ITLA_LabelMaxChannelNumber.Text = Format(WP.LU_MaxChannels(0), "0")
                ' A stored channel above the computed count is shown as 1, so the set-point box
                ' never starts out of range.
                If WP.LU_CurrentChannel(0) > WP.LU_MaxChannels(0) Then
                    ITLA_CHANNELsoll.Text = Format(1, "0")
                Else
                    ITLA_CHANNELsoll.Text = Format(WP.LU_CurrentChannel(0), "0")
                End If
                EnablePanels()

                ' An enable status of 8 is shown as a green "Enabled" button and any other value
                ' as a red "Disabled" one; the same test is repeated on every cycle below.
                If WP.LU_EnStatus(0) = 8 Then
                    Button_L1_Enable.BackColor = Color.Green
                    Button_L1_Enable.Text = "Enabled"
                Else
                    Button_L1_Enable.BackColor = Color.Red
                    Button_L1_Enable.Text = "Disabled"
                End If
                If WP.LU_EnStatus(1) = 8 Then
                    Button_L2_Enable.BackColor = Color.Green
                    Button_L2_Enable.Text = "Enabled"
                Else
                    Button_L2_Enable.BackColor = Color.Red
                    Button_L2_Enable.Text = "Disabled"
                End If
                If WP.LU_EnStatus(2) = 8 Then
                    Button_L3_Enable.BackColor = Color.Green
                    Button_L3_Enable.Text = "Enabled"
                Else
                    Button_L3_Enable.BackColor = Color.Red
                    Button_L3_Enable.Text = "Disabled"
                End If
                If WP.LU_EnStatus(3) = 8 Then
                    Button_L4_Enable.BackColor = Color.Green
                    Button_L4_Enable.Text = "Enabled"
                Else
                    Button_L4_Enable.BackColor = Color.Red
                    Button_L4_Enable.Text = "Disabled"
                End If

                ' The target power is held in hundredths of dBm; the explicit "+" in the format
                ' keeps the sign visible for positive values.
                ITLA_TargetPowerSoll.Text = Format(WP.LU_TargetPower(0) / 100, "+0.00")
                ' Counting down from 3 means the last write comes from the lowest-numbered DFB
                ' laser. Its current (units of 10 µA, /100 gives mA) and temperature (m°C, /1000
                ' gives °C) therefore fill the set-point boxes.
                For ChNr = 3 To 0 Step -1
                    If LaserIsDFB(ChNr) Then
                        DFB_CurrentSoll.Text = Format(WP.LU_DFB_Current_uAx10(ChNr) / 100, "0.00")
                        DFB_TemperatureSoll.Text = Format(WP.LU_DFB_Temperature_mC(ChNr) / 1000, "0.000")
                    End If
                Next

                ITLA_GridSpacingIst.Text = Format(WP.LU_CurrentGridSpacing(0) / 10, "00.0 GHz")
                ITLA_FShiftist.Text = Format(WP.LU_CurrentFShift(0), "(0)")

                ' A whisper status of 2 is shown as (1) and every other value as (0).
                If WP.LU_CurrentWhisper(0) = 2 Then
                    ITLA_WhisperIst.Text = Format(1, "(0)")
                Else
                    ITLA_WhisperIst.Text = Format(0, "(0)")
                End If

            End If

            'Update Positions-Panels
            If (WP.LU_EnStatus(0) = 8) Then
                Button_L1_Enable.BackColor = Color.Green
                Button_L1_Enable.Text = "Enabled"
            Else
                Button_L1_Enable.BackColor = Color.Red
                Button_L1_Enable.Text = "Disabled"
            End If
            ' DFB lasers report power in µW, converted to dBm as 10·log10(µW/1000). For 500 µW
            ' this gives -3.01; the minus is prepended by hand and the magnitude formatted, giving
            ' "-3.01 dBm". At 1 µW or less a "<" is prefixed, as in "<-30.00 dBm". The frequency
            ' label is hidden for DFB lasers.
            If LaserIsDFB(0) Then
                Dim tmp As Double
                Dim myString As String
                tmp = 10 * Math.Log10(WP.LU_DFB_Power_uW(0) / 1000)  'in dBm umrechnung
                myString = ""
                If WP.LU_DFB_Power_uW(0) <= 1 Then
                    myString = "<"
                End If
                If tmp < 0 Then
                    myString = myString & "-"
                    tmp = -tmp
                End If
                myString = myString + Format(tmp, "0.00 dBm")
                Label_L1_POWERist.Text = myString

                Label_L1_FREQist.Visible = False
            Else
                ' ITLA power, in hundredths of dBm, is shown only when strictly between 0 and
                ' 30000 (1350 gives "13.50 dBm"); any other value is shown as "- inf. dBm".
                If ((WP.LU_CurrentPower(0) < 30000) And (WP.LU_CurrentPower(0) > 0)) Then
                    Label_L1_POWERist.Text = Format(Decimal.Divide(Math.Round(WP.LU_CurrentPower(0)), 100), "00.00 dBm")
                Else
                    Label_L1_POWERist.Text = "- inf. dBm"
                End If
                Label_L1_FREQist.Visible = True
                ' Wavelength in nm = 2.99792458e8 / f(THz) / 1000; at 193.1 THz this prints
                ' "(1552.52 nm)" after the frequency.
                Label_L1_FREQist.Text = Format(WP.LU_ChannelFrequency(0), "000.0000 THz ") & Format(2.99792458 * 10 ^ 8 / WP.LU_ChannelFrequency(0) / 1000, "(0000.00 nm)")
            End If

            ' Lasers 2 to 4 repeat the first laser's logic. They are skipped when not installed,
            ' leaving their controls as they were.
            If WP.LU_NoOfLasers > 1 Then
                If (WP.LU_EnStatus(1) = 8) Then
                    Button_L2_Enable.BackColor = Color.Green
                    Button_L2_Enable.Text = "Enabled"
                Else
                    Button_L2_Enable.BackColor = Color.Red
                    Button_L2_Enable.Text = "Disabled"
                End If
                If LaserIsDFB(1) Then
                    Dim tmp As Double
                    Dim myString As String
                    tmp = 10 * Math.Log10(WP.LU_DFB_Power_uW(1) / 1000)  'in dBm umrechnung
                    myString = ""
                    If WP.LU_DFB_Power_uW(1) <= 1 Then
                        myString = "<"
                    End If
                    If tmp < 0 Then
                        myString = myString & "-"
                        tmp = -tmp
                    End If
                    myString = myString + Format(tmp, "0.00 dBm")
                    Label_L2_POWERist.Text = myString
                    Label_L2_FREQist.Visible = False
                Else
                    If ((WP.LU_CurrentPower(1) < 30000) And (WP.LU_CurrentPower(1) > 0)) Then
                        Label_L2_POWERist.Text = Format(Decimal.Divide(Math.Round(WP.LU_CurrentPower(1)), 100), "00.00 dBm")
                    Else
                        Label_L2_POWERist.Text = "- inf. dBm"
                    End If
                    Label_L2_FREQist.Visible = True
                    Label_L2_FREQist.Text = Format(WP.LU_ChannelFrequency(1), "000.0000 THz ") & Format(2.99792458 * 10 ^ 8 / WP.LU_ChannelFrequency(1) / 1000, "(0000.00 nm)")
                End If
            End If

            If WP.LU_NoOfLasers > 2 Then
                If (WP.LU_EnStatus(2) = 8) Then
                    Button_L3_Enable.BackColor = Color.Green
                    Button_L3_Enable.Text = "Enabled"
                Else
                    Button_L3_Enable.BackColor = Color.Red
                    Button_L3_Enable.Text = "Disabled"
                End If
                If LaserIsDFB(2) Then
                    Dim tmp As Double
                    Dim myString As String
                    tmp = 10 * Math.Log10(WP.LU_DFB_Power_uW(2) / 1000)  'in dBm umrechnung
                    myString = ""
                    If WP.LU_DFB_Power_uW(2) <= 1 Then
                        myString = "<"
                    End If
                    If tmp < 0 Then
                        myString = myString & "-"
                        tmp = -tmp
                    End If
                    myString = myString + Format(tmp, "0.00 dBm")
                    Label_L3_POWERist.Text = myString
                    Label_L3_FREQist.Visible = False
                Else
                    If ((WP.LU_CurrentPower(2) < 30000) And (WP.LU_CurrentPower(2) > 0)) Then
                        Label_L3_POWERist.Text = Format(Decimal.Divide(Math.Round(WP.LU_CurrentPower(2)), 100), "00.00 dBm")
                    Else
                        Label_L3_POWERist.Text = "- inf. dBm"
                    End If
                    Label_L3_FREQist.Visible = True
                    Label_L3_FREQist.Text = Format(WP.LU_ChannelFrequency(2), "000.0000 THz ") & Format(2.99792458 * 10 ^ 8 / WP.LU_ChannelFrequency(2) / 1000, "(0000.00 nm)")
                End If
            End If

            If WP.LU_NoOfLasers > 3 Then
                If (WP.LU_EnStatus(3) = 8) Then
                    Button_L4_Enable.BackColor = Color.Green
                    Button_L4_Enable.Text = "Enabled"
                Else
                    Button_L4_Enable.BackColor = Color.Red
                    Button_L4_Enable.Text = "Disabled"
                End If
                If LaserIsDFB(3) Then
                    Dim tmp As Double
                    Dim myString As String
                    tmp = 10 * Math.Log10(WP.LU_DFB_Power_uW(3) / 1000)  'in dBm umrechnung
                    myString = ""
                    If WP.LU_DFB_Power_uW(3) <= 1 Then
                        myString = "<"
                    End If
                    If tmp < 0 Then
                        myString = myString & "-"
                        tmp = -tmp
                    End If
                    myString = myString + Format(tmp, "0.00 dBm")
                    Label_L4_POWERist.Text = myString
                    Label_L4_FREQist.Visible = False
                Else
                    If ((WP.LU_CurrentPower(3) < 30000) And (WP.LU_CurrentPower(3) > 0)) Then
                        Label_L4_POWERist.Text = Format(Decimal.Divide(Math.Round(WP.LU_CurrentPower(3)), 100), "00.00 dBm")
                    Else
                        Label_L4_POWERist.Text = "- inf. dBm"
                    End If
                    Label_L4_FREQist.Visible = True
                    Label_L4_FREQist.Text = Format(WP.LU_ChannelFrequency(3), "000.0000 THz ") & Format(2.99792458 * 10 ^ 8 / WP.LU_ChannelFrequency(3) / 1000, "(0000.00 nm)")
                End If
            End If



            ' Converts the 1-based selector value into the zero-based index used by the LU_ arrays
            ' and the capability flags.
            ChNr = NumericUpDownLaserNr.Value - 1
            'Update Parameter-Panels


            If LaserIsDFB(ChNr) Then
                ' For a DFB laser only the DFB readbacks are refreshed. For any other laser, the
                ' ITLA group boxes follow that laser's flags and all ITLA labels show its values.
                DFB_CurrentIst.Text = Format(WP.LU_DFB_Current_uAx10(ChNr) / 100, "(0.00) mA")
                DFB_TemperatureIst.Text = Format(WP.LU_DFB_Temperature_mC(ChNr) / 1000, "(0.000) °C")
                If (WP.LU_DFB_Frequency(ChNr) > 0) And (WP.LU_DFB_Frequency(ChNr) < 65535) Then
                    DFB_Label_Frequency.Text = Format(WP.LU_DFB_Frequency(ChNr) / 100, "0.00 THz")
                End If
            Else
                If LaserSupportsWhisper(ChNr) Then
                    ITLA_GroupBoxWhisper.Enabled = True
                Else
                    ITLA_GroupBoxWhisper.Enabled = False
                End If
                If LaserSupportsFShift(ChNr) Then
                    ITLA_GroupBoxTuning.Enabled = True
                Else
                    ITLA_GroupBoxTuning.Enabled = False
                End If
                ITLA_LabelMinOpticalPower.Text = Format(WP.LU_MinimumOpticalPower(ChNr) / 100, "+0.00 dBm")
                ITLA_LabelMaxOpticalPower.Text = Format(WP.LU_MaximumOpticalPower(ChNr) / 100, "+0.00 dBm")
                ITLA_LabelMinFrequency.Text = Format(WP.LU_MinFrequency(ChNr), "000.00 THz")
                ITLA_LabelMaxFrequency.Text = Format(WP.LU_MaxFrequency(ChNr), "000.00 THz")
                ITLA_LabelStartFrequency.Text = Format(WP.LU_StartFrequency(ChNr), "000.00 THz")
                ITLA_LabelLaserTemperature.Text = Format(WP.LU_LaserTemperature(ChNr), "00.00 °C")
                ITLA_LabelMinGridSpacing.Text = Format(WP.LU_MinimumGridSpacing(ChNr) / 10, "00.0 GHz")
                ITLA_LabelCurGridSpacing.Text = Format(WP.LU_CurrentGridSpacing(ChNr) / 10, "00.0 GHz")
                ' Recomputing here with the same formula as at initialisation means a changed grid
                ' spacing on the selected laser shows up in its channel count.
                WP.LU_MaxChannels(ChNr) = Math.Floor((WP.LU_MaxFrequency(ChNr) - WP.LU_StartFrequency(ChNr)) * 10000 / WP.LU_CurrentGridSpacing(ChNr)) + 1
                ITLA_LabelMaxChannelNumber.Text = Format(WP.LU_MaxChannels(ChNr), "0")
                ITLA_CHANNEList.Text = Format(WP.LU_CurrentChannel(ChNr), "(0)")
                ITLA_TargetPowerIst.Text = Format(WP.LU_TargetPower(ChNr) / 100, "(+0.00) dBm")
                ITLA_GridSpacingIst.Text = Format(WP.LU_CurrentGridSpacing(ChNr) / 10, "00.0 GHz")
                ITLA_FShiftist.Text = Format(WP.LU_CurrentFShift(ChNr), "(0)")
                If WP.LU_CurrentWhisper(ChNr) = 2 Then
                    ITLA_WhisperIst.Text = Format(1, "(0)")
                Else
                    ITLA_WhisperIst.Text = Format(0, "(0)")
                End If
            End If
        End If
        ' Restarting the worker from its own completion handler keeps polling continuously,
        ' whether or not a device is connected, and hands WP to the worker each time.
        Call BGW.RunWorkerAsync(WP)
    End Sub
    Private Sub ButtonShowDeviceInfo_Click(sender As Object, e As EventArgs) Handles ButtonShowDeviceInfo.Click
        ' The info text is rebuilt from scratch on every click before InfoForm is shown.
        InfoForm.RichTextBox1.Clear()
        InfoForm.RichTextBox1.AppendText(vbCr & WP.LU_ModuleTypeString)
        Call InfoForm.RichTextBox1.AppendText(vbCr & "Serial Number: " & WP.LU_SerialNumber)
        Call InfoForm.RichTextBox1.AppendText(vbCr & "Device Firmware Version: ")

        ' The firmware version is packed one digit per 4-bit nibble, so &H1010 prints as 1.0.1.0.
        Call InfoForm.RichTextBox1.AppendText((WP.LU_FirmwareBCD >> 12) & ".")
        Call InfoForm.RichTextBox1.AppendText(((WP.LU_FirmwareBCD >> 8) Mod (16)) & ".")
        Call InfoForm.RichTextBox1.AppendText(((WP.LU_FirmwareBCD >> 4) Mod (16)) & ".")
        Call InfoForm.RichTextBox1.AppendText((WP.LU_FirmwareBCD Mod (16)) & vbCr)

        Call InfoForm.RichTextBox1.AppendText(WP.LU_NoOfLasers & " Laser(s) installed." & vbCr)
        Call InfoForm.RichTextBox1.AppendText(Format(WP.LU_BoardTemperature, "Board temperature (at GUI startup): 00.00 °C") & vbCr)

        ' The second board temperature line appears only when that value is positive.
        If (WP.LU_BoardTemperature2 > 0) Then
            Call InfoForm.RichTextBox1.AppendText(Format(WP.LU_BoardTemperature2, "Board temperature 2 (at GUI startup): 00.00 °C") & vbCr)
        End If

        InfoForm.Show()
    End Sub

    'DFB Laser Panel
    Private Sub DFB_CurrentSoll_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DFB_CurrentSoll.KeyPress
        ' InStr returns 0 for a character outside the allowed set, and marking the event handled
        ' drops that keystroke. Only digits, comma, period and Backspace get through.
        If InStr("0123456789,." & ChrW(Keys.Back), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub DFB_CurrentSoll_KeyDown(sender As Object, e As KeyEventArgs) Handles DFB_CurrentSoll.KeyDown
        ' Enter sends the value as though the Send button had been clicked.
        If e.KeyData = Keys.Enter Then
            DFB_CurrentSend_Click(sender, e)  'Enter virtuell drücken
        End If
    End Sub
    Private Sub DFB_CurrentSend_Click(sender As Object, e As EventArgs) Handles DFB_CurrentSend.Click
        Dim tmp As String
        tmp = DFB_CurrentSoll.Text
        ' The comma is replaced by a period because Val reads only a period as the decimal point,
        ' so "12,5" becomes 12.5 and then 1250 units of 10 µA. Math.Min caps the value at 65535
        ' before it narrows to UShort. The box is then rewritten with the clamped value actually
        ' sent.
        tmp = Replace(tmp, ",", ".")
        Dim myint As UShort
        myint = Math.Min(&HFFFF, Val(tmp) * 100)
        myint = CurrentSend(myint)
        DFB_CurrentSoll.Text = Format(myint / 100, "0.00")
    End Sub
    Private Function CurrentSend(ByVal DesiredCurrent As UShort) As UShort
        ' Clamps to 0..DFB_MAXCURR_uAx10, writes to rb.UI_Reg at laser number × 128 + 24 (laser 2
        ' gives index 280) and returns the clamped value for display.
        DesiredCurrent = Math.Min(DFB_MAXCURR_uAx10, Math.Max(0, DesiredCurrent))
        'wenn das Board in der Cloud ist, ist hier keine Rückmeldung der Ist-Daten möglich
        rb.UI_Reg(NumericUpDownLaserNr.Value * 128 + 24) = DesiredCurrent
        Return DesiredCurrent
    End Function
    Private Sub DFB_CurrentDec_Click(sender As Object, e As EventArgs) Handles DFB_CurrentDec.Click
        ' Steps by 100 units (1.00 mA) from the last current held in WP, not from the text box.
        CurrentSend(Math.Max(0, WP.LU_DFB_Current_uAx10(NumericUpDownLaserNr.Value - 1) - 100))
    End Sub
    Private Sub DFB_CurrentInc_Click(sender As Object, e As EventArgs) Handles DFB_CurrentInc.Click
        CurrentSend(WP.LU_DFB_Current_uAx10(NumericUpDownLaserNr.Value - 1) + 100)
    End Sub

    Private Sub DFB_TemperatureSoll_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DFB_TemperatureSoll.KeyPress
        If InStr("0123456789,." & ChrW(Keys.Back), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub DFB_TemperatureSoll_KeyDown(sender As Object, e As KeyEventArgs) Handles DFB_TemperatureSoll.KeyDown
        If e.KeyData = Keys.Enter Then
            DFB_TemperatureSend_Click(sender, e)  'Enter virtuell drücken
        End If
    End Sub
    Private Sub DFB_TemperatureSend_Click(sender As Object, e As EventArgs) Handles DFB_TemperatureSend.Click
        Dim tmp As String
        tmp = DFB_TemperatureSoll.Text
        tmp = Replace(tmp, ",", ".")
        Dim myint As UShort
        ' Temperature is sent in m°C, so "25,5" becomes 25500, capped at 65535 before narrowing to
        ' UShort.
        myint = Math.Min(&HFFFF, Val(tmp) * 1000)
        myint = TemperatureSend(myint)
        DFB_TemperatureSoll.Text = Format(myint / 1000, "0.000")
    End Sub
    Private Function TemperatureSend(ByVal DesiredTemperature As UShort) As UShort
        ' Clamps between DFB_MINTEMP_mC and DFB_MAXTEMP_mC and writes to offset 23 of the selected
        ' laser's block of 128 entries.
        DesiredTemperature = Math.Min(DFB_MAXTEMP_mC, Math.Max(DFB_MINTEMP_mC, DesiredTemperature))
        rb.UI_Reg(NumericUpDownLaserNr.Value * 128 + 23) = DesiredTemperature
        Return DesiredTemperature
    End Function
    Private Sub DFB_TemperatureDec_Click(sender As Object, e As EventArgs) Handles DFB_TemperatureDec.Click
        ' Steps by 100 m°C (0.1 °C) from the last temperature held in WP.
        TemperatureSend(Math.Max(0, WP.LU_DFB_Temperature_mC(NumericUpDownLaserNr.Value - 1) - 100))
    End Sub
    Private Sub DFB_TemperatureInc_Click(sender As Object, e As EventArgs) Handles DFB_TemperatureInc.Click
        TemperatureSend(WP.LU_DFB_Temperature_mC(NumericUpDownLaserNr.Value - 1) + 100)
    End Sub

    'New ITLA Panel
    Private Sub ITLA_CHANNELsoll_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ITLA_CHANNELsoll.KeyPress
        ' Channel numbers are whole, so only digits and Backspace are accepted.
        If InStr("0123456789" & ChrW(Keys.Back), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub ITLA_CHANNELsoll_KeyDown(sender As Object, e As KeyEventArgs) Handles ITLA_CHANNELsoll.KeyDown
        If e.KeyData = Keys.Enter Then
            ITLA_CHANNELsend_Click(sender, e)  'Enter virtuell drücken
        End If
    End Sub
    Private Sub ChannelSend(ByVal DesiredChannel As UShort)
        Dim ChNr As Integer
        ChNr = NumericUpDownLaserNr.Value - 1

        ' Clamps to 1..LU_MaxChannels of the selected laser. (ChNr + 1) equals the selector value,
        ' so the index follows the same laser × 128 scheme as the DFB handlers, here at offset 48.
        If DesiredChannel > WP.LU_MaxChannels(ChNr) Then
            DesiredChannel = WP.LU_MaxChannels(ChNr)
        ElseIf DesiredChannel < 1 Then
            DesiredChannel = 1  'Minimum channel
        End If

        rb.UI_Reg((ChNr + 1) * 128 + 48) = DesiredChannel         'Auswahl Channel DesiredChannel
    End Sub

    Private Sub ITLA_CHANNELsend_Click(sender As Object, e As EventArgs) Handles ITLA_CHANNELsend.Click
        ' Val parses the box text, and the result is capped at 65535 before narrowing to UShort;
        ' ChannelSend applies the real limits.
        ChannelSend(Math.Min(&HFFFF, Val(ITLA_CHANNELsoll.Text)))
    End Sub
    Private Sub ITLA_CHANNELinc_Click(sender As Object, e As EventArgs) Handles ITLA_CHANNELinc.Click
        Dim ChNr As Integer
        ChNr = NumericUpDownLaserNr.Value - 1
        ' Steps from the current channel held in WP; ChannelSend clamps the result to the valid
        ' range.
        ChannelSend(WP.LU_CurrentChannel(ChNr) + 1)
    End Sub
    Private Sub ITLA_CHANNELdec_Click(sender As Object, e As EventArgs) Handles ITLA_CHANNELdec.Click
        Dim ChNr As Integer
        ChNr = NumericUpDownLaserNr.Value - 1
        ChannelSend(WP.LU_CurrentChannel(ChNr) - 1)
    End Sub

    Private Sub ITLA_TargetPowerSoll_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ITLA_TargetPowerSoll.KeyPress
        ' Power entries may also carry a sign, so "+" and "-" are accepted in addition to digits,
        ' comma, period and Backspace.
        If InStr("0123456789,.+-" & ChrW(Keys.Back), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub ITLA_TargetPowerSoll_KeyDown(sender As Object, e As KeyEventArgs) Handles ITLA_TargetPowerSoll.KeyDown
        If e.KeyData = Keys.Enter Then
            ITLA_POWERsend_Click(sender, e)  'Enter virtuell drücken
        End If
    End Sub

    Private Function PowerSend(ByVal DesiredPower As UShort) As UShort
        Dim ChNr As Integer
        ChNr = NumericUpDownLaserNr.Value - 1

        ' Clamps to the laser's minimum and maximum optical power (both in hundredths of dBm),
        ' writes to offset 48 + 1 of the laser's block and returns the clamped value for display.
        If DesiredPower > WP.LU_MaximumOpticalPower(ChNr) Then
            DesiredPower = WP.LU_MaximumOpticalPower(ChNr)
        ElseIf DesiredPower < WP.LU_MinimumOpticalPower(ChNr) Then
            DesiredPower = WP.LU_MinimumOpticalPower(ChNr)
        End If

        rb.UI_Reg((ChNr + 1) * 128 + 49) = DesiredPower
        Return DesiredPower
    End Function

    Private Sub ITLA_POWERsend_Click(sender As Object, e As EventArgs) Handles ITLA_POWERsend.Click
        Dim tmp As String
        Dim myint As UShort
        Dim value As Double

        tmp = ITLA_TargetPowerSoll.Text
        tmp = Replace(tmp, ",", ".")

        ' "+13,5" becomes 13.5 and then 1350; the value is held to 0..30000 before PowerSend
        ' narrows it to UShort.
        value = Val(tmp) * 100
        value = Math.Min(30000, Math.Max(0, value))
        myint = PowerSend(value)
        ITLA_TargetPowerSoll.Text = Format(myint / 100, "+0.00")
    End Sub
    Private Sub ITLA_POWERinc_Click(sender As Object, e As EventArgs) Handles ITLA_POWERinc.Click
        Dim ChNr As Integer
        ChNr = NumericUpDownLaserNr.Value - 1
        ' Steps of 10 are 0.10 dB, taken from the target power held in WP; PowerSend applies the
        ' laser's limits.
        PowerSend(WP.LU_TargetPower(ChNr) + 10)
    End Sub
    Private Sub ITLA_POWERdec_Click(sender As Object, e As EventArgs) Handles ITLA_POWERdec.Click
        Dim ChNr As Integer
        ChNr = NumericUpDownLaserNr.Value - 1
        PowerSend(WP.LU_TargetPower(ChNr) - 10)
    End Sub
    Private Sub ITLA_GridSpacingSoll_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ITLA_GridSpacingSoll.KeyPress
        ' Grid spacing accepts the same characters as the DFB entry boxes: digits, comma, period
        ' and Backspace.
        If InStr("0123456789,." & ChrW(Keys.Back), e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
