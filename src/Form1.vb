' Main window of a device-control GUI. Device work runs on a BackgroundWorker that is started at
' load and calls SYNC with WP. UI handlers steer that work by setting request flags such as
' Refresh, Connect and Disconnect on WP.DevLU rather than talking to the device themselves.
' UpdateList fills the device combo box from WP.DevList, and picking an entry turns into a connect
' request. Worker progress appears in the status label.
Imports System.ComponentModel
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public SoftwareVersion As String = "1.1.0.1"
    ''' <summary>
    ''' Fields initialize in declaration order, so SoftwareVersion is already set here. Changing
    ''' SoftwareVersion later leaves this header text unchanged.
    ''' </summary>
    Private AboutString As String = "Privaren LU_GUI" & vbCr & "Software Version " & SoftwareVersion & "." & vbCr
    ''' <summary>
    ''' A relative path, so the log is created in the process's current working directory.
    ''' </summary>
    Public LOGFILE_FULLPATHNAME As String = "lu_gui_log.txt"
    Public System_Filename As String = ""
    Public Load_Status As String = "Initialize..."

    Private RegValue As UInt16
    Private Dummy2 As UInt16
    Private Const DFB_MAXCURR_uAx10 As Integer = 10400
    Private Const DFB_MINTEMP_mC As Integer = 9000
    Private Const DFB_MAXTEMP_mC As Integer = 45000

    ''' <summary>
    ''' Each of these arrays is declared 0 To 3, so it holds four entries, one per laser index.
    ''' </summary>
    Dim LaserSupportsFShift(0 To 3) As Boolean
    Dim LaserSupportsWhisper(0 To 3) As Boolean
    Dim FirstFrequencyTHz(0 To 3) As UInt16
    Dim FirstFrequencyGHzX10(0 To 3) As UInt16
    Dim FirstFrequency(0 To 3) As Double
    Dim Grid(0 To 3) As UInt16
    Dim LaserIsDFB(0 To 3) As Boolean
    Private DebugCounter As UInt16 = 0

    Public DevLU As New DeviceParams

    Private WithEvents BGW As BackgroundWorker = New BackgroundWorker With {
        .WorkerReportsProgress = True,
        .WorkerSupportsCancellation = True
    }

    Public rb As New RegBuffer
    Public WP As New WorkParameters
    Private Comm As COM_DEV = New COM_DEV

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxLanDevice As System.Windows.Forms.TextBox
    Friend WithEvents ButtonLanDeviceConnect As System.Windows.Forms.Button
    Friend WithEvents ITLA_GroupBoxWhisper As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Laser3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label_L3_POWERist As System.Windows.Forms.Label
    Friend WithEvents Button_L3_Enable As System.Windows.Forms.Button
    Friend WithEvents Label_L3_FREQist As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Laser4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label_L4_POWERist As System.Windows.Forms.Label
    Friend WithEvents Button_L4_Enable As System.Windows.Forms.Button
    Friend WithEvents Label_L4_FREQist As System.Windows.Forms.Label
    Friend WithEvents LabelDebug As System.Windows.Forms.Label
    Friend WithEvents Panel_DFB As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents DFB_Label_MaxCurrent As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents DFB_Label_Frequency As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents DFB_Label_MinTemperature As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents DFB_Label_Maxtemperature As System.Windows.Forms.Label
    Friend WithEvents DFB_TemperatureIst As System.Windows.Forms.Label
    Friend WithEvents DFB_TemperatureDec As System.Windows.Forms.Button
    Friend WithEvents DFB_TemperatureInc As System.Windows.Forms.Button
    Friend WithEvents DFB_TemperatureSend As System.Windows.Forms.Button
    Friend WithEvents DFB_TemperatureSoll As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents DFB_CurrentIst As System.Windows.Forms.Label
    Friend WithEvents DFB_CurrentDec As System.Windows.Forms.Button
    Friend WithEvents DFB_CurrentInc As System.Windows.Forms.Button
    Friend WithEvents DFB_CurrentSend As System.Windows.Forms.Button
    Friend WithEvents DFB_CurrentSoll As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Panel_ITLA As System.Windows.Forms.Panel
    Friend WithEvents NumericUpDownLaserNr As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents LabelLaserNr As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button_LU_Refresh As System.Windows.Forms.Button
    Friend WithEvents Button_BGW As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ITLA_LabelStartFrequency As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ITLA_LabelLaserTemperature As System.Windows.Forms.Label

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Restores the last LAN address and flags an initial refresh before starting the worker, so
    ''' its first pass already sees the request. RunWorkerAsync throws if the worker is already
    ''' busy, so this must not be called a second time while it runs.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBoxLanDevice.Text = My.Settings.LastIpAddress
        WP.DevLU.Refresh = True
        BGW.WorkerReportsProgress = True
        BGW.WorkerSupportsCancellation = True
        BGW.RunWorkerAsync(WP)
    End Sub

    ''' <summary>
    ''' The AboutString header is written only when the file is created; later calls append
    ''' LogString as is, so callers supply their own line breaks. Write errors are shown in a
    ''' message box and are not rethrown.
    ''' </summary>
    Public Sub AddToLogFile(FullPath As String, LogString As String)
        If Not File.Exists(FullPath) Then
            Try
                File.WriteAllText(FullPath, AboutString & vbCr & LogString)
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        Else
            Try
                File.AppendAllText(FullPath, LogString)
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        End If

    End Sub

    Private Sub COMPortsBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles COMPortsBox.SelectedIndexChanged
        ' Any existing connection is dropped first, even when the new selection is a placeholder
        ' entry. A placeholder does not start with the prefix, so selecting it only disconnects.
        If WP.DevLU.IsConnectedByUSB2 Or WP.DevLU.IsConnectedByLAN Then WP.DevLU.Disconnect = True
        If COMPortsBox.Text.StartsWith("LU1000") Then
            WP.DevLU.LastDeviceDescr = COMPortsBox.Text
            WP.DevLU.Connect = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so SYNC must not touch form controls directly. UI updates go
    ''' through ReportProgress and ProgressChanged.
    ''' </summary>
    Private Sub BGW_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW.DoWork
        Dim WpLocal As WorkParameters = e.Argument
        SYNC(WpLocal)
    End Sub
    Private Sub BGW_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BGW.ProgressChanged
        ' ProgressChanged is raised on the UI thread when the worker was started from it, so
        ' setting the label here is allowed.
        LabelStatus.Text = "Initializing: " & e.ProgressPercentage
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Index 0 is always a placeholder line, either the "no device" message or the selection
    ''' prompt.
    ''' </summary>
    Public Sub UpdateList()
        COMPortsBox.Items.Clear()
        Dim str As String
        If WP.DevList.Count = 0 Then
            COMPortsBox.Items.Add("No compatible device found.")
        Else
            COMPortsBox.Items.Add("Please select device...")
            For Each str In WP.DevList
                If str.StartsWith("LU1000") Then
                    COMPortsBox.Items.Add(str)
                End If
            Next
        End If
        ' A count of exactly 2 means the placeholder plus a single matching device. For example, a
        ' WP.DevList holding one prefixed name and one other name gives two items, so index 1 is
        ' selected. That fires SelectedIndexChanged and connects automatically. If no entry in a
        ' non-empty list matches, only the prompt remains, and index 0 is selected.
        If COMPortsBox.Items.Count = 2 Then
            COMPortsBox.SelectedIndex = 1
        Else
            COMPortsBox.SelectedIndex = 0
        End If

    End Sub

End Class
