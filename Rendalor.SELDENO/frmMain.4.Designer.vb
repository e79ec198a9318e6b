Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GroupBox9.Controls.Add(Me.length_txt)
        Me.GroupBox9.Controls.Add(Me.BLR_2_Radio_Sens)
        Me.GroupBox9.Controls.Add(Me.payload_length)
        Me.GroupBox9.Controls.Add(Me.LE_2_Radio_Sens)
        Me.GroupBox9.Controls.Add(Me.Label20)
        Me.GroupBox9.Controls.Add(Me.LE_1_Radio_Sens)
        Me.GroupBox9.Controls.Add(Me.Label26)
        Me.GroupBox9.Controls.Add(Me.Label27)
        Me.GroupBox9.Controls.Add(Me.SensSearchOffsetTextBox)
        Me.GroupBox9.Controls.Add(Me.DirtyTX)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.Label24)
        Me.GroupBox9.Controls.Add(Me.Label25)
        Me.GroupBox9.Controls.Add(Me.perlimit)
        Me.GroupBox9.Controls.Add(Me.Label22)
        Me.GroupBox9.Controls.Add(Me.Label23)
        Me.GroupBox9.Controls.Add(Me.stepsize)
        Me.GroupBox9.Controls.Add(Me.Label21)
        Me.GroupBox9.Controls.Add(Me.stoppwr)
        Me.GroupBox9.Controls.Add(Me.Label10)
        Me.GroupBox9.Controls.Add(Me.senspkts)
        Me.GroupBox9.Controls.Add(Me.Label12)
        Me.GroupBox9.Controls.Add(Me.startpwr)
        Me.GroupBox9.Controls.Add(Me.Label18)
        Me.GroupBox9.Location = New System.Drawing.Point(3, 5)
        Me.GroupBox9.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox9.Size = New System.Drawing.Size(175, 538)
        Me.GroupBox9.TabIndex = 57
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Configuration"
        'CTEStopDelayUnit
        Me.CTEStopDelayUnit.AutoSize = True
        Me.CTEStopDelayUnit.Location = New System.Drawing.Point(127, 440)
        Me.CTEStopDelayUnit.Name = "CTEStopDelayUnit"
        Me.CTEStopDelayUnit.Size = New System.Drawing.Size(20, 13)
        Me.CTEStopDelayUnit.TabIndex = 110
        Me.CTEStopDelayUnit.Text = "ms"
        'txtCTELengthSens
        Me.txtCTELengthSens.Location = New System.Drawing.Point(88, 259)
        Me.txtCTELengthSens.Name = "txtCTELengthSens"
        Me.txtCTELengthSens.Size = New System.Drawing.Size(33, 21)
        Me.txtCTELengthSens.TabIndex = 105
        Me.txtCTELengthSens.Text = "20"
        Me.ToolTip.SetToolTip(Me.txtCTELengthSens, "CTE Length : 2 to 20")
        'CTEStartDelayUnit
        Me.CTEStartDelayUnit.AutoSize = True
        Me.CTEStartDelayUnit.Location = New System.Drawing.Point(127, 408)
        Me.CTEStartDelayUnit.Name = "CTEStartDelayUnit"
        Me.CTEStartDelayUnit.Size = New System.Drawing.Size(20, 13)
        Me.CTEStartDelayUnit.TabIndex = 106
        Me.CTEStartDelayUnit.Text = "ms"
        'Label11
        Me.Label11.Location = New System.Drawing.Point(14, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 15)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Start Power:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'CTEStopDelay
        Me.CTEStopDelay.Location = New System.Drawing.Point(88, 435)
        Me.CTEStopDelay.Name = "CTEStopDelay"
        Me.CTEStopDelay.Size = New System.Drawing.Size(33, 21)
        Me.CTEStopDelay.TabIndex = 109
        Me.CTEStopDelay.Text = "500"
        'Label42
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(22, 264)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(66, 13)
        Me.Label42.TabIndex = 104
        Me.Label42.Text = "CTE Length:"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'CTEStopDelayLabel
        Me.CTEStopDelayLabel.AutoSize = True
        Me.CTEStopDelayLabel.ForeColor = System.Drawing.Color.Black
        Me.CTEStopDelayLabel.Location = New System.Drawing.Point(1, 438)
        Me.CTEStopDelayLabel.Name = "CTEStopDelayLabel"
        Me.CTEStopDelayLabel.Size = New System.Drawing.Size(85, 13)
        Me.CTEStopDelayLabel.TabIndex = 108
        Me.CTEStopDelayLabel.Text = "CTE Stop Delay:"
        Me.CTEStopDelayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'cmbChannelSensTests
        Me.cmbChannelSensTests.FormattingEnabled = True
        Me.cmbChannelSensTests.Location = New System.Drawing.Point(87, 24)
        Me.cmbChannelSensTests.Name = "cmbChannelSensTests"
        Me.cmbChannelSensTests.Size = New System.Drawing.Size(77, 21)
        Me.cmbChannelSensTests.TabIndex = 27
        'CTEStartDelay
        Me.CTEStartDelay.Location = New System.Drawing.Point(88, 405)
        Me.CTEStartDelay.Name = "CTEStartDelay"
        Me.CTEStartDelay.Size = New System.Drawing.Size(33, 21)
        Me.CTEStartDelay.TabIndex = 107
        Me.CTEStartDelay.Text = "500"
        'CTEStartDelayLabel
        Me.CTEStartDelayLabel.AutoSize = True
        Me.CTEStartDelayLabel.ForeColor = System.Drawing.Color.Black
        Me.CTEStartDelayLabel.Location = New System.Drawing.Point(1, 408)
        Me.CTEStartDelayLabel.Name = "CTEStartDelayLabel"
        Me.CTEStartDelayLabel.Size = New System.Drawing.Size(87, 13)
        Me.CTEStartDelayLabel.TabIndex = 106
        Me.CTEStartDelayLabel.Text = "CTE Start Delay:"
        Me.CTEStartDelayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'CTETypeSens
        Me.CTETypeSens.FormattingEnabled = True
        Me.CTETypeSens.Items.AddRange(New Object() {"AoA", "AoD1", "AoD2"})
        Me.CTETypeSens.Location = New System.Drawing.Point(88, 285)
        Me.CTETypeSens.Name = "CTETypeSens"
        Me.CTETypeSens.Size = New System.Drawing.Size(68, 21)
        Me.CTETypeSens.TabIndex = 102
        'Label41
        Me.Label41.AutoSize = True
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Location = New System.Drawing.Point(31, 288)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(57, 13)
        Me.Label41.TabIndex = 103
        Me.Label41.Text = "CTE Type:"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'CTE_Slot2_CheckBox_Sens
        Me.CTE_Slot2_CheckBox_Sens.AutoSize = True
        Me.CTE_Slot2_CheckBox_Sens.Checked = True
        Me.CTE_Slot2_CheckBox_Sens.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CTE_Slot2_CheckBox_Sens.ForeColor = System.Drawing.Color.Black
        Me.CTE_Slot2_CheckBox_Sens.Location = New System.Drawing.Point(135, 379)
        Me.CTE_Slot2_CheckBox_Sens.Name = "CTE_Slot2_CheckBox_Sens"
        Me.CTE_Slot2_CheckBox_Sens.Size = New System.Drawing.Size(46, 17)
        Me.CTE_Slot2_CheckBox_Sens.TabIndex = 101
        Me.CTE_Slot2_CheckBox_Sens.Text = "2 us"
        Me.CTE_Slot2_CheckBox_Sens.UseVisualStyleBackColor = True
        'CTE_Slot1_CheckBox_Sens
        Me.CTE_Slot1_CheckBox_Sens.AutoSize = True
        Me.CTE_Slot1_CheckBox_Sens.ForeColor = System.Drawing.Color.Black
        Me.CTE_Slot1_CheckBox_Sens.Location = New System.Drawing.Point(91, 379)
        Me.CTE_Slot1_CheckBox_Sens.Name = "CTE_Slot1_CheckBox_Sens"
        Me.CTE_Slot1_CheckBox_Sens.Size = New System.Drawing.Size(46, 17)
        Me.CTE_Slot1_CheckBox_Sens.TabIndex = 100
        Me.CTE_Slot1_CheckBox_Sens.Text = "1 us"
        Me.CTE_Slot1_CheckBox_Sens.UseVisualStyleBackColor = True
        'Label38
        Me.Label38.AutoSize = True
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(16, 379)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(76, 13)
        Me.Label38.TabIndex = 99
        Me.Label38.Text = "Slot Duration: "
        'Sens_Ant_Pattern
        Me.Sens_Ant_Pattern.Location = New System.Drawing.Point(88, 352)
        Me.Sens_Ant_Pattern.MaxLength = 8
        Me.Sens_Ant_Pattern.Name = "Sens_Ant_Pattern"
        Me.Sens_Ant_Pattern.Size = New System.Drawing.Size(73, 21)
        Me.Sens_Ant_Pattern.TabIndex = 98
        Me.Sens_Ant_Pattern.Text = "0"
        Me.ToolTip.SetToolTip(Me.Sens_Ant_Pattern, "Pattern either 0 or numbers separated by comma for example 2,4,6,8")
        'Label39
        Me.Label39.AutoSize = True
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(-3, 355)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(91, 13)
        Me.Label39.TabIndex = 97
        Me.Label39.Text = "Antenna Pattern:"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'AntBSens
        Me.AntBSens.AutoSize = True
        Me.AntBSens.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AntBSens.Location = New System.Drawing.Point(125, 328)
        Me.AntBSens.Name = "AntBSens"
        Me.AntBSens.Size = New System.Drawing.Size(32, 17)
        Me.AntBSens.TabIndex = 96
        Me.AntBSens.Text = "B"
        Me.AntBSens.UseVisualStyleBackColor = True
        'AntASens
        Me.AntASens.AutoSize = True
        Me.AntASens.Checked = True
        Me.AntASens.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AntASens.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AntASens.Location = New System.Drawing.Point(125, 310)
        Me.AntASens.Name = "AntASens"
        Me.AntASens.Size = New System.Drawing.Size(33, 17)
        Me.AntASens.TabIndex = 93
        Me.AntASens.Text = "A"
        Me.AntASens.UseVisualStyleBackColor = True
        'txtNoAntennaSens
        Me.txtNoAntennaSens.Location = New System.Drawing.Point(88, 317)
        Me.txtNoAntennaSens.Name = "txtNoAntennaSens"
        Me.txtNoAntennaSens.Size = New System.Drawing.Size(30, 21)
        Me.txtNoAntennaSens.TabIndex = 95
        Me.txtNoAntennaSens.Text = "2"
        Me.ToolTip.SetToolTip(Me.txtNoAntennaSens, "Number of Antenna: 2 to 75")
        'Label40
        Me.Label40.AutoSize = True
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(15, 322)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(72, 13)
        Me.Label40.TabIndex = 94
        Me.Label40.Text = "No. Antenna:"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'CTE_Radio_Sens
        Me.CTE_Radio_Sens.AutoSize = True
        Me.CTE_Radio_Sens.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTE_Radio_Sens.ForeColor = System.Drawing.Color.Black
        Me.CTE_Radio_Sens.Location = New System.Drawing.Point(34, 512)
        Me.CTE_Radio_Sens.Name = "CTE_Radio_Sens"
        Me.CTE_Radio_Sens.Size = New System.Drawing.Size(44, 17)
        Me.CTE_Radio_Sens.TabIndex = 82
        Me.CTE_Radio_Sens.Text = "CTE"
        Me.CTE_Radio_Sens.UseVisualStyleBackColor = True
        'CTE2_Radio_Sens
        Me.CTE2_Radio_Sens.AutoSize = True
        Me.CTE2_Radio_Sens.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTE2_Radio_Sens.ForeColor = System.Drawing.Color.Black
        Me.CTE2_Radio_Sens.Location = New System.Drawing.Point(81, 512)
        Me.CTE2_Radio_Sens.Name = "CTE2_Radio_Sens"
        Me.CTE2_Radio_Sens.Size = New System.Drawing.Size(81, 17)
        Me.CTE2_Radio_Sens.TabIndex = 83
        Me.CTE2_Radio_Sens.Text = "CTE 2 Mbps"
        Me.CTE2_Radio_Sens.UseVisualStyleBackColor = True
        'LE_Stable_Sens
        Me.LE_Stable_Sens.AutoSize = True
        Me.LE_Stable_Sens.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_Stable_Sens.Location = New System.Drawing.Point(103, 538)
        Me.LE_Stable_Sens.Name = "LE_Stable_Sens"
        Me.LE_Stable_Sens.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LE_Stable_Sens.Size = New System.Drawing.Size(56, 17)
        Me.LE_Stable_Sens.TabIndex = 62
        Me.LE_Stable_Sens.Text = "Stable"
        Me.LE_Stable_Sens.UseVisualStyleBackColor = True
        'LE_Standard_Sens
        Me.LE_Standard_Sens.AutoSize = True
        Me.LE_Standard_Sens.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_Standard_Sens.Checked = True
        Me.LE_Standard_Sens.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LE_Standard_Sens.Location = New System.Drawing.Point(18, 538)
        Me.LE_Standard_Sens.Name = "LE_Standard_Sens"
        Me.LE_Standard_Sens.Size = New System.Drawing.Size(70, 17)
        Me.LE_Standard_Sens.TabIndex = 61
        Me.LE_Standard_Sens.Text = "Standard"
        Me.LE_Standard_Sens.UseVisualStyleBackColor = True
        'BLR_8_Radio_Sens
        Me.BLR_8_Radio_Sens.AutoSize = True
        Me.BLR_8_Radio_Sens.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BLR_8_Radio_Sens.Location = New System.Drawing.Point(102, 489)
        Me.BLR_8_Radio_Sens.Name = "BLR_8_Radio_Sens"
        Me.BLR_8_Radio_Sens.Size = New System.Drawing.Size(59, 17)
        Me.BLR_8_Radio_Sens.TabIndex = 81
        Me.BLR_8_Radio_Sens.Text = "BLR C8"
        Me.BLR_8_Radio_Sens.UseVisualStyleBackColor = True
        'length_txt
        Me.length_txt.AutoSize = True
        Me.length_txt.Location = New System.Drawing.Point(43, 235)
        Me.length_txt.Name = "length_txt"
        Me.length_txt.Size = New System.Drawing.Size(44, 13)
        Me.length_txt.TabIndex = 58
        Me.length_txt.Text = "Length:"
        'BLR_2_Radio_Sens
        Me.BLR_2_Radio_Sens.AutoSize = True
        Me.BLR_2_Radio_Sens.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BLR_2_Radio_Sens.Location = New System.Drawing.Point(19, 489)
        Me.BLR_2_Radio_Sens.Name = "BLR_2_Radio_Sens"
        Me.BLR_2_Radio_Sens.Size = New System.Drawing.Size(59, 17)
        Me.BLR_2_Radio_Sens.TabIndex = 80
        Me.BLR_2_Radio_Sens.Text = "BLR C2"
        Me.BLR_2_Radio_Sens.UseVisualStyleBackColor = True
        'payload_length
        Me.payload_length.Location = New System.Drawing.Point(88, 232)
        Me.payload_length.Name = "payload_length"
        Me.payload_length.Size = New System.Drawing.Size(36, 21)
        Me.payload_length.TabIndex = 57
        Me.payload_length.Text = "37"
        Me.ToolTip.SetToolTip(Me.payload_length, "Payload Length : 2 to 255 bytes")
        'LE_2_Radio_Sens
        Me.LE_2_Radio_Sens.AutoSize = True
        Me.LE_2_Radio_Sens.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_2_Radio_Sens.Location = New System.Drawing.Point(102, 466)
        Me.LE_2_Radio_Sens.Name = "LE_2_Radio_Sens"
        Me.LE_2_Radio_Sens.Size = New System.Drawing.Size(59, 17)
        Me.LE_2_Radio_Sens.TabIndex = 79
        Me.LE_2_Radio_Sens.Text = "2 Mbps"
        Me.LE_2_Radio_Sens.UseVisualStyleBackColor = True
        'Label20
        Me.Label20.Location = New System.Drawing.Point(14, 77)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(71, 16)
        Me.Label20.TabIndex = 45
        Me.Label20.Text = "Stop Power:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'LE_1_Radio_Sens
        Me.LE_1_Radio_Sens.AutoSize = True
        Me.LE_1_Radio_Sens.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_1_Radio_Sens.Checked = True
        Me.LE_1_Radio_Sens.Location = New System.Drawing.Point(19, 466)
        Me.LE_1_Radio_Sens.Name = "LE_1_Radio_Sens"
        Me.LE_1_Radio_Sens.Size = New System.Drawing.Size(59, 17)
        Me.LE_1_Radio_Sens.TabIndex = 78
        Me.LE_1_Radio_Sens.TabStop = True
        Me.LE_1_Radio_Sens.Text = "1 Mbps"
        Me.LE_1_Radio_Sens.UseVisualStyleBackColor = True
        'Label26
        Me.Label26.Location = New System.Drawing.Point(20, 102)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(65, 17)
        Me.Label26.TabIndex = 56
        Me.Label26.Text = "Offset:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(129, 106)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(19, 13)
        Me.Label27.TabIndex = 55
        Me.Label27.Text = "dB"
        'SensSearchOffsetTextBox
        Me.SensSearchOffsetTextBox.Location = New System.Drawing.Point(87, 102)
        Me.SensSearchOffsetTextBox.Name = "SensSearchOffsetTextBox"
        Me.SensSearchOffsetTextBox.Size = New System.Drawing.Size(36, 21)
        Me.SensSearchOffsetTextBox.TabIndex = 54
        Me.SensSearchOffsetTextBox.Text = "0"
        Me.ToolTip.SetToolTip(Me.SensSearchOffsetTextBox, "Valid Offset Range : 0.0 to -40.0 dB")
        'DirtyTX
        Me.DirtyTX.FormattingEnabled = True
        Me.DirtyTX.Items.AddRange(New Object() {"ON", "OFF"})
        Me.DirtyTX.Location = New System.Drawing.Point(87, 206)
        Me.DirtyTX.Name = "DirtyTX"
        Me.DirtyTX.Size = New System.Drawing.Size(56, 21)
        Me.DirtyTX.TabIndex = 53
        Me.DirtyTX.Text = "ON"
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(41, 208)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 52
        Me.Label14.Text = "DirtyTX:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label24
        Me.Label24.Location = New System.Drawing.Point(21, 154)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 17)
        Me.Label24.TabIndex = 51
        Me.Label24.Text = "PER Limit:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(129, 158)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(18, 13)
        Me.Label25.TabIndex = 50
        Me.Label25.Text = "%"
        'perlimit
        Me.perlimit.Location = New System.Drawing.Point(87, 154)
        Me.perlimit.Name = "perlimit"
        Me.perlimit.Size = New System.Drawing.Size(36, 21)
        Me.perlimit.TabIndex = 49
        Me.perlimit.Text = "30.8"
        Me.ToolTip.SetToolTip(Me.perlimit, "Valid Range : 0.0 to 100.0 %")
        'Label22
        Me.Label22.Location = New System.Drawing.Point(21, 128)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 17)
        Me.Label22.TabIndex = 48
        Me.Label22.Text = "Step Size:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(129, 132)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(19, 13)
        Me.Label23.TabIndex = 47
        Me.Label23.Text = "dB"
        'stepsize
        Me.stepsize.Location = New System.Drawing.Point(87, 128)
        Me.stepsize.Name = "stepsize"
        Me.stepsize.Size = New System.Drawing.Size(36, 21)
        Me.stepsize.TabIndex = 46
        Me.stepsize.Text = "1"
        Me.ToolTip.SetToolTip(Me.stepsize, "Minimum step size : > 0.0")
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(129, 80)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(27, 13)
        Me.Label21.TabIndex = 44
        Me.Label21.Text = "dBm"
        'stoppwr
        Me.stoppwr.Location = New System.Drawing.Point(87, 76)
        Me.stoppwr.Name = "stoppwr"
        Me.stoppwr.Size = New System.Drawing.Size(36, 21)
        Me.stoppwr.TabIndex = 43
        Me.stoppwr.Text = "-90"
        Me.ToolTip.SetToolTip(Me.stoppwr, "Valid power level range : 0.0 dBm to -90.0 dBm")
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(37, 182)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 13)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Packets:"
        'senspkts
        Me.senspkts.Location = New System.Drawing.Point(87, 180)
        Me.senspkts.Name = "senspkts"
        Me.senspkts.Size = New System.Drawing.Size(36, 21)
        Me.senspkts.TabIndex = 30
        Me.senspkts.Text = "1500"
        Me.ToolTip.SetToolTip(Me.senspkts, "Valid number of packets : 1 to 65535")
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(129, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 13)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "dBm"
        'startpwr
        Me.startpwr.Location = New System.Drawing.Point(87, 50)
        Me.startpwr.Name = "startpwr"
        Me.startpwr.Size = New System.Drawing.Size(36, 21)
        Me.startpwr.TabIndex = 24
        Me.startpwr.Text = "-60"
        Me.ToolTip.SetToolTip(Me.startpwr, "Valid power level range : 0.0 dBm to -90.0 dBm")
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(24, 27)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(62, 13)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "Frequency:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'SplitContainer2
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        'SplitContainer2.Panel1
        Me.SplitContainer2.Panel1.Controls.Add(Me.pwrvsper_text_box)
        'SplitContainer2.Panel2
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.RichTextBox4)
        Me.SplitContainer2.Size = New System.Drawing.Size(862, 745)
        Me.SplitContainer2.SplitterDistance = 164
        Me.SplitContainer2.TabIndex = 2
        'pwrvsper_text_box
        Me.pwrvsper_text_box.BackColor = System.Drawing.Color.Ivory
        Me.pwrvsper_text_box.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pwrvsper_text_box.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pwrvsper_text_box.Location = New System.Drawing.Point(0, 0)
        Me.pwrvsper_text_box.Name = "pwrvsper_text_box"
        Me.pwrvsper_text_box.ReadOnly = True
        Me.pwrvsper_text_box.Size = New System.Drawing.Size(164, 745)
        Me.pwrvsper_text_box.TabIndex = 3
        Me.pwrvsper_text_box.Text = "        Sensitivity Search Data"
        'Panel1
        Me.Panel1.AutoSize = True
        Me.Panel1.BackColor = System.Drawing.Color.Ivory
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(694, 745)
        Me.Panel1.TabIndex = 4
        'RichTextBox4
        Me.RichTextBox4.BackColor = System.Drawing.Color.White
        Me.RichTextBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox4.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.ReadOnly = True
        Me.RichTextBox4.Size = New System.Drawing.Size(694, 745)
        Me.RichTextBox4.TabIndex = 3
        Me.RichTextBox4.Text = ""
        'RichTextBox2
        Me.RichTextBox2.BackColor = System.Drawing.Color.White
        Me.RichTextBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox2.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.ReadOnly = True
        Me.RichTextBox2.Size = New System.Drawing.Size(862, 745)
        Me.RichTextBox2.TabIndex = 4
        Me.RichTextBox2.Text = ""
        'RichTextBox1
        Me.RichTextBox1.BackColor = System.Drawing.Color.White
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(862, 745)
        Me.RichTextBox1.TabIndex = 3
        Me.RichTextBox1.Text = ""
        'Label19
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label19.Font = New System.Drawing.Font("Courier New", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(862, 745)
        Me.Label19.TabIndex = 0
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'cmsScripts
        Me.cmsScripts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuitemDefaultAllScripts, Me.LoadALLScriptsToolStripMenuItem, Me.SaveALLScriptsToolStripMenuItem})
        Me.cmsScripts.Name = "cmsScripts"
        Me.cmsScripts.Size = New System.Drawing.Size(174, 70)
        'menuitemDefaultAllScripts
        Me.menuitemDefaultAllScripts.Name = "menuitemDefaultAllScripts"
        Me.menuitemDefaultAllScripts.Size = New System.Drawing.Size(173, 22)
        Me.menuitemDefaultAllScripts.Text = "Default ALL Scripts"
        'LoadALLScriptsToolStripMenuItem
        Me.LoadALLScriptsToolStripMenuItem.Name = "LoadALLScriptsToolStripMenuItem"
        Me.LoadALLScriptsToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.LoadALLScriptsToolStripMenuItem.Text = "Load ALL Scripts"
        'SaveALLScriptsToolStripMenuItem
        Me.SaveALLScriptsToolStripMenuItem.Name = "SaveALLScriptsToolStripMenuItem"
        Me.SaveALLScriptsToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.SaveALLScriptsToolStripMenuItem.Text = "Save ALL Scripts"
        'cmsConfigTestCase
        Me.cmsConfigTestCase.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuSelectTestCase, Me.ToolStripSeparator7, Me.menuitemConfigTestCase, Me.menuitemDefaultTestCase, Me.ToolStripSeparator8, Me.menuitemLoadTestCase, Me.ToolStripSeparator9, Me.SingleRunToolStripMenuItem})
        Me.cmsConfigTestCase.Name = "cmsConfigTestCase"
        Me.cmsConfigTestCase.Size = New System.Drawing.Size(150, 132)
        'menuSelectTestCase
        Me.menuSelectTestCase.CheckOnClick = True
        Me.menuSelectTestCase.Name = "menuSelectTestCase"
        Me.menuSelectTestCase.Size = New System.Drawing.Size(149, 22)
        Me.menuSelectTestCase.Text = "Select"
        Me.menuSelectTestCase.ToolTipText = "Include this test case in the script run."
        'ToolStripSeparator7
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(146, 6)
        'menuitemConfigTestCase
        Me.menuitemConfigTestCase.Name = "menuitemConfigTestCase"
        Me.menuitemConfigTestCase.Size = New System.Drawing.Size(149, 22)
        Me.menuitemConfigTestCase.Text = "Setup..."
        Me.menuitemConfigTestCase.ToolTipText = "Display the configuration window for this test case"
        'menuitemDefaultTestCase
        Me.menuitemDefaultTestCase.Name = "menuitemDefaultTestCase"
        Me.menuitemDefaultTestCase.Size = New System.Drawing.Size(149, 22)
        Me.menuitemDefaultTestCase.Text = "Default"
        Me.menuitemDefaultTestCase.ToolTipText = "Configures the test case to the default parameters"
        'ToolStripSeparator8
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(146, 6)
        'menuitemLoadTestCase
        Me.menuitemLoadTestCase.Name = "menuitemLoadTestCase"
        Me.menuitemLoadTestCase.Size = New System.Drawing.Size(149, 22)
        Me.menuitemLoadTestCase.Text = "Read Settings"
        Me.menuitemLoadTestCase.ToolTipText = "Read settings from MT8852B"
        'ToolStripSeparator9
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(146, 6)
        'SingleRunToolStripMenuItem
        Me.SingleRunToolStripMenuItem.Name = "SingleRunToolStripMenuItem"
        Me.SingleRunToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.SingleRunToolStripMenuItem.Text = "Single test run"
        Me.SingleRunToolStripMenuItem.ToolTipText = "Performs a Single Test Run on this test case."
        'cmsScript
        Me.cmsScript.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuSelectScript, Me.ToolStripSeparator10, Me.menuitemConfigureScript, Me.menuitemDefaultScript, Me.ToolStripSeparator11, Me.menuitemLoadScript, Me.ToolStripSeparator12, Me.SelectRunToolStripMenuItem})
        Me.cmsScript.Name = "cmsConfig"
        Me.cmsScript.Size = New System.Drawing.Size(146, 132)
        'menuSelectScript
        Me.menuSelectScript.Name = "menuSelectScript"
        Me.menuSelectScript.Size = New System.Drawing.Size(145, 22)
        Me.menuSelectScript.Text = "Select Script"
        'ToolStripSeparator10
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(142, 6)
        'menuitemConfigureScript
        Me.menuitemConfigureScript.Name = "menuitemConfigureScript"
        Me.menuitemConfigureScript.Size = New System.Drawing.Size(145, 22)
        Me.menuitemConfigureScript.Text = "Setup..."
        Me.menuitemConfigureScript.ToolTipText = "Display the configuration window for this script."
        'menuitemDefaultScript
        Me.menuitemDefaultScript.Name = "menuitemDefaultScript"
        Me.menuitemDefaultScript.Size = New System.Drawing.Size(145, 22)
        Me.menuitemDefaultScript.Tag = ""
        Me.menuitemDefaultScript.Text = "Default"
        Me.menuitemDefaultScript.ToolTipText = "Defaults the Script & Test Cases on MT8852B"
        'ToolStripSeparator11
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(142, 6)
        'menuitemLoadScript
        Me.menuitemLoadScript.Name = "menuitemLoadScript"
        Me.menuitemLoadScript.Size = New System.Drawing.Size(145, 22)
        Me.menuitemLoadScript.Text = "Read Settings"
        Me.menuitemLoadScript.ToolTipText = "Reads all the script & test settings from the MT8852B"
        'ToolStripSeparator12
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(142, 6)
        'SelectRunToolStripMenuItem
        Me.SelectRunToolStripMenuItem.Name = "SelectRunToolStripMenuItem"
        Me.SelectRunToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.SelectRunToolStripMenuItem.Text = "Select && Run"
        Me.SelectRunToolStripMenuItem.ToolTipText = "Selects this script on the MT8852B and runs"
        'cmsConfigTestCaseLocked
        Me.cmsConfigTestCaseLocked.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuitemViewSettings, Me.ToolStripSeparator13, Me.menuitemSingleRunLockedTestCase})
        Me.cmsConfigTestCaseLocked.Name = "cmsConfigTestCase"
        Me.cmsConfigTestCaseLocked.Size = New System.Drawing.Size(154, 54)
        'menuitemViewSettings
        Me.menuitemViewSettings.Name = "menuitemViewSettings"
        Me.menuitemViewSettings.Size = New System.Drawing.Size(153, 22)
        Me.menuitemViewSettings.Text = "View Settings..."
        Me.menuitemViewSettings.ToolTipText = "Display the configuration window for this test case"
        'ToolStripSeparator13
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(150, 6)
        'menuitemSingleRunLockedTestCase
        Me.menuitemSingleRunLockedTestCase.Name = "menuitemSingleRunLockedTestCase"
        Me.menuitemSingleRunLockedTestCase.Size = New System.Drawing.Size(153, 22)
        Me.menuitemSingleRunLockedTestCase.Text = "Single Run"
        Me.menuitemSingleRunLockedTestCase.ToolTipText = "Performs a Single Test Run on this test case."
        'ToolStripMenuItem3
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(94, 20)
        'frmMain
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1072, 831)
        Me.Controls.Add(Me.tabcontrol)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bluetooth low energy Measurement Software - Version 1.20.012"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.tabcontrol.ResumeLayout(False)
        Me.tabGPIB.ResumeLayout(False)
        Me.GPIBContainer.Panel1.ResumeLayout(False)
        Me.GPIBContainer.Panel1.PerformLayout()
        Me.GPIBContainer.Panel2.ResumeLayout(False)
        CType(Me.GPIBContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GPIBContainer.ResumeLayout(False)
        Me.GroupGPIBSend.ResumeLayout(False)
        Me.GroupGPIBSend.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTxTests.ResumeLayout(False)
        Me.GroupCRCInit.ResumeLayout(False)
        Me.GroupCRCInit.PerformLayout()
        Me.MainContainer.Panel1.ResumeLayout(False)
        Me.MainContainer.Panel1.PerformLayout()
        Me.MainContainer.Panel2.ResumeLayout(False)
        CType(Me.MainContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainContainer.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.groupHCITxCmds.ResumeLayout(False)
        Me.groupHCITxCmds.PerformLayout()
        Me.OutputContainer.Panel1.ResumeLayout(False)
        Me.OutputContainer.Panel2.ResumeLayout(False)
        CType(Me.OutputContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OutputContainer.ResumeLayout(False)
        CType(Me.GraphsContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GraphsContainer.ResumeLayout(False)
        Me.tabRxTests.ResumeLayout(False)
        Me.RxTestsContainer.Panel1.ResumeLayout(False)
        Me.RxTestsContainer.Panel2.ResumeLayout(False)
        CType(Me.RxTestsContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RxTestsContainer.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupHCIRxCmds.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.tabScript.ResumeLayout(False)
        Me.ScriptContainer.Panel1.ResumeLayout(False)
        Me.ScriptContainer.Panel1.PerformLayout()
        Me.ScriptContainer.Panel2.ResumeLayout(False)
        CType(Me.ScriptContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScriptContainer.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.TabSearch.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.PadModeGroupBox.ResumeLayout(False)
        Me.PadModeGroupBox.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.cmsScripts.ResumeLayout(False)
        Me.cmsConfigTestCase.ResumeLayout(False)
        Me.cmsScript.ResumeLayout(False)
        Me.cmsConfigTestCaseLocked.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
