''' <summary>
''' Live readings and each laser setting, from the control to the unit's register and back to the
''' label after the next worker pass.
''' </summary>
Public Class LaserTests

    <Fact>
    Public Sub LiveReadings_ShowPowerAndFrequencyOfEachLaser()
        Using S As New Session()
            S.ConnectLan()
            ' Waits for the first worker pass after connecting to fill the live readings of both
            ' lasers.
            Session.WaitForText(S.Main.Label_L1_POWERist, "10.00 dBm")
            ' The wavelength is c divided by the frequency: 299792.458 / 191.5 gives 1565.496 nm,
            ' shown rounded as 1565.50.
            Assert.Equal("191.5000 THz (1565.50 nm)", S.Main.Label_L1_FREQist.Text)
            Assert.Equal("Disabled", S.Main.Button_L1_Enable.Text)
            ' 3.01 dBm is 10·log10 of 2 mW over 1 mW; on that scale the 1 µW floor below is -30
            ' dBm.
            Assert.Equal("3.01 dBm", S.Main.Label_L2_POWERist.Text)

            ' An ITLA reading of 0 is out of range; a DFB reading of 1 µW or less is at the floor.
            S.Unit.Registers(194) = 0
            S.Unit.Registers(285) = 1
            Session.WaitForText(S.Main.Label_L1_POWERist, "- inf. dBm")
            Session.WaitForText(S.Main.Label_L2_POWERist, "<-30.00 dBm")
        End Using
    End Sub

    <Fact>
    Public Sub LaserButton_TogglesLaserOnAndOff()
        Using S As New Session()
            S.ConnectLan()
            S.Main.Button_L1_Enable.PerformClick()
            Session.WaitForText(S.Main.Button_L1_Enable, "Enabled")
            ' Enabling laser 1 writes 8 to register 178, and disabling writes 0. The button text
            ' changes only after the register is read back.
            Assert.Equal(8US, S.Unit.Registers(178))
            S.Main.Button_L1_Enable.PerformClick()
            Session.WaitForText(S.Main.Button_L1_Enable, "Disabled")
            Assert.Equal(0US, S.Unit.Registers(178))
        End Using
    End Sub

    <Fact>
    Public Sub ModuleChoice_EnablesPanelOfThatLaserType()
        Using S As New Session()
            S.ConnectLan()
            ' The module choice is capped at the two lasers the unit reports.
            Assert.Equal(2D, S.Main.NumericUpDownLaserNr.Maximum)
            S.Main.NumericUpDownLaserNr.Value = 2
            Assert.Equal("Module 2:", S.Main.LabelLaserNr.Text)
            ' Module 2 is a DFB laser, so only the DFB panel is on.
            Assert.True(S.Main.Panel_DFB.Enabled)
            Assert.False(S.Main.Panel_ITLA.Enabled)
            ' Bracketed values are read-back settings, which arrive on a worker pass after the
            ' switch.
            Session.WaitForText(S.Main.DFB_CurrentIst, "(50.00) mA")
            Assert.Equal("(25.000) °C", S.Main.DFB_TemperatureIst.Text)
            Assert.Equal("193.50 THz", S.Main.DFB_Label_Frequency.Text)

            S.Main.NumericUpDownLaserNr.Value = 1
            Assert.True(S.Main.Panel_ITLA.Enabled)
            Assert.False(S.Main.Panel_DFB.Enabled)
            ' These 96 channels are the limit the channel test below clamps to.
            Session.WaitForText(S.Main.ITLA_LabelMaxChannelNumber, "96")
        End Using
    End Sub

    <Fact>
    Public Sub Channel_IsClampedToOneAndMaxChannels()
        Using S As New Session()
            S.ConnectLan()
            ' Register 176 starts at 1. The steps below trace 500 to 96, a decrement to 95, 0 to 1
            ' and an increment to 2, each value read back from the unit.
            Session.Send(S.Main.ITLA_CHANNELsoll, "500", S.Main.ITLA_CHANNELsend)
            Session.WaitForText(S.Main.ITLA_CHANNEList, "(96)")
            Assert.Equal(96US, S.Unit.Registers(176))
            S.Main.ITLA_CHANNELdec.PerformClick()
            Session.WaitForText(S.Main.ITLA_CHANNEList, "(95)")
            Session.Send(S.Main.ITLA_CHANNELsoll, "0", S.Main.ITLA_CHANNELsend)
            Session.WaitForText(S.Main.ITLA_CHANNEList, "(1)")
            S.Main.ITLA_CHANNELinc.PerformClick()
            Session.WaitForText(S.Main.ITLA_CHANNEList, "(2)")
            Assert.Equal(2US, S.Unit.Registers(176))
            ' An empty box counts as 0.
            Session.Send(S.Main.ITLA_CHANNELsoll, "", S.Main.ITLA_CHANNELsend)
            ' The empty entry is therefore raised to the lowest channel, 1.
            Session.WaitForText(S.Main.ITLA_CHANNEList, "(1)")
        End Using
    End Sub

    <Fact>
    Public Sub TargetPower_IsClampedToLaserLimits()
        Using S As New Session()
            S.ConnectLan()
            ' 20 dBm is above the limit and is replaced in the box by +13.50 before sending.
            ' Register 177 holds hundredths of a dBm, so it reads 1350.
            Session.Send(S.Main.ITLA_TargetPowerSoll, "20", S.Main.ITLA_POWERsend)
            Assert.Equal("+13.50", S.Main.ITLA_TargetPowerSoll.Text)
            Session.WaitForText(S.Main.ITLA_TargetPowerIst, "(+13.50) dBm")
            Assert.Equal(1350US, S.Unit.Registers(177))
            ' Each decrement or increment steps by 0.1 dBm.
            S.Main.ITLA_POWERdec.PerformClick()
            Session.WaitForText(S.Main.ITLA_TargetPowerIst, "(+13.40) dBm")
            Session.Send(S.Main.ITLA_TargetPowerSoll, "3", S.Main.ITLA_POWERsend)
            ' 3 dBm is below the lower limit of +7.00.
            Session.WaitForText(S.Main.ITLA_TargetPowerIst, "(+7.00) dBm")
            S.Main.ITLA_POWERinc.PerformClick()
            Session.WaitForText(S.Main.ITLA_TargetPowerIst, "(+7.10) dBm")
            ' +7.10 dBm is 710 hundredths.
            Assert.Equal(710US, S.Unit.Registers(177))
        End Using
    End Sub

    <Fact>
    Public Sub GridSpacing_SnapsToMultiplesOfMinimumSpacing()
        Using S As New Session()
            ' Before a connection, with no minimum spacing read yet, the buttons are off.
            Assert.False(S.Main.ITLA_GridSpacingInc.Enabled)
            ' The minimum spacing read on connect is 12.5 GHz, and register 180 counts tenths of a
            ' GHz.
            S.ConnectLan()
            ' 30 GHz is 2.4 steps of 12.5 GHz. It is snapped to 2 steps, 25.0 GHz, and written as
            ' 250.
            Session.Send(S.Main.ITLA_GridSpacingSoll, "30", S.Main.ITLA_GridSpacingSend)
            Assert.Equal("25.0", S.Main.ITLA_GridSpacingSoll.Text)
            Session.WaitForText(S.Main.ITLA_GridSpacingIst, "25.0 GHz")
            Assert.Equal(250US, S.Unit.Registers(180))
            ' Increment and decrement move by one step, 12.5 GHz.
            S.Main.ITLA_GridSpacingInc.PerformClick()
            Session.WaitForText(S.Main.ITLA_GridSpacingIst, "37.5 GHz")
            S.Main.ITLA_GridSpacingDec.PerformClick()
            Session.WaitForText(S.Main.ITLA_GridSpacingIst, "25.0 GHz")
            ' Zero steps is never written: one step is the least.
            Session.Send(S.Main.ITLA_GridSpacingSoll, "0", S.Main.ITLA_GridSpacingSend)
            Session.WaitForText(S.Main.ITLA_GridSpacingIst, "12.5 GHz")
            Assert.Equal(125US, S.Unit.Registers(180))
            ' The steps are capped so that the spacing fits the register.
            Session.Send(S.Main.ITLA_GridSpacingSoll, "10000", S.Main.ITLA_GridSpacingSend)
            ' 10000 GHz would be 800 steps. 525 steps would be 65625 tenths, above 65535, so 524
            ' steps (65500 tenths, or 6550.0 GHz) is the most.
            Session.WaitForText(S.Main.ITLA_GridSpacingIst, "6550.0 GHz")
        End Using
    End Sub

    <Fact>
    Public Sub FrequencyShift_IsWritten()
        Using S As New Session()
            S.ConnectLan()
            ' The entry is written to register 226 as it stands, so 120 reads back as 120.
            Session.Send(S.Main.ITLA_FShiftSoll, "120", S.Main.ITLA_FShiftSend)
            Session.WaitForText(S.Main.ITLA_FShiftist, "(120)")
            Assert.Equal(120US, S.Unit.Registers(226))
            ' The key filter lets a minus sign through; a negative entry gives 0.
            Session.Send(S.Main.ITLA_FShiftSoll, "-5", S.Main.ITLA_FShiftSend)
            Session.WaitForText(S.Main.ITLA_FShiftist, "(0)")
            Assert.Equal(0US, S.Unit.Registers(226))
        End Using
    End Sub

    <Fact>
    Public Sub Whisper_IsClampedToOne()
        Using S As New Session()
            S.ConnectLan()
            Session.Send(S.Main.ITLA_WhisperSoll, "100000", S.Main.ITLA_WhisperSend)
            ' 100000 is replaced by 1 in the box itself before sending.
            Assert.Equal("1", S.Main.ITLA_WhisperSoll.Text)
            ' Index 0 holds laser 1's read-back, so the wait ends once the clamped value has made
            ' the round trip.
            Session.WaitFor(Function() S.Main.WP.LU_CurrentWhisper(0) = 1, "whisper read back")
            Assert.Equal(1US, S.Unit.Registers(236))
        End Using
    End Sub

    <Fact>
    Public Sub DfbCurrent_IsClampedToMaximum()
        Using S As New Session()
            S.ConnectLan()
            S.Main.NumericUpDownLaserNr.Value = 2
            ' Laser 2 is the DFB module. 200 mA is cut to the 104.00 maximum, and register 280
            ' holds hundredths of a mA, so it reads 10400.
            Session.Send(S.Main.DFB_CurrentSoll, "200", S.Main.DFB_CurrentSend)
            Assert.Equal("104.00", S.Main.DFB_CurrentSoll.Text)
            Session.WaitForText(S.Main.DFB_CurrentIst, "(104.00) mA")
            Assert.Equal(10400US, S.Unit.Registers(280))
            ' Decrement and increment step by 1 mA; the increment back to 104.00 stays within the
            ' cap.
            S.Main.DFB_CurrentDec.PerformClick()
            Session.WaitForText(S.Main.DFB_CurrentIst, "(103.00) mA")
            S.Main.DFB_CurrentInc.PerformClick()
            Session.WaitForText(S.Main.DFB_CurrentIst, "(104.00) mA")
            ' A comma is taken as the decimal point.
            Session.Send(S.Main.DFB_CurrentSoll, "12,5", S.Main.DFB_CurrentSend)
            Session.WaitForText(S.Main.DFB_CurrentIst, "(12.50) mA")
            ' 12.50 mA is 1250 hundredths.
            Assert.Equal(1250US, S.Unit.Registers(280))
        End Using
    End Sub

    <Fact>
    Public Sub DfbTemperature_IsClampedToItsRange()
        Using S As New Session()
            S.ConnectLan()
            S.Main.NumericUpDownLaserNr.Value = 2
            ' 50 °C is above the 45.000 maximum. Register 279 counts thousandths of a degree, so
            ' it reads 45000.
            Session.Send(S.Main.DFB_TemperatureSoll, "50", S.Main.DFB_TemperatureSend)
            Assert.Equal("45.000", S.Main.DFB_TemperatureSoll.Text)
            Session.WaitForText(S.Main.DFB_TemperatureIst, "(45.000) °C")
            Assert.Equal(45000US, S.Unit.Registers(279))
            ' 5 °C is below the 9.000 minimum.
            Session.Send(S.Main.DFB_TemperatureSoll, "5", S.Main.DFB_TemperatureSend)
            Session.WaitForText(S.Main.DFB_TemperatureIst, "(9.000) °C")
            ' Increment and decrement step by 0.1 °C.
            S.Main.DFB_TemperatureInc.PerformClick()
            Session.WaitForText(S.Main.DFB_TemperatureIst, "(9.100) °C")
            S.Main.DFB_TemperatureDec.PerformClick()
            Session.WaitForText(S.Main.DFB_TemperatureIst, "(9.000) °C")
            Assert.Equal(9000US, S.Unit.Registers(279))
        End Using
    End Sub
End Class
