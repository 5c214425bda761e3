''' <summary>
''' The USB device list, connecting over USB and LAN through COM_DEV and SYNC, disconnecting, and
''' the device info window.
''' </summary>
Public Class ConnectionTests

    <Fact>
    Public Sub UsbList_ShowsLu1000DevicesBehindPlaceholder()
        Using S As New Session("LU1000 A=127.0.0.1:5025;Scope=127.0.0.1:5025;LU1000 B=127.0.0.1:5025")
            Assert.Equal(New String() {"Please select device...", "LU1000 A", "LU1000 B"}, S.Main.COMPortsBox.Items.Cast(Of String)().ToArray())
            Assert.Equal(0, S.Main.COMPortsBox.SelectedIndex)
            ' With two candidates the placeholder at index 0 stays selected, and nothing connects
            ' until a device is chosen.
            Assert.False(S.Main.WP.DevLU.Connect)
        End Using
    End Sub

    <Fact>
    Public Sub UsbConnect_PicksOnlyDevice_AndReadsIdentity()
        Using S As New Session("LU1000 USB=127.0.0.1:5025")
            ' With one listed device the GUI picks it and connects without any user action.
            Session.WaitForText(S.Main.LabelStatus, "Status: Connected")
            Assert.Equal("LU1000 USB", S.Main.COMPortsBox.Text)
            Assert.True(S.Main.WP.DevLU.IsConnectedByUSB2)
            ' Two lasers means only the first two of the four laser group boxes are enabled below.
            Assert.Equal(2US, S.Main.WP.LU_NoOfLasers)
            Assert.StartsWith("LU1000-2 Laser Unit", S.Main.WP.LU_ModuleTypeString)
            Assert.Equal(New Boolean() {True, True, False, False},
                         {S.Main.GroupBox_Laser1.Enabled, S.Main.GroupBox_Laser2.Enabled, S.Main.GroupBox_Laser3.Enabled, S.Main.GroupBox_Laser4.Enabled})
        End Using
    End Sub

    <Fact>
    Public Sub UsbConnect_Fails_WhenNoDeviceAnswers()
        Using S As New Session("LU1000 Gone=127.0.0.1:1")
            ' Index 1 shows that the only device was still chosen, even though opening it failed.
            Session.WaitFor(Function() S.Main.COMPortsBox.SelectedIndex = 1 AndAlso Not S.Main.WP.DevLU.Connect, "the connect attempt")
            ' A further second lets later worker passes run, so any late connection would show in
            ' the asserts.
            Dim Settled As Date = Now.AddSeconds(1)
            Session.WaitFor(Function() Now > Settled, "a few worker passes")
            Assert.False(S.Main.WP.DevLU.IsConnectedByUSB2)
            ' The lower-case c is compared exactly; after a disconnect the next test expects "Not
            ' Connected" instead.
            Assert.Equal("Status: Not connected", S.Main.LabelStatus.Text)
            Assert.False(S.Main.GroupBox_Laser1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub LanConnect_IgnoresInvalidAddresses_AndStoresValidOne()
        Using S As New Session()
            ' Cleared first so the check below proves that none of the invalid entries was stored.
            Global.LU_GUI.My.MySettings.Default.LastIpAddress = ""
            ' These are too few parts, an octet above 255 and an empty part.
            For Each Invalid As String In {"127.0.0", "127.0.0.256", "127..0.1"}
                Session.Send(S.Main.TextBoxLanDevice, Invalid, S.Main.ButtonLanDeviceConnect)
                ' The entry is the failure message, so a failing case names itself.
                Assert.False(S.Main.WP.DevLU.ConnectLAN, Invalid)
            Next
            Assert.Equal("", Global.LU_GUI.My.MySettings.Default.LastIpAddress)

            S.ConnectLan()
            Assert.Equal("127.0.0.1", Global.LU_GUI.My.MySettings.Default.LastIpAddress)
            Assert.True(S.Main.WP.DevLU.IsConnectedByLAN)
            Assert.Equal(2US, S.Main.WP.LU_NoOfLasers)
            Assert.StartsWith("LU1000-2 Laser Unit", S.Main.WP.LU_ModuleTypeString)
            Assert.False(S.Main.ButtonLanDeviceConnect.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Disconnect_ByPlaceholderChoice_AndByRefresh()
        Using S As New Session("LU1000 USB=127.0.0.1:5025")
            Session.WaitForText(S.Main.LabelStatus, "Status: Connected")
            ' Choosing the placeholder line disconnects the USB device and re-enables the LAN
            ' connect button.
            S.Main.COMPortsBox.SelectedIndex = 0
            Session.WaitForText(S.Main.LabelStatus, "Status: Not Connected")
            Assert.False(S.Main.WP.DevLU.IsConnectedByUSB2)
            Assert.False(S.Main.Panel_ITLA.Enabled Or S.Main.Panel_DFB.Enabled Or S.Main.GroupBox_Laser1.Enabled)
            Assert.True(S.Main.ButtonLanDeviceConnect.Enabled)

            Environment.SetEnvironmentVariable("FTD2XX_DEVICES", Nothing)
            S.ConnectLan()
            S.Main.Button_LU_Refresh.PerformClick()
            Session.WaitForText(S.Main.LabelStatus, "Status: Not Connected")
            Assert.False(S.Main.WP.DevLU.IsConnectedByLAN)
            Assert.Equal("No compatible device found.", S.Main.COMPortsBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DeviceInfo_ShowsIdentityOfUnit()
        Using S As New Session()
            S.ConnectLan()
            S.Main.ButtonShowDeviceInfo.PerformClick()
            ' My.Forms hands out the default instance, the same window the button showed.
            Dim Info As InfoForm = Global.LU_GUI.My.MyProject.Forms.InfoForm
            Assert.True(Info.Visible)
            For Each Line As String In {"LU1000-2 Laser Unit", "Serial Number: 4711", "Device Firmware Version: 1.0.1.0",
                                        "2 Laser(s) installed.", "Board temperature (at GUI startup): 25.00 °C"}
                Assert.Contains(Line, Info.RichTextBox1.Text)
            Next
            Assert.DoesNotContain("Board temperature 2", Info.RichTextBox1.Text)
            ' Closing disposes the default instance, so a later access through My.Forms builds a
            ' new window.
            Info.Close()
        End Using
    End Sub
End Class
