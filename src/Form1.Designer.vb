Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Panel_ITLA = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ITLA_LabelLaserTemperature = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ITLA_LabelStartFrequency = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ITLA_GroupBoxWhisper = New System.Windows.Forms.GroupBox()
        Me.ITLA_WhisperIst = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ITLA_WhisperSend = New System.Windows.Forms.Button()
        Me.ITLA_WhisperSoll = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ITLA_GridSpacingDec = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ITLA_GridSpacingInc = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ITLA_GridSpacingSend = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ITLA_GridSpacingSoll = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ITLA_GridSpacingIst = New System.Windows.Forms.Label()
        Me.ITLA_LabelMinOpticalPower = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ITLA_LabelMaxOpticalPower = New System.Windows.Forms.Label()
        Me.ITLA_GroupBoxTuning = New System.Windows.Forms.GroupBox()
        Me.ITLA_FShiftist = New System.Windows.Forms.Label()
        Me.ITLA_FShiftSend = New System.Windows.Forms.Button()
        Me.ITLA_FShiftSoll = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ITLA_LabelMinFrequency = New System.Windows.Forms.Label()
        Me.ITLA_LabelCurGridSpacing = New System.Windows.Forms.Label()
        Me.ITLA_LabelMaxFrequency = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ITLA_LabelMinGridSpacing = New System.Windows.Forms.Label()
        Me.ITLA_CHANNEList = New System.Windows.Forms.Label()
        Me.ITLA_LabelMaxChannelNumber = New System.Windows.Forms.Label()
        Me.ITLA_POWERdec = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ITLA_POWERinc = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ITLA_CHANNELdec = New System.Windows.Forms.Button()
        Me.ITLA_TargetPowerIst = New System.Windows.Forms.Label()
        Me.ITLA_CHANNELinc = New System.Windows.Forms.Button()
        Me.ITLA_CHANNELsoll = New System.Windows.Forms.TextBox()
        Me.ITLA_POWERsend = New System.Windows.Forms.Button()
        Me.ITLA_TargetPowerSoll = New System.Windows.Forms.TextBox()
        Me.ITLA_CHANNELsend = New System.Windows.Forms.Button()
        Me.Panel_DFB = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DFB_TemperatureIst = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.DFB_TemperatureDec = New System.Windows.Forms.Button()
        Me.DFB_Label_MaxCurrent = New System.Windows.Forms.Label()
        Me.DFB_TemperatureInc = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.DFB_TemperatureSend = New System.Windows.Forms.Button()
        Me.DFB_Label_Frequency = New System.Windows.Forms.Label()
        Me.DFB_TemperatureSoll = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.DFB_Label_MinTemperature = New System.Windows.Forms.Label()
        Me.DFB_CurrentIst = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.DFB_CurrentDec = New System.Windows.Forms.Button()
        Me.DFB_Label_Maxtemperature = New System.Windows.Forms.Label()
        Me.DFB_CurrentInc = New System.Windows.Forms.Button()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.DFB_CurrentSend = New System.Windows.Forms.Button()
        Me.DFB_CurrentSoll = New System.Windows.Forms.TextBox()
        Me.COMPortsBox = New System.Windows.Forms.ComboBox()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.ButtonShowDeviceInfo = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.Button_L1_Enable = New System.Windows.Forms.Button()
        Me.Button_L2_Enable = New System.Windows.Forms.Button()
        Me.Label_L1_POWERist = New System.Windows.Forms.Label()
        Me.Label_L1_FREQist = New System.Windows.Forms.Label()
        Me.Label_L2_FREQist = New System.Windows.Forms.Label()
        Me.Label_L2_POWERist = New System.Windows.Forms.Label()
        Me.GroupBox_Laser1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Laser2 = New System.Windows.Forms.GroupBox()
        Me.TextBoxLanDevice = New System.Windows.Forms.TextBox()
        Me.ButtonLanDeviceConnect = New System.Windows.Forms.Button()
        Me.GroupBox_Laser3 = New System.Windows.Forms.GroupBox()
        Me.Label_L3_POWERist = New System.Windows.Forms.Label()
        Me.Button_L3_Enable = New System.Windows.Forms.Button()
        Me.Label_L3_FREQist = New System.Windows.Forms.Label()
        Me.GroupBox_Laser4 = New System.Windows.Forms.GroupBox()
        Me.Label_L4_POWERist = New System.Windows.Forms.Label()
        Me.Button_L4_Enable = New System.Windows.Forms.Button()
        Me.Label_L4_FREQist = New System.Windows.Forms.Label()
        Me.LabelDebug = New System.Windows.Forms.Label()
        Me.NumericUpDownLaserNr = New System.Windows.Forms.NumericUpDown()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.LabelLaserNr = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button_LU_Refresh = New System.Windows.Forms.Button()
        Me.Button_BGW = New System.Windows.Forms.Button()
        Me.Panel_ITLA.SuspendLayout()
        Me.ITLA_GroupBoxWhisper.SuspendLayout()
        Me.ITLA_GroupBoxTuning.SuspendLayout()
        Me.Panel_DFB.SuspendLayout()
        Me.GroupBox_Laser1.SuspendLayout()
        Me.GroupBox_Laser2.SuspendLayout()
        Me.GroupBox_Laser3.SuspendLayout()
        Me.GroupBox_Laser4.SuspendLayout()
        CType(Me.NumericUpDownLaserNr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel_ITLA
        '
        Me.Panel_ITLA.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel_ITLA.Controls.Add(Me.Label15)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_LabelLaserTemperature)
        Me.Panel_ITLA.Controls.Add(Me.Label13)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_LabelStartFrequency)
        Me.Panel_ITLA.Controls.Add(Me.Label5)
        Me.Panel_ITLA.Controls.Add(Me.Label6)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_GroupBoxWhisper)
        Me.Panel_ITLA.Controls.Add(Me.Label7)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_GridSpacingDec)
        Me.Panel_ITLA.Controls.Add(Me.Label8)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_GridSpacingInc)
        Me.Panel_ITLA.Controls.Add(Me.Label9)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_GridSpacingSend)
        Me.Panel_ITLA.Controls.Add(Me.Label10)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_GridSpacingSoll)
        Me.Panel_ITLA.Controls.Add(Me.Label11)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_GridSpacingIst)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_LabelMinOpticalPower)
        Me.Panel_ITLA.Controls.Add(Me.Label2)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_LabelMaxOpticalPower)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_GroupBoxTuning)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_LabelMinFrequency)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_LabelCurGridSpacing)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_LabelMaxFrequency)
        Me.Panel_ITLA.Controls.Add(Me.Label3)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_LabelMinGridSpacing)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_CHANNEList)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_LabelMaxChannelNumber)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_POWERdec)
        Me.Panel_ITLA.Controls.Add(Me.Label20)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_POWERinc)
        Me.Panel_ITLA.Controls.Add(Me.Label21)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_CHANNELdec)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_TargetPowerIst)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_CHANNELinc)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_CHANNELsoll)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_POWERsend)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_TargetPowerSoll)
        Me.Panel_ITLA.Controls.Add(Me.ITLA_CHANNELsend)
        Me.Panel_ITLA.Location = New System.Drawing.Point(12, 95)
        Me.Panel_ITLA.Name = "Panel_ITLA"
        Me.Panel_ITLA.Size = New System.Drawing.Size(513, 209)
        Me.Panel_ITLA.TabIndex = 226
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(9, 191)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(99, 13)
        Me.Label15.TabIndex = 206
        Me.Label15.Text = "Laser Temperature:"
        '
        'ITLA_LabelLaserTemperature
        '
        Me.ITLA_LabelLaserTemperature.AutoSize = True
        Me.ITLA_LabelLaserTemperature.BackColor = System.Drawing.Color.Transparent
        Me.ITLA_LabelLaserTemperature.Location = New System.Drawing.Point(112, 191)
        Me.ITLA_LabelLaserTemperature.Name = "ITLA_LabelLaserTemperature"
        Me.ITLA_LabelLaserTemperature.Size = New System.Drawing.Size(48, 13)
        Me.ITLA_LabelLaserTemperature.TabIndex = 207
        Me.ITLA_LabelLaserTemperature.Text = "20.00 °C"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(21, 111)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(85, 13)
        Me.Label13.TabIndex = 204
        Me.Label13.Text = "Start Frequency:"
        '
        'ITLA_LabelStartFrequency
        '
        Me.ITLA_LabelStartFrequency.AutoSize = True
        Me.ITLA_LabelStartFrequency.BackColor = System.Drawing.Color.Transparent
        Me.ITLA_LabelStartFrequency.Location = New System.Drawing.Point(112, 111)
        Me.ITLA_LabelStartFrequency.Name = "ITLA_LabelStartFrequency"
        Me.ITLA_LabelStartFrequency.Size = New System.Drawing.Size(69, 13)
        Me.ITLA_LabelStartFrequency.TabIndex = 205
        Me.ITLA_LabelStartFrequency.Text = "000.000 THz"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(134, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Tunable Laser Parameters:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(9, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Min. Optical Power:"
        '
        'ITLA_GroupBoxWhisper
        '
        Me.ITLA_GroupBoxWhisper.Controls.Add(Me.ITLA_WhisperIst)
        Me.ITLA_GroupBoxWhisper.Controls.Add(Me.Label16)
        Me.ITLA_GroupBoxWhisper.Controls.Add(Me.ITLA_WhisperSend)
        Me.ITLA_GroupBoxWhisper.Controls.Add(Me.ITLA_WhisperSoll)
        Me.ITLA_GroupBoxWhisper.Location = New System.Drawing.Point(211, 131)
        Me.ITLA_GroupBoxWhisper.Name = "ITLA_GroupBoxWhisper"
        Me.ITLA_GroupBoxWhisper.Size = New System.Drawing.Size(288, 37)
        Me.ITLA_GroupBoxWhisper.TabIndex = 203
        Me.ITLA_GroupBoxWhisper.TabStop = False
        '
        'ITLA_WhisperIst
        '
        Me.ITLA_WhisperIst.AutoSize = True
        Me.ITLA_WhisperIst.Location = New System.Drawing.Point(174, 15)
        Me.ITLA_WhisperIst.Name = "ITLA_WhisperIst"
        Me.ITLA_WhisperIst.Size = New System.Drawing.Size(19, 13)
        Me.ITLA_WhisperIst.TabIndex = 201
        Me.ITLA_WhisperIst.Text = "(0)"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(32, 15)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(79, 13)
        Me.Label16.TabIndex = 198
        Me.Label16.Text = "Whisper Mode:"
        '
        'ITLA_WhisperSend
        '
        Me.ITLA_WhisperSend.Location = New System.Drawing.Point(219, 12)
        Me.ITLA_WhisperSend.Name = "ITLA_WhisperSend"
        Me.ITLA_WhisperSend.Size = New System.Drawing.Size(42, 20)
        Me.ITLA_WhisperSend.TabIndex = 200
        Me.ITLA_WhisperSend.Text = "Set"
        Me.ITLA_WhisperSend.UseVisualStyleBackColor = True
        '
        'ITLA_WhisperSoll
        '
        Me.ITLA_WhisperSoll.Location = New System.Drawing.Point(122, 13)
        Me.ITLA_WhisperSoll.Name = "ITLA_WhisperSoll"
        Me.ITLA_WhisperSoll.Size = New System.Drawing.Size(46, 20)
        Me.ITLA_WhisperSoll.TabIndex = 199
        Me.ITLA_WhisperSoll.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(6, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Max. Optical Power:"
        '
        'ITLA_GridSpacingDec
        '
        Me.ITLA_GridSpacingDec.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITLA_GridSpacingDec.Location = New System.Drawing.Point(448, 62)
        Me.ITLA_GridSpacingDec.Name = "ITLA_GridSpacingDec"
        Me.ITLA_GridSpacingDec.Size = New System.Drawing.Size(23, 20)
        Me.ITLA_GridSpacingDec.TabIndex = 202
        Me.ITLA_GridSpacingDec.Text = "-"
        Me.ITLA_GridSpacingDec.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(26, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Min. Frequency:"
        '
        'ITLA_GridSpacingInc
        '
        Me.ITLA_GridSpacingInc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITLA_GridSpacingInc.Location = New System.Drawing.Point(477, 62)
        Me.ITLA_GridSpacingInc.Name = "ITLA_GridSpacingInc"
        Me.ITLA_GridSpacingInc.Size = New System.Drawing.Size(23, 20)
        Me.ITLA_GridSpacingInc.TabIndex = 201
        Me.ITLA_GridSpacingInc.Text = "+"
        Me.ITLA_GridSpacingInc.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(23, 91)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Max. Frequency:"
        '
        'ITLA_GridSpacingSend
        '
        Me.ITLA_GridSpacingSend.Location = New System.Drawing.Point(400, 62)
        Me.ITLA_GridSpacingSend.Name = "ITLA_GridSpacingSend"
        Me.ITLA_GridSpacingSend.Size = New System.Drawing.Size(42, 20)
        Me.ITLA_GridSpacingSend.TabIndex = 200
        Me.ITLA_GridSpacingSend.Text = "Set"
        Me.ITLA_GridSpacingSend.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(14, 131)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Min. Grid Spacing:"
        '
        'ITLA_GridSpacingSoll
        '
        Me.ITLA_GridSpacingSoll.Location = New System.Drawing.Point(282, 63)
        Me.ITLA_GridSpacingSoll.Name = "ITLA_GridSpacingSoll"
        Me.ITLA_GridSpacingSoll.Size = New System.Drawing.Size(46, 20)
        Me.ITLA_GridSpacingSoll.TabIndex = 199
        Me.ITLA_GridSpacingSoll.Text = "0.00"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(16, 171)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(92, 13)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Max. Channel Nr.:"
        '
        'ITLA_GridSpacingIst
        '
        Me.ITLA_GridSpacingIst.AutoSize = True
        Me.ITLA_GridSpacingIst.Location = New System.Drawing.Point(329, 66)
        Me.ITLA_GridSpacingIst.Name = "ITLA_GridSpacingIst"
        Me.ITLA_GridSpacingIst.Size = New System.Drawing.Size(58, 13)
        Me.ITLA_GridSpacingIst.TabIndex = 198
        Me.ITLA_GridSpacingIst.Text = "(50.0) GHz"
        '
        'ITLA_LabelMinOpticalPower
        '
        Me.ITLA_LabelMinOpticalPower.AutoSize = True
        Me.ITLA_LabelMinOpticalPower.BackColor = System.Drawing.Color.Transparent
        Me.ITLA_LabelMinOpticalPower.Location = New System.Drawing.Point(112, 31)
        Me.ITLA_LabelMinOpticalPower.Name = "ITLA_LabelMinOpticalPower"
        Me.ITLA_LabelMinOpticalPower.Size = New System.Drawing.Size(43, 13)
        Me.ITLA_LabelMinOpticalPower.TabIndex = 14
        Me.ITLA_LabelMinOpticalPower.Text = "+0 dBm"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(204, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 197
        Me.Label2.Text = "Grid Spacing:"
        '
        'ITLA_LabelMaxOpticalPower
        '
        Me.ITLA_LabelMaxOpticalPower.AutoSize = True
        Me.ITLA_LabelMaxOpticalPower.BackColor = System.Drawing.Color.Transparent
        Me.ITLA_LabelMaxOpticalPower.Location = New System.Drawing.Point(112, 51)
        Me.ITLA_LabelMaxOpticalPower.Name = "ITLA_LabelMaxOpticalPower"
        Me.ITLA_LabelMaxOpticalPower.Size = New System.Drawing.Size(43, 13)
        Me.ITLA_LabelMaxOpticalPower.TabIndex = 15
        Me.ITLA_LabelMaxOpticalPower.Text = "+0 dBm"
        '
        'ITLA_GroupBoxTuning
        '
        Me.ITLA_GroupBoxTuning.Controls.Add(Me.ITLA_FShiftist)
        Me.ITLA_GroupBoxTuning.Controls.Add(Me.ITLA_FShiftSend)
        Me.ITLA_GroupBoxTuning.Controls.Add(Me.ITLA_FShiftSoll)
        Me.ITLA_GroupBoxTuning.Controls.Add(Me.Label14)
        Me.ITLA_GroupBoxTuning.Location = New System.Drawing.Point(211, 87)
        Me.ITLA_GroupBoxTuning.Name = "ITLA_GroupBoxTuning"
        Me.ITLA_GroupBoxTuning.Size = New System.Drawing.Size(288, 37)
        Me.ITLA_GroupBoxTuning.TabIndex = 196
        Me.ITLA_GroupBoxTuning.TabStop = False
        '
        'ITLA_FShiftist
        '
        Me.ITLA_FShiftist.AutoSize = True
        Me.ITLA_FShiftist.Location = New System.Drawing.Point(174, 15)
        Me.ITLA_FShiftist.Name = "ITLA_FShiftist"
        Me.ITLA_FShiftist.Size = New System.Drawing.Size(19, 13)
        Me.ITLA_FShiftist.TabIndex = 197
        Me.ITLA_FShiftist.Text = "(0)"
        '
        'ITLA_FShiftSend
        '
        Me.ITLA_FShiftSend.Location = New System.Drawing.Point(219, 12)
        Me.ITLA_FShiftSend.Name = "ITLA_FShiftSend"
        Me.ITLA_FShiftSend.Size = New System.Drawing.Size(42, 20)
        Me.ITLA_FShiftSend.TabIndex = 196
        Me.ITLA_FShiftSend.Text = "Set"
        Me.ITLA_FShiftSend.UseVisualStyleBackColor = True
        '
        'ITLA_FShiftSoll
        '
        Me.ITLA_FShiftSoll.Location = New System.Drawing.Point(122, 13)
        Me.ITLA_FShiftSoll.Name = "ITLA_FShiftSoll"
        Me.ITLA_FShiftSoll.Size = New System.Drawing.Size(46, 20)
        Me.ITLA_FShiftSoll.TabIndex = 195
        Me.ITLA_FShiftSoll.Text = "0"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(7, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(115, 13)
        Me.Label14.TabIndex = 194
        Me.Label14.Text = "Frequency Shift (MHz):"
        '
        'ITLA_LabelMinFrequency
        '
        Me.ITLA_LabelMinFrequency.AutoSize = True
        Me.ITLA_LabelMinFrequency.BackColor = System.Drawing.Color.Transparent
        Me.ITLA_LabelMinFrequency.Location = New System.Drawing.Point(112, 71)
        Me.ITLA_LabelMinFrequency.Name = "ITLA_LabelMinFrequency"
        Me.ITLA_LabelMinFrequency.Size = New System.Drawing.Size(69, 13)
        Me.ITLA_LabelMinFrequency.TabIndex = 16
        Me.ITLA_LabelMinFrequency.Text = "000.000 THz"
        '
        'ITLA_LabelCurGridSpacing
        '
        Me.ITLA_LabelCurGridSpacing.AutoSize = True
        Me.ITLA_LabelCurGridSpacing.BackColor = System.Drawing.Color.Transparent
        Me.ITLA_LabelCurGridSpacing.Location = New System.Drawing.Point(112, 151)
        Me.ITLA_LabelCurGridSpacing.Name = "ITLA_LabelCurGridSpacing"
        Me.ITLA_LabelCurGridSpacing.Size = New System.Drawing.Size(70, 13)
        Me.ITLA_LabelCurGridSpacing.TabIndex = 195
        Me.ITLA_LabelCurGridSpacing.Text = "000.000 GHz"
        '
        'ITLA_LabelMaxFrequency
        '
        Me.ITLA_LabelMaxFrequency.AutoSize = True
        Me.ITLA_LabelMaxFrequency.BackColor = System.Drawing.Color.Transparent
        Me.ITLA_LabelMaxFrequency.Location = New System.Drawing.Point(112, 91)
        Me.ITLA_LabelMaxFrequency.Name = "ITLA_LabelMaxFrequency"
        Me.ITLA_LabelMaxFrequency.Size = New System.Drawing.Size(69, 13)
        Me.ITLA_LabelMaxFrequency.TabIndex = 17
        Me.ITLA_LabelMaxFrequency.Text = "000.000 THz"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(15, 151)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 194
        Me.Label3.Text = "Cur. Grid Spacing:"
        '
        'ITLA_LabelMinGridSpacing
        '
        Me.ITLA_LabelMinGridSpacing.AutoSize = True
        Me.ITLA_LabelMinGridSpacing.BackColor = System.Drawing.Color.Transparent
        Me.ITLA_LabelMinGridSpacing.Location = New System.Drawing.Point(112, 131)
        Me.ITLA_LabelMinGridSpacing.Name = "ITLA_LabelMinGridSpacing"
        Me.ITLA_LabelMinGridSpacing.Size = New System.Drawing.Size(70, 13)
        Me.ITLA_LabelMinGridSpacing.TabIndex = 18
        Me.ITLA_LabelMinGridSpacing.Text = "000.000 GHz"
        '
        'ITLA_CHANNEList
        '
        Me.ITLA_CHANNEList.AutoSize = True
        Me.ITLA_CHANNEList.Location = New System.Drawing.Point(334, 15)
        Me.ITLA_CHANNEList.Name = "ITLA_CHANNEList"
        Me.ITLA_CHANNEList.Size = New System.Drawing.Size(19, 13)
        Me.ITLA_CHANNEList.TabIndex = 193
        Me.ITLA_CHANNEList.Text = "(1)"
        '
        'ITLA_LabelMaxChannelNumber
        '
        Me.ITLA_LabelMaxChannelNumber.AutoSize = True
        Me.ITLA_LabelMaxChannelNumber.BackColor = System.Drawing.Color.Transparent
        Me.ITLA_LabelMaxChannelNumber.Location = New System.Drawing.Point(112, 171)
        Me.ITLA_LabelMaxChannelNumber.Name = "ITLA_LabelMaxChannelNumber"
        Me.ITLA_LabelMaxChannelNumber.Size = New System.Drawing.Size(13, 13)
        Me.ITLA_LabelMaxChannelNumber.TabIndex = 19
        Me.ITLA_LabelMaxChannelNumber.Text = "0"
        '
        'ITLA_POWERdec
        '
        Me.ITLA_POWERdec.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITLA_POWERdec.Location = New System.Drawing.Point(448, 37)
        Me.ITLA_POWERdec.Name = "ITLA_POWERdec"
        Me.ITLA_POWERdec.Size = New System.Drawing.Size(23, 20)
        Me.ITLA_POWERdec.TabIndex = 192
        Me.ITLA_POWERdec.Text = "-"
        Me.ITLA_POWERdec.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(213, 15)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 13)
        Me.Label20.TabIndex = 153
        Me.Label20.Text = "Channel Nr:"
        '
        'ITLA_POWERinc
        '
        Me.ITLA_POWERinc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITLA_POWERinc.Location = New System.Drawing.Point(477, 37)
        Me.ITLA_POWERinc.Name = "ITLA_POWERinc"
        Me.ITLA_POWERinc.Size = New System.Drawing.Size(23, 20)
        Me.ITLA_POWERinc.TabIndex = 191
        Me.ITLA_POWERinc.Text = "+"
        Me.ITLA_POWERinc.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(200, 40)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(76, 13)
        Me.Label21.TabIndex = 156
        Me.Label21.Text = "Optical Power:"
        '
        'ITLA_CHANNELdec
        '
        Me.ITLA_CHANNELdec.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITLA_CHANNELdec.Location = New System.Drawing.Point(448, 12)
        Me.ITLA_CHANNELdec.Name = "ITLA_CHANNELdec"
        Me.ITLA_CHANNELdec.Size = New System.Drawing.Size(23, 20)
        Me.ITLA_CHANNELdec.TabIndex = 190
        Me.ITLA_CHANNELdec.Text = "-"
        Me.ITLA_CHANNELdec.UseVisualStyleBackColor = True
        '
        'ITLA_TargetPowerIst
        '
        Me.ITLA_TargetPowerIst.AutoSize = True
        Me.ITLA_TargetPowerIst.Location = New System.Drawing.Point(328, 40)
        Me.ITLA_TargetPowerIst.Name = "ITLA_TargetPowerIst"
        Me.ITLA_TargetPowerIst.Size = New System.Drawing.Size(58, 13)
        Me.ITLA_TargetPowerIst.TabIndex = 178
        Me.ITLA_TargetPowerIst.Text = "(0.00) dBm"
        '
        'ITLA_CHANNELinc
        '
        Me.ITLA_CHANNELinc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITLA_CHANNELinc.Location = New System.Drawing.Point(477, 12)
        Me.ITLA_CHANNELinc.Name = "ITLA_CHANNELinc"
        Me.ITLA_CHANNELinc.Size = New System.Drawing.Size(23, 20)
        Me.ITLA_CHANNELinc.TabIndex = 189
        Me.ITLA_CHANNELinc.Text = "+"
        Me.ITLA_CHANNELinc.UseVisualStyleBackColor = True
        '
        'ITLA_CHANNELsoll
        '
        Me.ITLA_CHANNELsoll.Location = New System.Drawing.Point(282, 13)
        Me.ITLA_CHANNELsoll.Name = "ITLA_CHANNELsoll"
        Me.ITLA_CHANNELsoll.Size = New System.Drawing.Size(46, 20)
        Me.ITLA_CHANNELsoll.TabIndex = 179
        Me.ITLA_CHANNELsoll.Text = "1"
        '
        'ITLA_POWERsend
        '
        Me.ITLA_POWERsend.Location = New System.Drawing.Point(400, 37)
        Me.ITLA_POWERsend.Name = "ITLA_POWERsend"
        Me.ITLA_POWERsend.Size = New System.Drawing.Size(42, 20)
        Me.ITLA_POWERsend.TabIndex = 184
        Me.ITLA_POWERsend.Text = "Set"
        Me.ITLA_POWERsend.UseVisualStyleBackColor = True
        '
        'ITLA_TargetPowerSoll
        '
        Me.ITLA_TargetPowerSoll.Location = New System.Drawing.Point(282, 38)
        Me.ITLA_TargetPowerSoll.Name = "ITLA_TargetPowerSoll"
        Me.ITLA_TargetPowerSoll.Size = New System.Drawing.Size(46, 20)
        Me.ITLA_TargetPowerSoll.TabIndex = 180
        Me.ITLA_TargetPowerSoll.Text = "0.00"
        '
        'ITLA_CHANNELsend
        '
        Me.ITLA_CHANNELsend.Location = New System.Drawing.Point(400, 12)
        Me.ITLA_CHANNELsend.Name = "ITLA_CHANNELsend"
        Me.ITLA_CHANNELsend.Size = New System.Drawing.Size(42, 20)
        Me.ITLA_CHANNELsend.TabIndex = 183
        Me.ITLA_CHANNELsend.Text = "Set"
        Me.ITLA_CHANNELsend.UseVisualStyleBackColor = True
        '
        'Panel_DFB
        '
        Me.Panel_DFB.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel_DFB.Controls.Add(Me.Label1)
        Me.Panel_DFB.Controls.Add(Me.DFB_TemperatureIst)
        Me.Panel_DFB.Controls.Add(Me.Label31)
        Me.Panel_DFB.Controls.Add(Me.DFB_TemperatureDec)
        Me.Panel_DFB.Controls.Add(Me.DFB_Label_MaxCurrent)
        Me.Panel_DFB.Controls.Add(Me.DFB_TemperatureInc)
        Me.Panel_DFB.Controls.Add(Me.Label35)
        Me.Panel_DFB.Controls.Add(Me.DFB_TemperatureSend)
        Me.Panel_DFB.Controls.Add(Me.DFB_Label_Frequency)
        Me.Panel_DFB.Controls.Add(Me.DFB_TemperatureSoll)
        Me.Panel_DFB.Controls.Add(Me.Label37)
        Me.Panel_DFB.Controls.Add(Me.Label52)
        Me.Panel_DFB.Controls.Add(Me.DFB_Label_MinTemperature)
        Me.Panel_DFB.Controls.Add(Me.DFB_CurrentIst)
        Me.Panel_DFB.Controls.Add(Me.Label39)
        Me.Panel_DFB.Controls.Add(Me.DFB_CurrentDec)
        Me.Panel_DFB.Controls.Add(Me.DFB_Label_Maxtemperature)
        Me.Panel_DFB.Controls.Add(Me.DFB_CurrentInc)
        Me.Panel_DFB.Controls.Add(Me.Label48)
        Me.Panel_DFB.Controls.Add(Me.DFB_CurrentSend)
        Me.Panel_DFB.Controls.Add(Me.DFB_CurrentSoll)
        Me.Panel_DFB.Enabled = False
        Me.Panel_DFB.Location = New System.Drawing.Point(12, 299)
        Me.Panel_DFB.Name = "Panel_DFB"
        Me.Panel_DFB.Size = New System.Drawing.Size(513, 114)
        Me.Panel_DFB.TabIndex = 225
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 13)
        Me.Label1.TabIndex = 204
        Me.Label1.Text = "DFB Laser Parameters:"
        '
        'DFB_TemperatureIst
        '
        Me.DFB_TemperatureIst.AutoSize = True
        Me.DFB_TemperatureIst.Location = New System.Drawing.Point(334, 61)
        Me.DFB_TemperatureIst.Name = "DFB_TemperatureIst"
        Me.DFB_TemperatureIst.Size = New System.Drawing.Size(54, 13)
        Me.DFB_TemperatureIst.TabIndex = 224
        Me.DFB_TemperatureIst.Text = "(0.000) °C"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(37, 51)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(70, 13)
        Me.Label31.TabIndex = 205
        Me.Label31.Text = "Max. Current:"
        '
        'DFB_TemperatureDec
        '
        Me.DFB_TemperatureDec.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DFB_TemperatureDec.Location = New System.Drawing.Point(448, 58)
        Me.DFB_TemperatureDec.Name = "DFB_TemperatureDec"
        Me.DFB_TemperatureDec.Size = New System.Drawing.Size(23, 20)
        Me.DFB_TemperatureDec.TabIndex = 223
        Me.DFB_TemperatureDec.Text = "-"
        Me.DFB_TemperatureDec.UseVisualStyleBackColor = True
        '
        'DFB_Label_MaxCurrent
        '
        Me.DFB_Label_MaxCurrent.AutoSize = True
        Me.DFB_Label_MaxCurrent.BackColor = System.Drawing.Color.Transparent
        Me.DFB_Label_MaxCurrent.Location = New System.Drawing.Point(104, 51)
        Me.DFB_Label_MaxCurrent.Name = "DFB_Label_MaxCurrent"
        Me.DFB_Label_MaxCurrent.Size = New System.Drawing.Size(43, 13)
        Me.DFB_Label_MaxCurrent.TabIndex = 206
        Me.DFB_Label_MaxCurrent.Text = "104 mA"
        '
        'DFB_TemperatureInc
        '
        Me.DFB_TemperatureInc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DFB_TemperatureInc.Location = New System.Drawing.Point(477, 58)
        Me.DFB_TemperatureInc.Name = "DFB_TemperatureInc"
        Me.DFB_TemperatureInc.Size = New System.Drawing.Size(23, 20)
        Me.DFB_TemperatureInc.TabIndex = 222
        Me.DFB_TemperatureInc.Text = "+"
        Me.DFB_TemperatureInc.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Location = New System.Drawing.Point(47, 31)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(60, 13)
        Me.Label35.TabIndex = 207
        Me.Label35.Text = "Frequency:"
        '
        'DFB_TemperatureSend
        '
        Me.DFB_TemperatureSend.Location = New System.Drawing.Point(400, 58)
        Me.DFB_TemperatureSend.Name = "DFB_TemperatureSend"
        Me.DFB_TemperatureSend.Size = New System.Drawing.Size(42, 20)
        Me.DFB_TemperatureSend.TabIndex = 221
        Me.DFB_TemperatureSend.Text = "Set"
        Me.DFB_TemperatureSend.UseVisualStyleBackColor = True
        '
        'DFB_Label_Frequency
        '
        Me.DFB_Label_Frequency.AutoSize = True
        Me.DFB_Label_Frequency.BackColor = System.Drawing.Color.Transparent
        Me.DFB_Label_Frequency.Location = New System.Drawing.Point(104, 31)
        Me.DFB_Label_Frequency.Name = "DFB_Label_Frequency"
        Me.DFB_Label_Frequency.Size = New System.Drawing.Size(63, 13)
        Me.DFB_Label_Frequency.TabIndex = 208
        Me.DFB_Label_Frequency.Text = "000.00 THz"
        '
        'DFB_TemperatureSoll
        '
        Me.DFB_TemperatureSoll.Location = New System.Drawing.Point(282, 59)
        Me.DFB_TemperatureSoll.MaxLength = 6
        Me.DFB_TemperatureSoll.Name = "DFB_TemperatureSoll"
        Me.DFB_TemperatureSoll.Size = New System.Drawing.Size(46, 20)
        Me.DFB_TemperatureSoll.TabIndex = 220
        Me.DFB_TemperatureSoll.Text = "0.000"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Location = New System.Drawing.Point(13, 71)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(93, 13)
        Me.Label37.TabIndex = 209
        Me.Label37.Text = "Min. Temperature:"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(213, 61)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(70, 13)
        Me.Label52.TabIndex = 219
        Me.Label52.Text = "Temperature:"
        '
        'DFB_Label_MinTemperature
        '
        Me.DFB_Label_MinTemperature.AutoSize = True
        Me.DFB_Label_MinTemperature.BackColor = System.Drawing.Color.Transparent
        Me.DFB_Label_MinTemperature.Location = New System.Drawing.Point(104, 71)
        Me.DFB_Label_MinTemperature.Name = "DFB_Label_MinTemperature"
        Me.DFB_Label_MinTemperature.Size = New System.Drawing.Size(27, 13)
        Me.DFB_Label_MinTemperature.TabIndex = 210
        Me.DFB_Label_MinTemperature.Text = "9 °C"
        '
        'DFB_CurrentIst
        '
        Me.DFB_CurrentIst.AutoSize = True
        Me.DFB_CurrentIst.Location = New System.Drawing.Point(334, 33)
        Me.DFB_CurrentIst.Name = "DFB_CurrentIst"
        Me.DFB_CurrentIst.Size = New System.Drawing.Size(52, 13)
        Me.DFB_CurrentIst.TabIndex = 218
        Me.DFB_CurrentIst.Text = "(0.00) mA"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Location = New System.Drawing.Point(10, 91)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(96, 13)
        Me.Label39.TabIndex = 211
        Me.Label39.Text = "Max. Temperature:"
        '
        'DFB_CurrentDec
        '
        Me.DFB_CurrentDec.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DFB_CurrentDec.Location = New System.Drawing.Point(448, 30)
        Me.DFB_CurrentDec.Name = "DFB_CurrentDec"
        Me.DFB_CurrentDec.Size = New System.Drawing.Size(23, 20)
        Me.DFB_CurrentDec.TabIndex = 217
        Me.DFB_CurrentDec.Text = "-"
        Me.DFB_CurrentDec.UseVisualStyleBackColor = True
        '
        'DFB_Label_Maxtemperature
        '
        Me.DFB_Label_Maxtemperature.AutoSize = True
        Me.DFB_Label_Maxtemperature.BackColor = System.Drawing.Color.Transparent
        Me.DFB_Label_Maxtemperature.Location = New System.Drawing.Point(104, 91)
        Me.DFB_Label_Maxtemperature.Name = "DFB_Label_Maxtemperature"
        Me.DFB_Label_Maxtemperature.Size = New System.Drawing.Size(33, 13)
        Me.DFB_Label_Maxtemperature.TabIndex = 212
        Me.DFB_Label_Maxtemperature.Text = "45 °C"
        '
        'DFB_CurrentInc
        '
        Me.DFB_CurrentInc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DFB_CurrentInc.Location = New System.Drawing.Point(477, 30)
        Me.DFB_CurrentInc.Name = "DFB_CurrentInc"
        Me.DFB_CurrentInc.Size = New System.Drawing.Size(23, 20)
        Me.DFB_CurrentInc.TabIndex = 216
        Me.DFB_CurrentInc.Text = "+"
        Me.DFB_CurrentInc.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(238, 33)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(44, 13)
        Me.Label48.TabIndex = 213
        Me.Label48.Text = "Current:"
        '
        'DFB_CurrentSend
        '
        Me.DFB_CurrentSend.Location = New System.Drawing.Point(400, 30)
        Me.DFB_CurrentSend.Name = "DFB_CurrentSend"
        Me.DFB_CurrentSend.Size = New System.Drawing.Size(42, 20)
        Me.DFB_CurrentSend.TabIndex = 215
        Me.DFB_CurrentSend.Text = "Set"
        Me.DFB_CurrentSend.UseVisualStyleBackColor = True
        '
        'DFB_CurrentSoll
        '
        Me.DFB_CurrentSoll.Location = New System.Drawing.Point(282, 31)
        Me.DFB_CurrentSoll.MaxLength = 6
        Me.DFB_CurrentSoll.Name = "DFB_CurrentSoll"
        Me.DFB_CurrentSoll.Size = New System.Drawing.Size(46, 20)
        Me.DFB_CurrentSoll.TabIndex = 214
        Me.DFB_CurrentSoll.Text = "0.00"
        '
        'COMPortsBox
        '
        Me.COMPortsBox.FormattingEnabled = True
        Me.COMPortsBox.Items.AddRange(New Object() {"Please select device..."})
        Me.COMPortsBox.Location = New System.Drawing.Point(88, 10)
        Me.COMPortsBox.Name = "COMPortsBox"
        Me.COMPortsBox.Size = New System.Drawing.Size(247, 21)
        Me.COMPortsBox.TabIndex = 1
        '
        'LabelStatus
        '
        Me.LabelStatus.AutoSize = True
        Me.LabelStatus.Location = New System.Drawing.Point(422, 34)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(114, 13)
        Me.LabelStatus.TabIndex = 3
        Me.LabelStatus.Text = "Status: Not connected"
        '
        'ButtonShowDeviceInfo
        '
        Me.ButtonShowDeviceInfo.Location = New System.Drawing.Point(431, 55)
        Me.ButtonShowDeviceInfo.Name = "ButtonShowDeviceInfo"
        Me.ButtonShowDeviceInfo.Size = New System.Drawing.Size(100, 23)
        Me.ButtonShowDeviceInfo.TabIndex = 5
        Me.ButtonShowDeviceInfo.Text = "Show Device Info"
        Me.ButtonShowDeviceInfo.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(436, 556)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(100, 23)
        Me.CloseButton.TabIndex = 11
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'Button_L1_Enable
        '
        Me.Button_L1_Enable.BackColor = System.Drawing.Color.Red
        Me.Button_L1_Enable.Location = New System.Drawing.Point(10, 25)
        Me.Button_L1_Enable.Name = "Button_L1_Enable"
        Me.Button_L1_Enable.Size = New System.Drawing.Size(68, 23)
        Me.Button_L1_Enable.TabIndex = 66
        Me.Button_L1_Enable.Text = "Disabled"
        Me.Button_L1_Enable.UseVisualStyleBackColor = False
        '
        'Button_L2_Enable
        '
        Me.Button_L2_Enable.BackColor = System.Drawing.Color.Red
        Me.Button_L2_Enable.Location = New System.Drawing.Point(10, 25)
        Me.Button_L2_Enable.Name = "Button_L2_Enable"
        Me.Button_L2_Enable.Size = New System.Drawing.Size(68, 23)
        Me.Button_L2_Enable.TabIndex = 67
        Me.Button_L2_Enable.Text = "Disabled"
        Me.Button_L2_Enable.UseVisualStyleBackColor = False
        '
        'Label_L1_POWERist
        '
        Me.Label_L1_POWERist.AutoSize = True
        Me.Label_L1_POWERist.BackColor = System.Drawing.Color.Transparent
        Me.Label_L1_POWERist.Location = New System.Drawing.Point(85, 30)
        Me.Label_L1_POWERist.Name = "Label_L1_POWERist"
        Me.Label_L1_POWERist.Size = New System.Drawing.Size(43, 13)
        Me.Label_L1_POWERist.TabIndex = 193
        Me.Label_L1_POWERist.Text = "+0 dBm"
        '
        'Label_L1_FREQist
        '
        Me.Label_L1_FREQist.AutoSize = True
        Me.Label_L1_FREQist.Location = New System.Drawing.Point(10, 55)
        Me.Label_L1_FREQist.Name = "Label_L1_FREQist"
        Me.Label_L1_FREQist.Size = New System.Drawing.Size(134, 13)
        Me.Label_L1_FREQist.TabIndex = 195
        Me.Label_L1_FREQist.Text = "000.0000 THz (000.00 nm)"
        '
        'Label_L2_FREQist
        '
        Me.Label_L2_FREQist.AutoSize = True
        Me.Label_L2_FREQist.Location = New System.Drawing.Point(10, 55)
        Me.Label_L2_FREQist.Name = "Label_L2_FREQist"
        Me.Label_L2_FREQist.Size = New System.Drawing.Size(134, 13)
        Me.Label_L2_FREQist.TabIndex = 198
        Me.Label_L2_FREQist.Text = "000.0000 THz (000.00 nm)"
        '
        'Label_L2_POWERist
        '
        Me.Label_L2_POWERist.AutoSize = True
        Me.Label_L2_POWERist.BackColor = System.Drawing.Color.Transparent
        Me.Label_L2_POWERist.Location = New System.Drawing.Point(85, 30)
        Me.Label_L2_POWERist.Name = "Label_L2_POWERist"
        Me.Label_L2_POWERist.Size = New System.Drawing.Size(43, 13)
        Me.Label_L2_POWERist.TabIndex = 196
        Me.Label_L2_POWERist.Text = "+0 dBm"
        '
        'GroupBox_Laser1
        '
        Me.GroupBox_Laser1.Controls.Add(Me.Label_L1_POWERist)
        Me.GroupBox_Laser1.Controls.Add(Me.Button_L1_Enable)
        Me.GroupBox_Laser1.Controls.Add(Me.Label_L1_FREQist)
        Me.GroupBox_Laser1.Enabled = False
        Me.GroupBox_Laser1.Location = New System.Drawing.Point(12, 421)
        Me.GroupBox_Laser1.Name = "GroupBox_Laser1"
        Me.GroupBox_Laser1.Size = New System.Drawing.Size(162, 79)
        Me.GroupBox_Laser1.TabIndex = 199
        Me.GroupBox_Laser1.TabStop = False
        Me.GroupBox_Laser1.Text = "Laser 1"
        '
        'GroupBox_Laser2
        '
        Me.GroupBox_Laser2.Controls.Add(Me.Label_L2_FREQist)
        Me.GroupBox_Laser2.Controls.Add(Me.Button_L2_Enable)
        Me.GroupBox_Laser2.Controls.Add(Me.Label_L2_POWERist)
        Me.GroupBox_Laser2.Enabled = False
        Me.GroupBox_Laser2.Location = New System.Drawing.Point(185, 421)
        Me.GroupBox_Laser2.Name = "GroupBox_Laser2"
        Me.GroupBox_Laser2.Size = New System.Drawing.Size(162, 79)
        Me.GroupBox_Laser2.TabIndex = 200
        Me.GroupBox_Laser2.TabStop = False
        Me.GroupBox_Laser2.Text = "Laser 2"
        '
        'TextBoxLanDevice
        '
        Me.TextBoxLanDevice.Location = New System.Drawing.Point(89, 39)
        Me.TextBoxLanDevice.Name = "TextBoxLanDevice"
        Me.TextBoxLanDevice.Size = New System.Drawing.Size(152, 20)
        Me.TextBoxLanDevice.TabIndex = 203
        '
        'ButtonLanDeviceConnect
        '
        Me.ButtonLanDeviceConnect.Location = New System.Drawing.Point(247, 39)
        Me.ButtonLanDeviceConnect.Name = "ButtonLanDeviceConnect"
        Me.ButtonLanDeviceConnect.Size = New System.Drawing.Size(59, 21)
        Me.ButtonLanDeviceConnect.TabIndex = 204
        Me.ButtonLanDeviceConnect.Text = "Connect"
        Me.ButtonLanDeviceConnect.UseVisualStyleBackColor = True
        '
        'GroupBox_Laser3
        '
        Me.GroupBox_Laser3.Controls.Add(Me.Label_L3_POWERist)
        Me.GroupBox_Laser3.Controls.Add(Me.Button_L3_Enable)
        Me.GroupBox_Laser3.Controls.Add(Me.Label_L3_FREQist)
        Me.GroupBox_Laser3.Enabled = False
        Me.GroupBox_Laser3.Location = New System.Drawing.Point(12, 506)
        Me.GroupBox_Laser3.Name = "GroupBox_Laser3"
        Me.GroupBox_Laser3.Size = New System.Drawing.Size(162, 79)
        Me.GroupBox_Laser3.TabIndex = 200
        Me.GroupBox_Laser3.TabStop = False
        Me.GroupBox_Laser3.Text = "Laser 3"
        '
        'Label_L3_POWERist
        '
        Me.Label_L3_POWERist.AutoSize = True
        Me.Label_L3_POWERist.BackColor = System.Drawing.Color.Transparent
        Me.Label_L3_POWERist.Location = New System.Drawing.Point(85, 30)
        Me.Label_L3_POWERist.Name = "Label_L3_POWERist"
        Me.Label_L3_POWERist.Size = New System.Drawing.Size(43, 13)
        Me.Label_L3_POWERist.TabIndex = 193
        Me.Label_L3_POWERist.Text = "+0 dBm"
        '
        'Button_L3_Enable
        '
        Me.Button_L3_Enable.BackColor = System.Drawing.Color.Red
        Me.Button_L3_Enable.Location = New System.Drawing.Point(10, 25)
        Me.Button_L3_Enable.Name = "Button_L3_Enable"
        Me.Button_L3_Enable.Size = New System.Drawing.Size(68, 23)
        Me.Button_L3_Enable.TabIndex = 66
        Me.Button_L3_Enable.Text = "Disabled"
        Me.Button_L3_Enable.UseVisualStyleBackColor = False
        '
        'Label_L3_FREQist
        '
        Me.Label_L3_FREQist.AutoSize = True
        Me.Label_L3_FREQist.Location = New System.Drawing.Point(10, 55)
        Me.Label_L3_FREQist.Name = "Label_L3_FREQist"
        Me.Label_L3_FREQist.Size = New System.Drawing.Size(134, 13)
        Me.Label_L3_FREQist.TabIndex = 195
        Me.Label_L3_FREQist.Text = "000.0000 THz (000.00 nm)"
        '
        'GroupBox_Laser4
        '
        Me.GroupBox_Laser4.Controls.Add(Me.Label_L4_POWERist)
        Me.GroupBox_Laser4.Controls.Add(Me.Button_L4_Enable)
        Me.GroupBox_Laser4.Controls.Add(Me.Label_L4_FREQist)
        Me.GroupBox_Laser4.Enabled = False
        Me.GroupBox_Laser4.Location = New System.Drawing.Point(185, 506)
        Me.GroupBox_Laser4.Name = "GroupBox_Laser4"
        Me.GroupBox_Laser4.Size = New System.Drawing.Size(162, 79)
        Me.GroupBox_Laser4.TabIndex = 200
        Me.GroupBox_Laser4.TabStop = False
        Me.GroupBox_Laser4.Text = "Laser 4"
        '
        'Label_L4_POWERist
        '
        Me.Label_L4_POWERist.AutoSize = True
        Me.Label_L4_POWERist.BackColor = System.Drawing.Color.Transparent
        Me.Label_L4_POWERist.Location = New System.Drawing.Point(85, 30)
        Me.Label_L4_POWERist.Name = "Label_L4_POWERist"
        Me.Label_L4_POWERist.Size = New System.Drawing.Size(43, 13)
        Me.Label_L4_POWERist.TabIndex = 193
        Me.Label_L4_POWERist.Text = "+0 dBm"
        '
        'Button_L4_Enable
        '
        Me.Button_L4_Enable.BackColor = System.Drawing.Color.Red
        Me.Button_L4_Enable.Location = New System.Drawing.Point(10, 25)
        Me.Button_L4_Enable.Name = "Button_L4_Enable"
        Me.Button_L4_Enable.Size = New System.Drawing.Size(68, 23)
        Me.Button_L4_Enable.TabIndex = 66
        Me.Button_L4_Enable.Text = "Disabled"
        Me.Button_L4_Enable.UseVisualStyleBackColor = False
        '
        'Label_L4_FREQist
        '
        Me.Label_L4_FREQist.AutoSize = True
        Me.Label_L4_FREQist.Location = New System.Drawing.Point(10, 55)
        Me.Label_L4_FREQist.Name = "Label_L4_FREQist"
        Me.Label_L4_FREQist.Size = New System.Drawing.Size(134, 13)
        Me.Label_L4_FREQist.TabIndex = 195
        Me.Label_L4_FREQist.Text = "000.0000 THz (000.00 nm)"
        '
        'LabelDebug
        '
        Me.LabelDebug.AutoSize = True
        Me.LabelDebug.BackColor = System.Drawing.Color.Transparent
        Me.LabelDebug.Location = New System.Drawing.Point(422, 466)
        Me.LabelDebug.Name = "LabelDebug"
        Me.LabelDebug.Size = New System.Drawing.Size(43, 13)
        Me.LabelDebug.TabIndex = 205
        Me.LabelDebug.Text = "+0 dBm"
        Me.LabelDebug.Visible = False
        '
        'NumericUpDownLaserNr
        '
        Me.NumericUpDownLaserNr.Location = New System.Drawing.Point(124, 73)
        Me.NumericUpDownLaserNr.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.NumericUpDownLaserNr.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownLaserNr.Name = "NumericUpDownLaserNr"
        Me.NumericUpDownLaserNr.Size = New System.Drawing.Size(38, 20)
        Me.NumericUpDownLaserNr.TabIndex = 227
        Me.NumericUpDownLaserNr.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(11, 76)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(107, 13)
        Me.Label53.TabIndex = 204
        Me.Label53.Text = "Select Laser Module:"
        '
        'LabelLaserNr
        '
        Me.LabelLaserNr.AutoSize = True
        Me.LabelLaserNr.BackColor = System.Drawing.Color.Transparent
        Me.LabelLaserNr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLaserNr.Location = New System.Drawing.Point(210, 76)
        Me.LabelLaserNr.Name = "LabelLaserNr"
        Me.LabelLaserNr.Size = New System.Drawing.Size(75, 16)
        Me.LabelLaserNr.TabIndex = 228
        Me.LabelLaserNr.Text = "Module 1:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 229
        Me.Label4.Text = "USB Device:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(16, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 13)
        Me.Label12.TabIndex = 230
        Me.Label12.Text = "LAN Device:"
        '
        'Button_LU_Refresh
        '
        Me.Button_LU_Refresh.Location = New System.Drawing.Point(341, 10)
        Me.Button_LU_Refresh.Name = "Button_LU_Refresh"
        Me.Button_LU_Refresh.Size = New System.Drawing.Size(52, 21)
        Me.Button_LU_Refresh.TabIndex = 231
        Me.Button_LU_Refresh.Text = "Refresh"
        Me.Button_LU_Refresh.UseVisualStyleBackColor = True
        '
        'Button_BGW
        '
        Me.Button_BGW.Location = New System.Drawing.Point(437, 506)
        Me.Button_BGW.Name = "Button_BGW"
        Me.Button_BGW.Size = New System.Drawing.Size(75, 23)
        Me.Button_BGW.TabIndex = 232
        Me.Button_BGW.Text = "BGW"
        Me.Button_BGW.UseVisualStyleBackColor = True
        Me.Button_BGW.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 587)
        Me.Controls.Add(Me.Button_BGW)
        Me.Controls.Add(Me.Button_LU_Refresh)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LabelLaserNr)
        Me.Controls.Add(Me.Panel_DFB)
        Me.Controls.Add(Me.Panel_ITLA)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.NumericUpDownLaserNr)
        Me.Controls.Add(Me.LabelDebug)
        Me.Controls.Add(Me.GroupBox_Laser4)
        Me.Controls.Add(Me.GroupBox_Laser3)
        Me.Controls.Add(Me.ButtonLanDeviceConnect)
        Me.Controls.Add(Me.TextBoxLanDevice)
        Me.Controls.Add(Me.GroupBox_Laser2)
        Me.Controls.Add(Me.GroupBox_Laser1)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ButtonShowDeviceInfo)
        Me.Controls.Add(Me.LabelStatus)
        Me.Controls.Add(Me.COMPortsBox)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Privaren LU1000 Laser Unit Interface"
        Me.Panel_ITLA.ResumeLayout(False)
        Me.Panel_ITLA.PerformLayout()
        Me.ITLA_GroupBoxWhisper.ResumeLayout(False)
        Me.ITLA_GroupBoxWhisper.PerformLayout()
        Me.ITLA_GroupBoxTuning.ResumeLayout(False)
        Me.ITLA_GroupBoxTuning.PerformLayout()
        Me.Panel_DFB.ResumeLayout(False)
        Me.Panel_DFB.PerformLayout()
        Me.GroupBox_Laser1.ResumeLayout(False)
        Me.GroupBox_Laser1.PerformLayout()
        Me.GroupBox_Laser2.ResumeLayout(False)
        Me.GroupBox_Laser2.PerformLayout()
        Me.GroupBox_Laser3.ResumeLayout(False)
        Me.GroupBox_Laser3.PerformLayout()
        Me.GroupBox_Laser4.ResumeLayout(False)
        Me.GroupBox_Laser4.PerformLayout()
        CType(Me.NumericUpDownLaserNr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
