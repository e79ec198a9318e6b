Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'DO NOT modify the Friend Sub InitializeComponent() procedure.  The
    'code may be modified with the Code Editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.RxTestsContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.RxTestsContainer.IsSplitterFixed = True
        Me.RxTestsContainer.Location = New System.Drawing.Point(3, 3)
        Me.RxTestsContainer.Margin = New System.Windows.Forms.Padding(2)
        Me.RxTestsContainer.Name = "RxTestsContainer"
        '
        'RxTestsContainer.Panel1
        '
        Me.RxTestsContainer.Panel1.AutoScroll = True
        Me.RxTestsContainer.Panel1.Controls.Add(Me.GroupBox11)
        Me.RxTestsContainer.Panel1.Controls.Add(Me.GroupHCIRxCmds)
        Me.RxTestsContainer.Panel1.Controls.Add(Me.cmdRunRxCont)
        Me.RxTestsContainer.Panel1.Controls.Add(Me.cmdStopRxTest)
        Me.RxTestsContainer.Panel1.Controls.Add(Me.cmdRunRxOnce)
        Me.RxTestsContainer.Panel1.Controls.Add(Me.GroupBox7)
        Me.RxTestsContainer.Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'RxTestsContainer.Panel2
        '
        Me.RxTestsContainer.Panel2.Controls.Add(Me.lblRxTestInfo)
        Me.RxTestsContainer.Size = New System.Drawing.Size(1054, 749)
        Me.RxTestsContainer.SplitterDistance = 185
        Me.RxTestsContainer.SplitterWidth = 3
        Me.RxTestsContainer.TabIndex = 0
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.LE_2_Radio_RX)
        Me.GroupBox11.Controls.Add(Me.LE_1_Radio_RX)
        Me.GroupBox11.Controls.Add(Me.BLR_2_Radio_RX)
        Me.GroupBox11.Controls.Add(Me.BLR_8_Radio_RX)
        Me.GroupBox11.Controls.Add(Me.CTE_Radio_RX)
        Me.GroupBox11.Controls.Add(Me.CTE_2_Radio_RX)
        Me.GroupBox11.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox11.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox11.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox11.Size = New System.Drawing.Size(179, 93)
        Me.GroupBox11.TabIndex = 43
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "BLE Standard"
        '
        'LE_2_Radio_RX
        '
        Me.LE_2_Radio_RX.AutoSize = True
        Me.LE_2_Radio_RX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_2_Radio_RX.ForeColor = System.Drawing.Color.Black
        Me.LE_2_Radio_RX.Location = New System.Drawing.Point(95, 21)
        Me.LE_2_Radio_RX.Margin = New System.Windows.Forms.Padding(2)
        Me.LE_2_Radio_RX.Name = "LE_2_Radio_RX"
        Me.LE_2_Radio_RX.Size = New System.Drawing.Size(59, 17)
        Me.LE_2_Radio_RX.TabIndex = 71
        Me.LE_2_Radio_RX.Text = "2 Mbps"
        Me.LE_2_Radio_RX.UseVisualStyleBackColor = True
        '
        'LE_1_Radio_RX
        '
        Me.LE_1_Radio_RX.AutoSize = True
        Me.LE_1_Radio_RX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_1_Radio_RX.Checked = True
        Me.LE_1_Radio_RX.ForeColor = System.Drawing.Color.Black
        Me.LE_1_Radio_RX.Location = New System.Drawing.Point(11, 21)
        Me.LE_1_Radio_RX.Name = "LE_1_Radio_RX"
        Me.LE_1_Radio_RX.Size = New System.Drawing.Size(59, 17)
        Me.LE_1_Radio_RX.TabIndex = 70
        Me.LE_1_Radio_RX.TabStop = True
        Me.LE_1_Radio_RX.Text = "1 Mbps"
        Me.LE_1_Radio_RX.UseVisualStyleBackColor = True
        '
        'BLR_2_Radio_RX
        '
        Me.BLR_2_Radio_RX.AutoSize = True
        Me.BLR_2_Radio_RX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BLR_2_Radio_RX.ForeColor = System.Drawing.Color.Black
        Me.BLR_2_Radio_RX.Location = New System.Drawing.Point(11, 44)
        Me.BLR_2_Radio_RX.Margin = New System.Windows.Forms.Padding(2)
        Me.BLR_2_Radio_RX.Name = "BLR_2_Radio_RX"
        Me.BLR_2_Radio_RX.Size = New System.Drawing.Size(59, 17)
        Me.BLR_2_Radio_RX.TabIndex = 72
        Me.BLR_2_Radio_RX.Text = "BLR C2"
        Me.BLR_2_Radio_RX.UseVisualStyleBackColor = True
        '
        'BLR_8_Radio_RX
        '
        Me.BLR_8_Radio_RX.AutoSize = True
        Me.BLR_8_Radio_RX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BLR_8_Radio_RX.ForeColor = System.Drawing.Color.Black
        Me.BLR_8_Radio_RX.Location = New System.Drawing.Point(95, 44)
        Me.BLR_8_Radio_RX.Margin = New System.Windows.Forms.Padding(2)
        Me.BLR_8_Radio_RX.Name = "BLR_8_Radio_RX"
        Me.BLR_8_Radio_RX.Size = New System.Drawing.Size(59, 17)
        Me.BLR_8_Radio_RX.TabIndex = 73
        Me.BLR_8_Radio_RX.Text = "BLR C8"
        Me.BLR_8_Radio_RX.UseVisualStyleBackColor = True
        '
        'CTE_Radio_RX
        '
        Me.CTE_Radio_RX.AutoSize = True
        Me.CTE_Radio_RX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTE_Radio_RX.ForeColor = System.Drawing.Color.Black
        Me.CTE_Radio_RX.Location = New System.Drawing.Point(26, 67)
        Me.CTE_Radio_RX.Margin = New System.Windows.Forms.Padding(2)
        Me.CTE_Radio_RX.Name = "CTE_Radio_RX"
        Me.CTE_Radio_RX.Size = New System.Drawing.Size(44, 17)
        Me.CTE_Radio_RX.TabIndex = 74
        Me.CTE_Radio_RX.Text = "CTE"
        Me.CTE_Radio_RX.UseVisualStyleBackColor = True
        '
        'CTE_2_Radio_RX
        '
        Me.CTE_2_Radio_RX.AutoSize = True
        Me.CTE_2_Radio_RX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTE_2_Radio_RX.ForeColor = System.Drawing.Color.Black
        Me.CTE_2_Radio_RX.Location = New System.Drawing.Point(73, 67)
        Me.CTE_2_Radio_RX.Name = "CTE_2_Radio_RX"
        Me.CTE_2_Radio_RX.Size = New System.Drawing.Size(81, 17)
        Me.CTE_2_Radio_RX.TabIndex = 75
        Me.CTE_2_Radio_RX.Text = "CTE 2 Mbps"
        Me.CTE_2_Radio_RX.UseVisualStyleBackColor = True
        '
        'GroupHCIRxCmds
        '
        Me.GroupHCIRxCmds.Controls.Add(Me.cmdRxTestEnd)
        Me.GroupHCIRxCmds.Controls.Add(Me.cmdRxTest)
        Me.GroupHCIRxCmds.ForeColor = System.Drawing.Color.Blue
        Me.GroupHCIRxCmds.Location = New System.Drawing.Point(4, 563)
        Me.GroupHCIRxCmds.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupHCIRxCmds.Name = "GroupHCIRxCmds"
        Me.GroupHCIRxCmds.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupHCIRxCmds.Size = New System.Drawing.Size(177, 81)
        Me.GroupHCIRxCmds.TabIndex = 42
        Me.GroupHCIRxCmds.TabStop = False
        Me.GroupHCIRxCmds.Text = "BLE Test Commands"
        '
        'cmdRxTestEnd
        '
        Me.cmdRxTestEnd.ForeColor = System.Drawing.Color.Black
        Me.cmdRxTestEnd.Location = New System.Drawing.Point(6, 50)
        Me.cmdRxTestEnd.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdRxTestEnd.Name = "cmdRxTestEnd"
        Me.cmdRxTestEnd.Size = New System.Drawing.Size(163, 25)
        Me.cmdRxTestEnd.TabIndex = 2
        Me.cmdRxTestEnd.Text = "Test End"
        Me.cmdRxTestEnd.UseVisualStyleBackColor = True
        '
        'cmdRxTest
        '
        Me.cmdRxTest.ForeColor = System.Drawing.Color.Black
        Me.cmdRxTest.Location = New System.Drawing.Point(6, 19)
        Me.cmdRxTest.Name = "cmdRxTest"
        Me.cmdRxTest.Size = New System.Drawing.Size(163, 25)
        Me.cmdRxTest.TabIndex = 1
        Me.cmdRxTest.Text = "Rx Test"
        Me.cmdRxTest.UseVisualStyleBackColor = True
        '
        'cmdRunRxCont
        '
        Me.cmdRunRxCont.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRunRxCont.Enabled = False
        Me.cmdRunRxCont.Image = CType(resources.GetObject("cmdRunRxCont.Image"), System.Drawing.Image)
        Me.cmdRunRxCont.Location = New System.Drawing.Point(66, 527)
        Me.cmdRunRxCont.Name = "cmdRunRxCont"
        Me.cmdRunRxCont.Size = New System.Drawing.Size(50, 30)
        Me.cmdRunRxCont.TabIndex = 34
        Me.ToolTip.SetToolTip(Me.cmdRunRxCont, "Run Continuous")
        Me.cmdRunRxCont.UseVisualStyleBackColor = True
        '
        'cmdStopRxTest
        '
        Me.cmdStopRxTest.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStopRxTest.Enabled = False
        Me.cmdStopRxTest.Image = CType(resources.GetObject("cmdStopRxTest.Image"), System.Drawing.Image)
        Me.cmdStopRxTest.Location = New System.Drawing.Point(122, 527)
        Me.cmdStopRxTest.Name = "cmdStopRxTest"
        Me.cmdStopRxTest.Size = New System.Drawing.Size(50, 30)
        Me.cmdStopRxTest.TabIndex = 33
        Me.ToolTip.SetToolTip(Me.cmdStopRxTest, "Stop")
        Me.cmdStopRxTest.UseVisualStyleBackColor = True
        '
        'cmdRunRxOnce
        '
        Me.cmdRunRxOnce.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRunRxOnce.Image = CType(resources.GetObject("cmdRunRxOnce.Image"), System.Drawing.Image)
        Me.cmdRunRxOnce.Location = New System.Drawing.Point(10, 527)
        Me.cmdRunRxOnce.Name = "cmdRunRxOnce"
        Me.cmdRunRxOnce.Size = New System.Drawing.Size(50, 30)
        Me.cmdRunRxOnce.TabIndex = 32
        Me.ToolTip.SetToolTip(Me.cmdRunRxOnce, "Run Once")
        Me.cmdRunRxOnce.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CTE_Slot2_CheckBox)
        Me.GroupBox7.Controls.Add(Me.CTE_Slot1_CheckBox)
        Me.GroupBox7.Controls.Add(Me.Label37)
        Me.GroupBox7.Controls.Add(Me.RX_Ant_Pattern)
        Me.GroupBox7.Controls.Add(Me.Label36)
        Me.GroupBox7.Controls.Add(Me.AntBRx)
        Me.GroupBox7.Controls.Add(Me.AntARX)
        Me.GroupBox7.Controls.Add(Me.txtNoAntennaRX)
        Me.GroupBox7.Controls.Add(Me.Label32)
        Me.GroupBox7.Controls.Add(Me.CTETypeRX)
        Me.GroupBox7.Controls.Add(Me.Label33)
        Me.GroupBox7.Controls.Add(Me.txtCTELengthRX)
        Me.GroupBox7.Controls.Add(Me.Label34)
        Me.GroupBox7.Controls.Add(Me.LE_Stable_RX)
        Me.GroupBox7.Controls.Add(Me.LE_Standard_RX)
        Me.GroupBox7.Controls.Add(Me.rx_length_txt)
        Me.GroupBox7.Controls.Add(Me.rx_payload_length)
        Me.GroupBox7.Controls.Add(Me.Label16)
        Me.GroupBox7.Controls.Add(Me.Label17)
        Me.GroupBox7.Controls.Add(Me.RxTestOffsetTextBox)
        Me.GroupBox7.Controls.Add(Me.AlternateCRCCheckBox)
        Me.GroupBox7.Controls.Add(Me.Syncword_Label)
        Me.GroupBox7.Controls.Add(Me.PowerLevelLabel)
        Me.GroupBox7.Controls.Add(Me.dirtyCheckBox)
        Me.GroupBox7.Controls.Add(Me.Frames_Label)
        Me.GroupBox7.Controls.Add(Me.Num_Frames)
        Me.GroupBox7.Controls.Add(Me.cmbChannelRxTests)
        Me.GroupBox7.Controls.Add(Me.PowerLevelUnitLabel)
        Me.GroupBox7.Controls.Add(Me.PowerLevel)
        Me.GroupBox7.Controls.Add(Me.SpacingUnitLabel)
        Me.GroupBox7.Controls.Add(Me.Syncword)
        Me.GroupBox7.Controls.Add(Me.SpacingLabel)
        Me.GroupBox7.Controls.Add(Me.Pattern)
        Me.GroupBox7.Controls.Add(Me.Pattern_Label)
        Me.GroupBox7.Controls.Add(Me.Channel_Label)
        Me.GroupBox7.Controls.Add(Me.Spacing)
        Me.GroupBox7.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox7.Location = New System.Drawing.Point(4, 98)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox7.Size = New System.Drawing.Size(177, 432)
        Me.GroupBox7.TabIndex = 48
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Configuration"
        '
        'CTE_Slot2_CheckBox
        '
        Me.CTE_Slot2_CheckBox.AutoSize = True
        Me.CTE_Slot2_CheckBox.Checked = True
        Me.CTE_Slot2_CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CTE_Slot2_CheckBox.ForeColor = System.Drawing.Color.Black
        Me.CTE_Slot2_CheckBox.Location = New System.Drawing.Point(133, 357)
        Me.CTE_Slot2_CheckBox.Name = "CTE_Slot2_CheckBox"
        Me.CTE_Slot2_CheckBox.Size = New System.Drawing.Size(46, 17)
        Me.CTE_Slot2_CheckBox.TabIndex = 92
        Me.CTE_Slot2_CheckBox.Text = "2 us"
        Me.CTE_Slot2_CheckBox.UseVisualStyleBackColor = True
        '
        'CTE_Slot1_CheckBox
        '
        Me.CTE_Slot1_CheckBox.AutoSize = True
        Me.CTE_Slot1_CheckBox.ForeColor = System.Drawing.Color.Black
        Me.CTE_Slot1_CheckBox.Location = New System.Drawing.Point(89, 357)
        Me.CTE_Slot1_CheckBox.Name = "CTE_Slot1_CheckBox"
        Me.CTE_Slot1_CheckBox.Size = New System.Drawing.Size(46, 17)
        Me.CTE_Slot1_CheckBox.TabIndex = 91
        Me.CTE_Slot1_CheckBox.Text = "1 us"
        Me.CTE_Slot1_CheckBox.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(14, 357)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(76, 13)
        Me.Label37.TabIndex = 90
        Me.Label37.Text = "Slot Duration: "
        '
        'RX_Ant_Pattern
        '
        Me.RX_Ant_Pattern.Enabled = False
        Me.RX_Ant_Pattern.Location = New System.Drawing.Point(92, 327)
        Me.RX_Ant_Pattern.MaxLength = 8
        Me.RX_Ant_Pattern.Name = "RX_Ant_Pattern"
        Me.RX_Ant_Pattern.Size = New System.Drawing.Size(73, 21)
        Me.RX_Ant_Pattern.TabIndex = 89
        Me.RX_Ant_Pattern.Text = "0"
        Me.ToolTip.SetToolTip(Me.RX_Ant_Pattern, "Pattern either 0 or numbers separated by comma for example 2,4,6,8")
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(-1, 330)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(91, 13)
        Me.Label36.TabIndex = 88
        Me.Label36.Text = "Antenna Pattern:"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AntBRx
        '
        Me.AntBRx.AutoSize = True
        Me.AntBRx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AntBRx.Location = New System.Drawing.Point(129, 303)
        Me.AntBRx.Name = "AntBRx"
        Me.AntBRx.Size = New System.Drawing.Size(32, 17)
        Me.AntBRx.TabIndex = 87
        Me.AntBRx.Text = "B"
        Me.AntBRx.UseVisualStyleBackColor = True
        '
        'AntARX
        '
        Me.AntARX.AutoSize = True
        Me.AntARX.Checked = True
        Me.AntARX.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AntARX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AntARX.Location = New System.Drawing.Point(129, 285)
        Me.AntARX.Name = "AntARX"
        Me.AntARX.Size = New System.Drawing.Size(33, 17)
        Me.AntARX.TabIndex = 80
        Me.AntARX.Text = "A"
        Me.AntARX.UseVisualStyleBackColor = True
        '
        'txtNoAntennaRX
        '
        Me.txtNoAntennaRX.Location = New System.Drawing.Point(92, 292)
        Me.txtNoAntennaRX.Name = "txtNoAntennaRX"
        Me.txtNoAntennaRX.Size = New System.Drawing.Size(30, 21)
        Me.txtNoAntennaRX.TabIndex = 86
        Me.txtNoAntennaRX.Text = "2"
        Me.ToolTip.SetToolTip(Me.txtNoAntennaRX, "Number of Antenna: 2 to 75")
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(19, 297)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(72, 13)
        Me.Label32.TabIndex = 85
        Me.Label32.Text = "No. Antenna:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CTETypeRX
        '
        Me.CTETypeRX.FormattingEnabled = True
        Me.CTETypeRX.Items.AddRange(New Object() {"AoA", "AoD1", "AoD2"})
        Me.CTETypeRX.Location = New System.Drawing.Point(90, 258)
        Me.CTETypeRX.Name = "CTETypeRX"
        Me.CTETypeRX.Size = New System.Drawing.Size(68, 21)
        Me.CTETypeRX.TabIndex = 83
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(33, 266)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(57, 13)
        Me.Label33.TabIndex = 84
        Me.Label33.Text = "CTE Type:"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCTELengthRX
        '
        Me.txtCTELengthRX.AcceptsReturn = True
        Me.txtCTELengthRX.Location = New System.Drawing.Point(89, 230)
        Me.txtCTELengthRX.Name = "txtCTELengthRX"
        Me.txtCTELengthRX.Size = New System.Drawing.Size(33, 21)
        Me.txtCTELengthRX.TabIndex = 82
        Me.txtCTELengthRX.Text = "20"
        Me.ToolTip.SetToolTip(Me.txtCTELengthRX, "CTE Length : 2 to 20")
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(23, 235)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(66, 13)
        Me.Label34.TabIndex = 81
        Me.Label34.Text = "CTE Length:"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LE_Stable_RX
        '
        Me.LE_Stable_RX.AutoSize = True
        Me.LE_Stable_RX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_Stable_RX.Location = New System.Drawing.Point(96, 450)
        Me.LE_Stable_RX.Name = "LE_Stable_RX"
        Me.LE_Stable_RX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LE_Stable_RX.Size = New System.Drawing.Size(56, 17)
        Me.LE_Stable_RX.TabIndex = 57
        Me.LE_Stable_RX.Text = "Stable"
        Me.LE_Stable_RX.UseVisualStyleBackColor = True
        '
        'LE_Standard_RX
        '
        Me.LE_Standard_RX.AutoSize = True
        Me.LE_Standard_RX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_Standard_RX.Checked = True
        Me.LE_Standard_RX.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LE_Standard_RX.Location = New System.Drawing.Point(12, 450)
        Me.LE_Standard_RX.Name = "LE_Standard_RX"
        Me.LE_Standard_RX.Size = New System.Drawing.Size(70, 17)
        Me.LE_Standard_RX.TabIndex = 56
        Me.LE_Standard_RX.Text = "Standard"
        Me.LE_Standard_RX.UseVisualStyleBackColor = True
        '
        'rx_length_txt
        '
        Me.rx_length_txt.AutoSize = True
        Me.rx_length_txt.ForeColor = System.Drawing.Color.Black
        Me.rx_length_txt.Location = New System.Drawing.Point(40, 208)
        Me.rx_length_txt.Name = "rx_length_txt"
        Me.rx_length_txt.Size = New System.Drawing.Size(44, 13)
        Me.rx_length_txt.TabIndex = 49
        Me.rx_length_txt.Text = "Length:"
        '
        'rx_payload_length
        '
        Me.rx_payload_length.Location = New System.Drawing.Point(89, 203)
        Me.rx_payload_length.Name = "rx_payload_length"
        Me.rx_payload_length.Size = New System.Drawing.Size(40, 21)
        Me.rx_payload_length.TabIndex = 48
        Me.rx_payload_length.Text = "37"
        Me.ToolTip.SetToolTip(Me.rx_payload_length, "Payload Length : 2 to 255 bytes for Bluegttooth 4.0-5.0.  Payload Length : 0 to 25" &
        "5 bytes for Bluetooth 5.1")
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(29, 74)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 17)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "Offset:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(125, 73)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(19, 13)
        Me.Label17.TabIndex = 46
        Me.Label17.Text = "dB"
        '
        'RxTestOffsetTextBox
        '
        Me.RxTestOffsetTextBox.Location = New System.Drawing.Point(89, 70)
        Me.RxTestOffsetTextBox.Name = "RxTestOffsetTextBox"
        Me.RxTestOffsetTextBox.Size = New System.Drawing.Size(40, 21)
        Me.RxTestOffsetTextBox.TabIndex = 45
        Me.RxTestOffsetTextBox.Text = "0"
        Me.ToolTip.SetToolTip(Me.RxTestOffsetTextBox, "Valid Offset Range : 0.0 to -40.0 dB")
        '
        'AlternateCRCCheckBox
        '
        Me.AlternateCRCCheckBox.AutoSize = True
        Me.AlternateCRCCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AlternateCRCCheckBox.ForeColor = System.Drawing.Color.Black
        Me.AlternateCRCCheckBox.Location = New System.Drawing.Point(17, 405)
        Me.AlternateCRCCheckBox.Name = "AlternateCRCCheckBox"
        Me.AlternateCRCCheckBox.Size = New System.Drawing.Size(116, 17)
        Me.AlternateCRCCheckBox.TabIndex = 44
        Me.AlternateCRCCheckBox.Text = "Alternate Bad CRC"
        Me.AlternateCRCCheckBox.UseVisualStyleBackColor = True
        '
        'Syncword_Label
        '
        Me.Syncword_Label.AutoSize = True
        Me.Syncword_Label.ForeColor = System.Drawing.Color.Black
        Me.Syncword_Label.Location = New System.Drawing.Point(13, 126)
        Me.Syncword_Label.Name = "Syncword_Label"
        Me.Syncword_Label.Size = New System.Drawing.Size(78, 13)
        Me.Syncword_Label.TabIndex = 21
        Me.Syncword_Label.Text = "Sync Word: 0x"
        Me.Syncword_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PowerLevelLabel
        '
        Me.PowerLevelLabel.ForeColor = System.Drawing.Color.Black
        Me.PowerLevelLabel.Location = New System.Drawing.Point(11, 49)
        Me.PowerLevelLabel.Name = "PowerLevelLabel"
        Me.PowerLevelLabel.Size = New System.Drawing.Size(74, 15)
        Me.PowerLevelLabel.TabIndex = 26
        Me.PowerLevelLabel.Text = "Power Level:"
        Me.PowerLevelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dirtyCheckBox
        '
        Me.dirtyCheckBox.AutoSize = True
        Me.dirtyCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.dirtyCheckBox.ForeColor = System.Drawing.Color.Black
        Me.dirtyCheckBox.Location = New System.Drawing.Point(26, 382)
        Me.dirtyCheckBox.Name = "dirtyCheckBox"
        Me.dirtyCheckBox.Size = New System.Drawing.Size(107, 17)
        Me.dirtyCheckBox.TabIndex = 43
        Me.dirtyCheckBox.Text = "Dirty Transmitter"
        Me.dirtyCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.dirtyCheckBox.UseVisualStyleBackColor = True
        '
        'Frames_Label
        '
        Me.Frames_Label.AutoSize = True
        Me.Frames_Label.ForeColor = System.Drawing.Color.Black
        Me.Frames_Label.Location = New System.Drawing.Point(36, 181)
        Me.Frames_Label.Name = "Frames_Label"
        Me.Frames_Label.Size = New System.Drawing.Size(48, 13)
        Me.Frames_Label.TabIndex = 31
        Me.Frames_Label.Text = "Packets:"
        '
        'Num_Frames
        '
        Me.Num_Frames.Location = New System.Drawing.Point(89, 176)
        Me.Num_Frames.Name = "Num_Frames"
        Me.Num_Frames.Size = New System.Drawing.Size(40, 21)
        Me.Num_Frames.TabIndex = 30
        Me.Num_Frames.Text = "1500"
        Me.ToolTip.SetToolTip(Me.Num_Frames, "Valid number of packets : 1 to 65535")
        '
        'cmbChannelRxTests
        '
        Me.cmbChannelRxTests.FormattingEnabled = True
        Me.cmbChannelRxTests.Location = New System.Drawing.Point(89, 17)
        Me.cmbChannelRxTests.Name = "cmbChannelRxTests"
        Me.cmbChannelRxTests.Size = New System.Drawing.Size(85, 21)
        Me.cmbChannelRxTests.TabIndex = 27
        '
        'PowerLevelUnitLabel
        '
        Me.PowerLevelUnitLabel.AutoSize = True
        Me.PowerLevelUnitLabel.ForeColor = System.Drawing.Color.Black
        Me.PowerLevelUnitLabel.Location = New System.Drawing.Point(125, 47)
        Me.PowerLevelUnitLabel.Name = "PowerLevelUnitLabel"
        Me.PowerLevelUnitLabel.Size = New System.Drawing.Size(27, 13)
        Me.PowerLevelUnitLabel.TabIndex = 25
        Me.PowerLevelUnitLabel.Text = "dBm"
        '
        'PowerLevel
        '
        Me.PowerLevel.Location = New System.Drawing.Point(89, 44)
        Me.PowerLevel.Name = "PowerLevel"
        Me.PowerLevel.Size = New System.Drawing.Size(40, 21)
        Me.PowerLevel.TabIndex = 24
        Me.PowerLevel.Text = "-70"
        Me.ToolTip.SetToolTip(Me.PowerLevel, "Valid power level range : 0.0 dBm to -90.0 dBm")
        '
        'SpacingUnitLabel
        '
        Me.SpacingUnitLabel.AutoSize = True
        Me.SpacingUnitLabel.ForeColor = System.Drawing.Color.Black
        Me.SpacingUnitLabel.Location = New System.Drawing.Point(125, 153)
        Me.SpacingUnitLabel.Name = "SpacingUnitLabel"
        Me.SpacingUnitLabel.Size = New System.Drawing.Size(18, 13)
        Me.SpacingUnitLabel.TabIndex = 23
        Me.SpacingUnitLabel.Text = "us"
        '
        'Syncword
        '
        Me.Syncword.Location = New System.Drawing.Point(89, 123)
        Me.Syncword.MaxLength = 8
        Me.Syncword.Name = "Syncword"
        Me.Syncword.Size = New System.Drawing.Size(64, 21)
        Me.Syncword.TabIndex = 18
        Me.Syncword.Text = "71764129"
        Me.ToolTip.SetToolTip(Me.Syncword, "Must be 8 characters in length. Default 71764129")
        '
        'SpacingLabel
        '
        Me.SpacingLabel.ForeColor = System.Drawing.Color.Black
        Me.SpacingLabel.Location = New System.Drawing.Point(32, 152)
        Me.SpacingLabel.Name = "SpacingLabel"
        Me.SpacingLabel.Size = New System.Drawing.Size(53, 17)
        Me.SpacingLabel.TabIndex = 22
        Me.SpacingLabel.Text = "Spacing:"
        Me.SpacingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Pattern
        '
        Me.Pattern.FormattingEnabled = True
        Me.Pattern.Items.AddRange(New Object() {"PRBS9", "10101010", "11110000", "ZEROS", "ONES"})
        Me.Pattern.Location = New System.Drawing.Point(89, 96)
        Me.Pattern.Name = "Pattern"
        Me.Pattern.Size = New System.Drawing.Size(85, 21)
        Me.Pattern.TabIndex = 16
        Me.Pattern.Text = "PRBS9"
        '
        'Pattern_Label
        '
        Me.Pattern_Label.AutoSize = True
        Me.Pattern_Label.ForeColor = System.Drawing.Color.Black
        Me.Pattern_Label.Location = New System.Drawing.Point(37, 101)
        Me.Pattern_Label.Name = "Pattern_Label"
        Me.Pattern_Label.Size = New System.Drawing.Size(49, 13)
        Me.Pattern_Label.TabIndex = 17
        Me.Pattern_Label.Text = "Payload:"
        Me.Pattern_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Channel_Label
        '
        Me.Channel_Label.AutoSize = True
        Me.Channel_Label.ForeColor = System.Drawing.Color.Black
        Me.Channel_Label.Location = New System.Drawing.Point(24, 22)
        Me.Channel_Label.Name = "Channel_Label"
        Me.Channel_Label.Size = New System.Drawing.Size(62, 13)
        Me.Channel_Label.TabIndex = 20
        Me.Channel_Label.Text = "Frequency:"
        Me.Channel_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Spacing
        '
        Me.Spacing.Location = New System.Drawing.Point(89, 150)
        Me.Spacing.Name = "Spacing"
        Me.Spacing.Size = New System.Drawing.Size(40, 21)
        Me.Spacing.TabIndex = 19
        Me.Spacing.Text = "625"
        Me.ToolTip.SetToolTip(Me.Spacing, "Valid Spacing Range : 625 us to 65.535 ms")
        '
        'lblRxTestInfo
        '
        Me.lblRxTestInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblRxTestInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRxTestInfo.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRxTestInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblRxTestInfo.Name = "lblRxTestInfo"
        Me.lblRxTestInfo.Size = New System.Drawing.Size(862, 745)
        Me.lblRxTestInfo.TabIndex = 0
        Me.lblRxTestInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabScript
        '
        Me.tabScript.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabScript.Controls.Add(Me.ScriptContainer)
        Me.tabScript.Location = New System.Drawing.Point(4, 22)
        Me.tabScript.Margin = New System.Windows.Forms.Padding(2)
        Me.tabScript.Name = "tabScript"
        Me.tabScript.Size = New System.Drawing.Size(1064, 759)
        Me.tabScript.TabIndex = 1
        Me.tabScript.Text = "Script Testing"
        Me.tabScript.UseVisualStyleBackColor = True
        '
        'ScriptContainer
        '
        Me.ScriptContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ScriptContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScriptContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.ScriptContainer.IsSplitterFixed = True
        Me.ScriptContainer.Location = New System.Drawing.Point(0, 0)
        Me.ScriptContainer.Margin = New System.Windows.Forms.Padding(2)
        Me.ScriptContainer.Name = "ScriptContainer"
        '
        'ScriptContainer.Panel1
        '
        Me.ScriptContainer.Panel1.AutoScroll = True
        Me.ScriptContainer.Panel1.Controls.Add(Me.CTE_1_Radio_Script)
        Me.ScriptContainer.Panel1.Controls.Add(Me.CTE_2_Radio_Script)
        Me.ScriptContainer.Panel1.Controls.Add(Me.BLR_8_Radio_Script)
        Me.ScriptContainer.Panel1.Controls.Add(Me.BLR_2_Radio_Script)
        Me.ScriptContainer.Panel1.Controls.Add(Me.LE_2_Radio_Script)
        Me.ScriptContainer.Panel1.Controls.Add(Me.LE_1_Radio_Script)
        Me.ScriptContainer.Panel1.Controls.Add(Me.LE_Stable_Script)
        Me.ScriptContainer.Panel1.Controls.Add(Me.LE_Standard_Script)
        Me.ScriptContainer.Panel1.Controls.Add(Me.cmdPrintReport)
        Me.ScriptContainer.Panel1.Controls.Add(Me.cmdSaveReport)
        Me.ScriptContainer.Panel1.Controls.Add(Me.GroupBox8)
        Me.ScriptContainer.Panel1.Controls.Add(Me.cmdAbortScriptTestRun)
        Me.ScriptContainer.Panel1.Controls.Add(Me.cmdRun)
        Me.ScriptContainer.Panel1.Controls.Add(Me.MT8852B_View)
        Me.ScriptContainer.Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'ScriptContainer.Panel2
        '
        Me.ScriptContainer.Panel2.Controls.Add(Me.wb)
        Me.ScriptContainer.Size = New System.Drawing.Size(1060, 755)
        Me.ScriptContainer.SplitterDistance = 185
        Me.ScriptContainer.TabIndex = 6
        '
        'CTE_1_Radio_Script
        '
        Me.CTE_1_Radio_Script.AutoSize = True
        Me.CTE_1_Radio_Script.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTE_1_Radio_Script.ForeColor = System.Drawing.Color.Black
        Me.CTE_1_Radio_Script.Location = New System.Drawing.Point(32, 488)
        Me.CTE_1_Radio_Script.Name = "CTE_1_Radio_Script"
        Me.CTE_1_Radio_Script.Size = New System.Drawing.Size(44, 17)
        Me.CTE_1_Radio_Script.TabIndex = 78
        Me.CTE_1_Radio_Script.Text = "CTE"
        Me.CTE_1_Radio_Script.UseVisualStyleBackColor = True
        '
        'CTE_2_Radio_Script
        '
        Me.CTE_2_Radio_Script.AutoSize = True
        Me.CTE_2_Radio_Script.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTE_2_Radio_Script.ForeColor = System.Drawing.Color.Black
        Me.CTE_2_Radio_Script.Location = New System.Drawing.Point(79, 488)
        Me.CTE_2_Radio_Script.Name = "CTE_2_Radio_Script"
        Me.CTE_2_Radio_Script.Size = New System.Drawing.Size(81, 17)
        Me.CTE_2_Radio_Script.TabIndex = 79
        Me.CTE_2_Radio_Script.Text = "CTE 2 Mbps"
        Me.CTE_2_Radio_Script.UseVisualStyleBackColor = True
        '
        'BLR_8_Radio_Script
        '
        Me.BLR_8_Radio_Script.AutoSize = True
        Me.BLR_8_Radio_Script.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BLR_8_Radio_Script.Location = New System.Drawing.Point(101, 465)
        Me.BLR_8_Radio_Script.Name = "BLR_8_Radio_Script"
        Me.BLR_8_Radio_Script.Size = New System.Drawing.Size(59, 17)
        Me.BLR_8_Radio_Script.TabIndex = 77
        Me.BLR_8_Radio_Script.Text = "BLR C8"
        Me.BLR_8_Radio_Script.UseVisualStyleBackColor = True
        '
        'BLR_2_Radio_Script
        '
        Me.BLR_2_Radio_Script.AutoSize = True
        Me.BLR_2_Radio_Script.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BLR_2_Radio_Script.Location = New System.Drawing.Point(17, 465)
        Me.BLR_2_Radio_Script.Name = "BLR_2_Radio_Script"
        Me.BLR_2_Radio_Script.Size = New System.Drawing.Size(59, 17)
        Me.BLR_2_Radio_Script.TabIndex = 76
        Me.BLR_2_Radio_Script.Text = "BLR C2"
        Me.BLR_2_Radio_Script.UseVisualStyleBackColor = True
        '
        'LE_2_Radio_Script
        '
        Me.LE_2_Radio_Script.AutoSize = True
        Me.LE_2_Radio_Script.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_2_Radio_Script.Location = New System.Drawing.Point(101, 442)
        Me.LE_2_Radio_Script.Name = "LE_2_Radio_Script"
        Me.LE_2_Radio_Script.Size = New System.Drawing.Size(59, 17)
        Me.LE_2_Radio_Script.TabIndex = 75
        Me.LE_2_Radio_Script.Text = "2 Mbps"
        Me.LE_2_Radio_Script.UseVisualStyleBackColor = True
        '
        'LE_1_Radio_Script
        '
        Me.LE_1_Radio_Script.AutoSize = True
        Me.LE_1_Radio_Script.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_1_Radio_Script.Checked = True
        Me.LE_1_Radio_Script.Location = New System.Drawing.Point(17, 442)
        Me.LE_1_Radio_Script.Name = "LE_1_Radio_Script"
        Me.LE_1_Radio_Script.Size = New System.Drawing.Size(59, 17)
        Me.LE_1_Radio_Script.TabIndex = 74
        Me.LE_1_Radio_Script.TabStop = True
        Me.LE_1_Radio_Script.Text = "1 Mbps"
        Me.LE_1_Radio_Script.UseVisualStyleBackColor = True
        '
        'LE_Stable_Script
        '
        Me.LE_Stable_Script.AutoSize = True
        Me.LE_Stable_Script.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_Stable_Script.Location = New System.Drawing.Point(101, 602)
        Me.LE_Stable_Script.Name = "LE_Stable_Script"
        Me.LE_Stable_Script.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LE_Stable_Script.Size = New System.Drawing.Size(56, 17)
        Me.LE_Stable_Script.TabIndex = 61
        Me.LE_Stable_Script.Text = "Stable"
        Me.LE_Stable_Script.UseVisualStyleBackColor = True
        Me.LE_Stable_Script.Visible = False
        '
        'LE_Standard_Script
        '
        Me.LE_Standard_Script.AutoSize = True
        Me.LE_Standard_Script.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_Standard_Script.Checked = True
        Me.LE_Standard_Script.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LE_Standard_Script.Location = New System.Drawing.Point(17, 602)
        Me.LE_Standard_Script.Name = "LE_Standard_Script"
        Me.LE_Standard_Script.Size = New System.Drawing.Size(70, 17)
        Me.LE_Standard_Script.TabIndex = 60
        Me.LE_Standard_Script.Text = "Standard"
        Me.LE_Standard_Script.UseVisualStyleBackColor = True
        Me.LE_Standard_Script.Visible = False
        '
        'cmdPrintReport
        '
        Me.cmdPrintReport.Location = New System.Drawing.Point(12, 555)
        Me.cmdPrintReport.Name = "cmdPrintReport"
        Me.cmdPrintReport.Size = New System.Drawing.Size(160, 31)
        Me.cmdPrintReport.TabIndex = 7
        Me.cmdPrintReport.Text = "Print Report"
        Me.cmdPrintReport.UseVisualStyleBackColor = True
        '
        'cmdSaveReport
        '
        Me.cmdSaveReport.Location = New System.Drawing.Point(12, 518)
        Me.cmdSaveReport.Name = "cmdSaveReport"
        Me.cmdSaveReport.Size = New System.Drawing.Size(160, 31)
        Me.cmdSaveReport.TabIndex = 6
        Me.cmdSaveReport.Text = "Save Report"
        Me.cmdSaveReport.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.cmbRange)
        Me.GroupBox8.Controls.Add(Me.Label13)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 4)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox8.Size = New System.Drawing.Size(175, 67)
        Me.GroupBox8.TabIndex = 10
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Configuration"
        '
        'cmbRange
        '
        Me.cmbRange.FormattingEnabled = True
        Me.cmbRange.Items.AddRange(New Object() {"Automatic Ranging", "Range 1: +22 to +7 dBm", "Range 2: +9 to -3 dBm", "Range 3: +5 to -7 dBm", "Range 4: -4 to -16 dBm", "Range 5: -12 to -26 dBm", "Range 6: -24 to -35 dBm"})
        Me.cmbRange.Location = New System.Drawing.Point(6, 35)
        Me.cmbRange.Name = "cmbRange"
        Me.cmbRange.Size = New System.Drawing.Size(155, 21)
        Me.cmbRange.TabIndex = 9
        Me.cmbRange.Text = "Range 1: +22 to +7 dBm"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(78, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "EUT Tx Power:"
        '
        'cmdAbortScriptTestRun
        '
        Me.cmdAbortScriptTestRun.Enabled = False
        Me.cmdAbortScriptTestRun.Image = CType(resources.GetObject("cmdAbortScriptTestRun.Image"), System.Drawing.Image)
        Me.cmdAbortScriptTestRun.Location = New System.Drawing.Point(93, 404)
        Me.cmdAbortScriptTestRun.Name = "cmdAbortScriptTestRun"
        Me.cmdAbortScriptTestRun.Size = New System.Drawing.Size(50, 30)
        Me.cmdAbortScriptTestRun.TabIndex = 5
        Me.ToolTip.SetToolTip(Me.cmdAbortScriptTestRun, "Stop")
        Me.cmdAbortScriptTestRun.UseVisualStyleBackColor = True
        '
        'cmdRun
        '
        Me.cmdRun.Image = CType(resources.GetObject("cmdRun.Image"), System.Drawing.Image)
        Me.cmdRun.Location = New System.Drawing.Point(37, 404)
        Me.cmdRun.Name = "cmdRun"
        Me.cmdRun.Size = New System.Drawing.Size(50, 30)
        Me.cmdRun.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.cmdRun, "Run Once")
        Me.cmdRun.UseVisualStyleBackColor = True
        '
        'MT8852B_View
        '
        Me.MT8852B_View.Location = New System.Drawing.Point(6, 81)
        Me.MT8852B_View.Name = "MT8852B_View"
        Me.MT8852B_View.Size = New System.Drawing.Size(175, 317)
        Me.MT8852B_View.TabIndex = 0
        '
        'wb
        '
        Me.wb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wb.Location = New System.Drawing.Point(0, 0)
        Me.wb.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wb.Name = "wb"
        Me.wb.Size = New System.Drawing.Size(867, 751)
        Me.wb.TabIndex = 1
        '
        'TabSearch
        '
        Me.TabSearch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabSearch.Controls.Add(Me.SplitContainer1)
        Me.TabSearch.Location = New System.Drawing.Point(4, 22)
        Me.TabSearch.Name = "TabSearch"
        Me.TabSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSearch.Size = New System.Drawing.Size(1064, 759)
        Me.TabSearch.TabIndex = 4
        Me.TabSearch.Text = "Sensitivity Search"
        Me.TabSearch.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(2)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.PadModeGroupBox)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SaveSensData)
        Me.SplitContainer1.Panel1.Controls.Add(Me.stopsens_search)
        Me.SplitContainer1.Panel1.Controls.Add(Me.runsens_search)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox9)
        Me.SplitContainer1.Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.RichTextBox2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.RichTextBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label19)
        Me.SplitContainer1.Size = New System.Drawing.Size(1054, 749)
        Me.SplitContainer1.SplitterDistance = 185
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 1
        '
        'PadModeGroupBox
        '
        Me.PadModeGroupBox.Controls.Add(Me.Label45)
        Me.PadModeGroupBox.Controls.Add(Me.PAD_Mode_ComboBox)
        Me.PadModeGroupBox.Controls.Add(Me.CheckBox7)
        Me.PadModeGroupBox.Controls.Add(Me.CheckBox8)
        Me.PadModeGroupBox.Controls.Add(Me.Label64)
        Me.PadModeGroupBox.Controls.Add(Me.PAD_Mode_Offset)
        Me.PadModeGroupBox.Controls.Add(Me.Label65)
        Me.PadModeGroupBox.Location = New System.Drawing.Point(7, 629)
        Me.PadModeGroupBox.Margin = New System.Windows.Forms.Padding(2)
        Me.PadModeGroupBox.Name = "PadModeGroupBox"
        Me.PadModeGroupBox.Padding = New System.Windows.Forms.Padding(2)
        Me.PadModeGroupBox.Size = New System.Drawing.Size(171, 83)
        Me.PadModeGroupBox.TabIndex = 111
        Me.PadModeGroupBox.TabStop = False
        Me.PadModeGroupBox.Text = "PAD Mode Offset"
        Me.PadModeGroupBox.Visible = False
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(14, 52)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(71, 15)
        Me.Label45.TabIndex = 26
        Me.Label45.Text = "Offset:"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PAD_Mode_ComboBox
        '
        Me.PAD_Mode_ComboBox.FormattingEnabled = True
        Me.PAD_Mode_ComboBox.Items.AddRange(New Object() {"OFF", "ON"})
        Me.PAD_Mode_ComboBox.Location = New System.Drawing.Point(87, 24)
        Me.PAD_Mode_ComboBox.Name = "PAD_Mode_ComboBox"
        Me.PAD_Mode_ComboBox.Size = New System.Drawing.Size(50, 21)
        Me.PAD_Mode_ComboBox.TabIndex = 27
        Me.PAD_Mode_ComboBox.Text = "OFF"
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox7.Location = New System.Drawing.Point(103, 538)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox7.Size = New System.Drawing.Size(56, 17)
        Me.CheckBox7.TabIndex = 62
        Me.CheckBox7.Text = "Stable"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox8.Checked = True
        Me.CheckBox8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox8.Location = New System.Drawing.Point(18, 538)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(70, 17)
        Me.CheckBox8.TabIndex = 61
        Me.CheckBox8.Text = "Standard"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(129, 54)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(19, 13)
        Me.Label64.TabIndex = 25
        Me.Label64.Text = "dB"
        '
        'PAD_Mode_Offset
        '
        Me.PAD_Mode_Offset.Location = New System.Drawing.Point(87, 50)
        Me.PAD_Mode_Offset.Name = "PAD_Mode_Offset"
        Me.PAD_Mode_Offset.Size = New System.Drawing.Size(36, 21)
        Me.PAD_Mode_Offset.TabIndex = 24
        Me.PAD_Mode_Offset.Text = "0"
        Me.ToolTip.SetToolTip(Me.PAD_Mode_Offset, "Valid offset range : 0.0 dB to -40.0 dB")
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(24, 27)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(58, 13)
        Me.Label65.TabIndex = 20
        Me.Label65.Text = "Pad Mode:"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SaveSensData
        '
        Me.SaveSensData.Location = New System.Drawing.Point(10, 593)
        Me.SaveSensData.Name = "SaveSensData"
        Me.SaveSensData.Size = New System.Drawing.Size(160, 31)
        Me.SaveSensData.TabIndex = 59
        Me.SaveSensData.Text = "Save Data"
        Me.SaveSensData.UseVisualStyleBackColor = True
        '
        'stopsens_search
        '
        Me.stopsens_search.BackColor = System.Drawing.SystemColors.Control
        Me.stopsens_search.Enabled = False
        Me.stopsens_search.Image = CType(resources.GetObject("stopsens_search.Image"), System.Drawing.Image)
        Me.stopsens_search.Location = New System.Drawing.Point(100, 548)
        Me.stopsens_search.Margin = New System.Windows.Forms.Padding(2)
        Me.stopsens_search.Name = "stopsens_search"
        Me.stopsens_search.Size = New System.Drawing.Size(44, 30)
        Me.stopsens_search.TabIndex = 33
        Me.ToolTip.SetToolTip(Me.stopsens_search, "Stop")
        Me.stopsens_search.UseVisualStyleBackColor = True
        '
        'runsens_search
        '
        Me.runsens_search.BackColor = System.Drawing.SystemColors.Control
        Me.runsens_search.Image = CType(resources.GetObject("runsens_search.Image"), System.Drawing.Image)
        Me.runsens_search.Location = New System.Drawing.Point(37, 548)
        Me.runsens_search.Name = "runsens_search"
        Me.runsens_search.Size = New System.Drawing.Size(46, 30)
        Me.runsens_search.TabIndex = 32
        Me.ToolTip.SetToolTip(Me.runsens_search, "Run Once")
        Me.runsens_search.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.CTEStopDelayUnit)
        Me.GroupBox9.Controls.Add(Me.txtCTELengthSens)
        Me.GroupBox9.Controls.Add(Me.CTEStartDelayUnit)
        Me.GroupBox9.Controls.Add(Me.Label11)
        Me.GroupBox9.Controls.Add(Me.CTEStopDelay)
        Me.GroupBox9.Controls.Add(Me.Label42)
        Me.GroupBox9.Controls.Add(Me.CTEStopDelayLabel)
        Me.GroupBox9.Controls.Add(Me.cmbChannelSensTests)
        Me.GroupBox9.Controls.Add(Me.CTEStartDelay)
        Me.GroupBox9.Controls.Add(Me.CTEStartDelayLabel)
        Me.GroupBox9.Controls.Add(Me.CTETypeSens)
        Me.GroupBox9.Controls.Add(Me.Label41)
        Me.GroupBox9.Controls.Add(Me.CTE_Slot2_CheckBox_Sens)
        Me.GroupBox9.Controls.Add(Me.CTE_Slot1_CheckBox_Sens)
        Me.GroupBox9.Controls.Add(Me.Label38)
        Me.GroupBox9.Controls.Add(Me.Sens_Ant_Pattern)
        Me.GroupBox9.Controls.Add(Me.Label39)
        Me.GroupBox9.Controls.Add(Me.AntBSens)
        Me.GroupBox9.Controls.Add(Me.AntASens)
        Me.GroupBox9.Controls.Add(Me.txtNoAntennaSens)
        Me.GroupBox9.Controls.Add(Me.Label40)
        Me.GroupBox9.Controls.Add(Me.CTE_Radio_Sens)
        Me.GroupBox9.Controls.Add(Me.CTE2_Radio_Sens)
        Me.GroupBox9.Controls.Add(Me.LE_Stable_Sens)
        Me.GroupBox9.Controls.Add(Me.LE_Standard_Sens)
        Me.GroupBox9.Controls.Add(Me.BLR_8_Radio_Sens)
    End Sub

End Class
