''' <summary>
''' One test's program: the laser unit stand-in with its shipped registers, and Form1 shown as the
''' program's own default instance, the FTDI stand-in listing Devices. Dispose closes both.
''' </summary>
Friend Class Session
    Implements IDisposable

    Public ReadOnly Unit As New LaserUnit(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registers.txt"))
    Public ReadOnly Main As Form1

    Public Sub New(Optional Devices As String = Nothing)
        Environment.SetEnvironmentVariable("FTD2XX_DEVICES", Devices)
        Unit.Start()
        ' xunit sets its own context; the worker must report back to this thread.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Main = Global.LU_GUI.My.MyProject.Forms.Form1
        Main.Show()
        WaitFor(Function() Main.COMPortsBox.SelectedIndex >= 0, "the first USB scan")
    End Sub

    ''' <summary>
    ''' Pumps the window's messages until Condition holds, for 20 seconds at most.
    ''' </summary>
    Public Shared Sub WaitFor(Condition As Func(Of Boolean), What As String)
        Dim Deadline As Date = Now.AddSeconds(20)
        While Not Condition()
            Assert.True(Now < Deadline, "Timed out waiting for " & What)
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    Public Shared Sub WaitForText(Shown As Control, Text As String)
        WaitFor(Function() Shown.Text = Text, Shown.Name & " to show " & Text)
    End Sub

    Public Sub ConnectLan()
        Main.TextBoxLanDevice.Text = "127.0.0.1"
        Main.ButtonLanDeviceConnect.PerformClick()
        WaitForText(Main.LabelStatus, "Status: Connected")
    End Sub

    ''' <summary>
    ''' Puts Text into Box and clicks Send, as the user does.
    ''' </summary>
    Public Shared Sub Send(Box As TextBox, Text As String, SendButton As Button)
        Box.Text = Text
        SendButton.PerformClick()
    End Sub

    ''' <summary>
    ''' The worker goes on after the window closes, so it is disconnected first: a pass on a lost
    ''' connection ends at once and would start the next without a pause.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Main.WP.DevLU.Disconnect = True
        WaitFor(Function() Not (Main.WP.DevLU.IsConnectedByUSB2 Or Main.WP.DevLU.IsConnectedByLAN), "the disconnect")
        Main.Close()
        WaitFor(Function() Main.IsDisposed, "the window to close")
        Unit.Stop()
        Environment.SetEnvironmentVariable("FTD2XX_DEVICES", Nothing)
    End Sub
End Class
