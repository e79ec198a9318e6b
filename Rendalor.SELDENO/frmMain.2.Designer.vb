Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GroupBox4.Location = New System.Drawing.Point(3, 2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(175, 208)
        Me.GroupBox4.TabIndex = 14
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "MT8852B GPIB Control"
        Me.txtGPIBInfo.Location = New System.Drawing.Point(6, 76)
        Me.txtGPIBInfo.Multiline = True
        Me.txtGPIBInfo.Name = "txtGPIBInfo"
        Me.txtGPIBInfo.Size = New System.Drawing.Size(163, 128)
        Me.txtGPIBInfo.TabIndex = 0
        Me.txtGPIBAddr.Location = New System.Drawing.Point(98, 19)
        Me.txtGPIBAddr.Name = "txtGPIBAddr"
        Me.txtGPIBAddr.Size = New System.Drawing.Size(36, 21)
        Me.txtGPIBAddr.TabIndex = 2
        Me.txtGPIBAddr.Text = "27"
        Me.txtGPIBAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdGPIBConnect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGPIBConnect.Location = New System.Drawing.Point(6, 45)
        Me.cmdGPIBConnect.Name = "cmdGPIBConnect"
        Me.cmdGPIBConnect.Size = New System.Drawing.Size(163, 25)
        Me.cmdGPIBConnect.TabIndex = 1
        Me.cmdGPIBConnect.Text = "Connect"
        Me.cmdGPIBConnect.UseVisualStyleBackColor = True
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(16, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "GPIB Address:"
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(862, 745)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        Me.tabTxTests.AutoScroll = True
        Me.tabTxTests.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabTxTests.Controls.Add(Me.groupPacketType)
        Me.tabTxTests.Controls.Add(Me.GroupCRCInit)
        Me.tabTxTests.Controls.Add(Me.MainContainer)
        Me.tabTxTests.Location = New System.Drawing.Point(4, 22)
        Me.tabTxTests.Margin = New System.Windows.Forms.Padding(2)
        Me.tabTxTests.Name = "tabTxTests"
        Me.tabTxTests.Size = New System.Drawing.Size(1064, 759)
        Me.tabTxTests.TabIndex = 0
        Me.tabTxTests.Text = "Tx Testing"
        Me.tabTxTests.UseVisualStyleBackColor = True
        Me.groupPacketType.Location = New System.Drawing.Point(182, 108)
        Me.groupPacketType.Name = "groupPacketType"
        Me.groupPacketType.Size = New System.Drawing.Size(170, 93)
        Me.groupPacketType.TabIndex = 17
        Me.groupPacketType.TabStop = False
        Me.groupPacketType.Text = "Packet Type"
        Me.groupPacketType.Visible = False
        Me.GroupCRCInit.Controls.Add(Me.txtCRCInit)
        Me.GroupCRCInit.Location = New System.Drawing.Point(182, 207)
        Me.GroupCRCInit.Name = "GroupCRCInit"
        Me.GroupCRCInit.Size = New System.Drawing.Size(170, 47)
        Me.GroupCRCInit.TabIndex = 19
        Me.GroupCRCInit.TabStop = False
        Me.GroupCRCInit.Text = "CRC Initialise"
        Me.GroupCRCInit.Visible = False
        Me.txtCRCInit.Location = New System.Drawing.Point(9, 19)
        Me.txtCRCInit.MaxLength = 6
        Me.txtCRCInit.Name = "txtCRCInit"
        Me.txtCRCInit.Size = New System.Drawing.Size(85, 20)
        Me.txtCRCInit.TabIndex = 3
        Me.txtCRCInit.Text = "555555"
        Me.txtCRCInit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MainContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MainContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.MainContainer.IsSplitterFixed = True
        Me.MainContainer.Location = New System.Drawing.Point(0, 0)
        Me.MainContainer.Margin = New System.Windows.Forms.Padding(2)
        Me.MainContainer.Name = "MainContainer"
        '
        'MainContainer.Panel1
        '
        Me.MainContainer.Panel1.AutoScroll = True
        Me.MainContainer.Panel1.Controls.Add(Me.GroupBox12)
        Me.MainContainer.Panel1.Controls.Add(Me.optCTE)
        Me.MainContainer.Panel1.Controls.Add(Me.GroupBox1)
        Me.MainContainer.Panel1.Controls.Add(Me.saveTXresults)
        Me.MainContainer.Panel1.Controls.Add(Me.optRefPacket)
        Me.MainContainer.Panel1.Controls.Add(Me.optMeasTypePacket)
        Me.MainContainer.Panel1.Controls.Add(Me.GroupBox6)
        Me.MainContainer.Panel1.Controls.Add(Me.optMeasTypeData)
        Me.MainContainer.Panel1.Controls.Add(Me.optDataPacket)
        Me.MainContainer.Panel1.Controls.Add(Me.optMeasTypeAdvert)
        Me.MainContainer.Panel1.Controls.Add(Me.GroupBox5)
        Me.MainContainer.Panel1.Controls.Add(Me.optAdvertising)
        Me.MainContainer.Panel1.Controls.Add(Me.GroupBox3)
        Me.MainContainer.Panel1.Controls.Add(Me.groupHCITxCmds)
        Me.MainContainer.Panel1.Controls.Add(Me.cmdContMeas)
        Me.MainContainer.Panel1.Controls.Add(Me.cmdAbortMeasurement)
        Me.MainContainer.Panel1.Controls.Add(Me.cmdCaptureOnce)
        Me.MainContainer.Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'MainContainer.Panel2
        '
        Me.MainContainer.Panel2.Controls.Add(Me.OutputContainer)
        Me.MainContainer.Size = New System.Drawing.Size(1060, 755)
        Me.MainContainer.SplitterDistance = 185
        Me.MainContainer.SplitterWidth = 3
        Me.MainContainer.TabIndex = 27
        Me.GroupBox12.Controls.Add(Me.CTE_2_Radio_TX)
        Me.GroupBox12.Controls.Add(Me.CTE_Radio_TX)
        Me.GroupBox12.Controls.Add(Me.BLR_8_Radio_TX)
        Me.GroupBox12.Controls.Add(Me.BLR_2_Radio_TX)
        Me.GroupBox12.Controls.Add(Me.LE_2_Radio_TX)
        Me.GroupBox12.Controls.Add(Me.LE_1_Radio_TX)
        Me.GroupBox12.Controls.Add(Me.CheckBox1)
        Me.GroupBox12.Controls.Add(Me.CheckBox3)
        Me.GroupBox12.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox12.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox12.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox12.Size = New System.Drawing.Size(176, 86)
        Me.GroupBox12.TabIndex = 60
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "BLE Standard"
        Me.CTE_2_Radio_TX.AutoSize = True
        Me.CTE_2_Radio_TX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTE_2_Radio_TX.ForeColor = System.Drawing.Color.Black
        Me.CTE_2_Radio_TX.Location = New System.Drawing.Point(79, 60)
        Me.CTE_2_Radio_TX.Name = "CTE_2_Radio_TX"
        Me.CTE_2_Radio_TX.Size = New System.Drawing.Size(81, 17)
        Me.CTE_2_Radio_TX.TabIndex = 77
        Me.CTE_2_Radio_TX.Text = "CTE 2 Mbps"
        Me.CTE_2_Radio_TX.UseVisualStyleBackColor = True
        Me.CTE_Radio_TX.AutoSize = True
        Me.CTE_Radio_TX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTE_Radio_TX.ForeColor = System.Drawing.Color.Black
        Me.CTE_Radio_TX.Location = New System.Drawing.Point(32, 60)
        Me.CTE_Radio_TX.Name = "CTE_Radio_TX"
        Me.CTE_Radio_TX.Size = New System.Drawing.Size(44, 17)
        Me.CTE_Radio_TX.TabIndex = 76
        Me.CTE_Radio_TX.Text = "CTE"
        Me.CTE_Radio_TX.UseVisualStyleBackColor = True
        Me.BLR_8_Radio_TX.AutoSize = True
        Me.BLR_8_Radio_TX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BLR_8_Radio_TX.ForeColor = System.Drawing.Color.Black
        Me.BLR_8_Radio_TX.Location = New System.Drawing.Point(101, 37)
        Me.BLR_8_Radio_TX.Name = "BLR_8_Radio_TX"
        Me.BLR_8_Radio_TX.Size = New System.Drawing.Size(59, 17)
        Me.BLR_8_Radio_TX.TabIndex = 75
        Me.BLR_8_Radio_TX.Text = "BLR C8"
        Me.BLR_8_Radio_TX.UseVisualStyleBackColor = True
        Me.BLR_2_Radio_TX.AutoSize = True
        Me.BLR_2_Radio_TX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BLR_2_Radio_TX.ForeColor = System.Drawing.Color.Black
        Me.BLR_2_Radio_TX.Location = New System.Drawing.Point(17, 37)
        Me.BLR_2_Radio_TX.Name = "BLR_2_Radio_TX"
        Me.BLR_2_Radio_TX.Size = New System.Drawing.Size(59, 17)
        Me.BLR_2_Radio_TX.TabIndex = 74
        Me.BLR_2_Radio_TX.Text = "BLR C2"
        Me.BLR_2_Radio_TX.UseVisualStyleBackColor = True
        Me.LE_2_Radio_TX.AutoSize = True
        Me.LE_2_Radio_TX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_2_Radio_TX.ForeColor = System.Drawing.Color.Black
        Me.LE_2_Radio_TX.Location = New System.Drawing.Point(101, 14)
        Me.LE_2_Radio_TX.Name = "LE_2_Radio_TX"
        Me.LE_2_Radio_TX.Size = New System.Drawing.Size(59, 17)
        Me.LE_2_Radio_TX.TabIndex = 73
        Me.LE_2_Radio_TX.Text = "2 Mbps"
        Me.LE_2_Radio_TX.UseVisualStyleBackColor = True
        Me.LE_1_Radio_TX.AutoSize = True
        Me.LE_1_Radio_TX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_1_Radio_TX.Checked = True
        Me.LE_1_Radio_TX.ForeColor = System.Drawing.Color.Black
        Me.LE_1_Radio_TX.Location = New System.Drawing.Point(17, 14)
        Me.LE_1_Radio_TX.Name = "LE_1_Radio_TX"
        Me.LE_1_Radio_TX.Size = New System.Drawing.Size(59, 17)
        Me.LE_1_Radio_TX.TabIndex = 72
        Me.LE_1_Radio_TX.TabStop = True
        Me.LE_1_Radio_TX.Text = "1 Mbps"
        Me.LE_1_Radio_TX.UseVisualStyleBackColor = True
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox1.ForeColor = System.Drawing.Color.Black
        Me.CheckBox1.Location = New System.Drawing.Point(99, 88)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox1.Size = New System.Drawing.Size(56, 17)
        Me.CheckBox1.TabIndex = 59
        Me.CheckBox1.Text = "Stable"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.ForeColor = System.Drawing.Color.Black
        Me.CheckBox3.Location = New System.Drawing.Point(11, 88)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(70, 17)
        Me.CheckBox3.TabIndex = 58
        Me.CheckBox3.Text = "Standard"
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Visible = False
        Me.optCTE.AutoSize = True
        Me.optCTE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCTE.Location = New System.Drawing.Point(102, 934)
        Me.optCTE.Name = "optCTE"
        Me.optCTE.Size = New System.Drawing.Size(44, 17)
        Me.optCTE.TabIndex = 61
        Me.optCTE.Text = "CTE"
        Me.optCTE.UseVisualStyleBackColor = True
        Me.optCTE.Visible = False
        Me.GroupBox1.Controls.Add(Me.chkStopOnPowerStab)
        Me.GroupBox1.Controls.Add(Me.MT8852B_26_VSG)
        Me.GroupBox1.Controls.Add(Me.Max_TX_Length)
        Me.GroupBox1.Controls.Add(Me.txtTotalPackets)
        Me.GroupBox1.Controls.Add(Me.chkStopOnModIndex)
        Me.GroupBox1.Controls.Add(Me.chkStopOnCarrierDrift)
        Me.GroupBox1.Controls.Add(Me.chkStopOnOutputPower)
        Me.GroupBox1.Controls.Add(Me.chkStopOnCRCError)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox1.Location = New System.Drawing.Point(7, 670)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(172, 133)
        Me.GroupBox1.TabIndex = 44
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Stop on Fail"
        Me.chkStopOnPowerStab.AutoSize = True
        Me.chkStopOnPowerStab.ForeColor = System.Drawing.Color.Black
        Me.chkStopOnPowerStab.Location = New System.Drawing.Point(7, 110)
        Me.chkStopOnPowerStab.Margin = New System.Windows.Forms.Padding(2)
        Me.chkStopOnPowerStab.Name = "chkStopOnPowerStab"
        Me.chkStopOnPowerStab.Size = New System.Drawing.Size(97, 17)
        Me.chkStopOnPowerStab.TabIndex = 62
        Me.chkStopOnPowerStab.Text = "Power Stability"
        Me.chkStopOnPowerStab.UseVisualStyleBackColor = True
        Me.MT8852B_26_VSG.AccessibleRole = System.Windows.Forms.AccessibleRole.Grip
        Me.MT8852B_26_VSG.AutoSize = True
        Me.MT8852B_26_VSG.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MT8852B_26_VSG.ForeColor = System.Drawing.Color.Black
        Me.MT8852B_26_VSG.Location = New System.Drawing.Point(93, 14)
        Me.MT8852B_26_VSG.Margin = New System.Windows.Forms.Padding(2)
        Me.MT8852B_26_VSG.Name = "MT8852B_26_VSG"
        Me.MT8852B_26_VSG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MT8852B_26_VSG.Size = New System.Drawing.Size(63, 17)
        Me.MT8852B_26_VSG.TabIndex = 61
        Me.MT8852B_26_VSG.Text = "26_VSG"
        Me.MT8852B_26_VSG.UseVisualStyleBackColor = True
        Me.MT8852B_26_VSG.Visible = False
        Me.Max_TX_Length.AutoSize = True
        Me.Max_TX_Length.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Max_TX_Length.ForeColor = System.Drawing.Color.Black
        Me.Max_TX_Length.Location = New System.Drawing.Point(110, 110)
        Me.Max_TX_Length.Margin = New System.Windows.Forms.Padding(2)
        Me.Max_TX_Length.Name = "Max_TX_Length"
        Me.Max_TX_Length.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Max_TX_Length.Size = New System.Drawing.Size(46, 17)
        Me.Max_TX_Length.TabIndex = 60
        Me.Max_TX_Length.Text = "Max"
        Me.Max_TX_Length.UseVisualStyleBackColor = True
        Me.Max_TX_Length.Visible = False
        Me.txtTotalPackets.Location = New System.Drawing.Point(125, 69)
        Me.txtTotalPackets.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTotalPackets.Name = "txtTotalPackets"
        Me.txtTotalPackets.Size = New System.Drawing.Size(38, 21)
        Me.txtTotalPackets.TabIndex = 7
        Me.txtTotalPackets.Text = "1"
        Me.txtTotalPackets.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTotalPackets.Visible = False
        Me.chkStopOnModIndex.AutoSize = True
        Me.chkStopOnModIndex.ForeColor = System.Drawing.Color.Black
        Me.chkStopOnModIndex.Location = New System.Drawing.Point(6, 88)
        Me.chkStopOnModIndex.Margin = New System.Windows.Forms.Padding(2)
        Me.chkStopOnModIndex.Name = "chkStopOnModIndex"
        Me.chkStopOnModIndex.Size = New System.Drawing.Size(109, 17)
        Me.chkStopOnModIndex.TabIndex = 47
        Me.chkStopOnModIndex.Text = "Modulation Index"
        Me.chkStopOnModIndex.UseVisualStyleBackColor = True
        Me.chkStopOnCarrierDrift.AutoSize = True
        Me.chkStopOnCarrierDrift.ForeColor = System.Drawing.Color.Black
        Me.chkStopOnCarrierDrift.Location = New System.Drawing.Point(6, 65)
        Me.chkStopOnCarrierDrift.Margin = New System.Windows.Forms.Padding(2)
        Me.chkStopOnCarrierDrift.Name = "chkStopOnCarrierDrift"
        Me.chkStopOnCarrierDrift.Size = New System.Drawing.Size(93, 17)
        Me.chkStopOnCarrierDrift.TabIndex = 46
        Me.chkStopOnCarrierDrift.Text = "Carrier && Drift"
        Me.chkStopOnCarrierDrift.UseVisualStyleBackColor = True
        Me.chkStopOnOutputPower.AutoSize = True
        Me.chkStopOnOutputPower.ForeColor = System.Drawing.Color.Black
        Me.chkStopOnOutputPower.Location = New System.Drawing.Point(6, 42)
        Me.chkStopOnOutputPower.Margin = New System.Windows.Forms.Padding(2)
        Me.chkStopOnOutputPower.Name = "chkStopOnOutputPower"
        Me.chkStopOnOutputPower.Size = New System.Drawing.Size(89, 17)
        Me.chkStopOnOutputPower.TabIndex = 44
        Me.chkStopOnOutputPower.Text = "Ouput Power"
        Me.chkStopOnOutputPower.UseVisualStyleBackColor = True
        Me.chkStopOnCRCError.AutoSize = True
        Me.chkStopOnCRCError.ForeColor = System.Drawing.Color.Black
        Me.chkStopOnCRCError.Location = New System.Drawing.Point(6, 19)
        Me.chkStopOnCRCError.Name = "chkStopOnCRCError"
        Me.chkStopOnCRCError.Size = New System.Drawing.Size(74, 17)
        Me.chkStopOnCRCError.TabIndex = 43
        Me.chkStopOnCRCError.Text = "CRC Error"
        Me.chkStopOnCRCError.UseVisualStyleBackColor = True
        Me.saveTXresults.Location = New System.Drawing.Point(12, 899)
        Me.saveTXresults.Name = "saveTXresults"
        Me.saveTXresults.Size = New System.Drawing.Size(157, 31)
        Me.saveTXresults.TabIndex = 60
        Me.saveTXresults.Text = "Save TX Results Data"
        Me.saveTXresults.UseVisualStyleBackColor = True
        Me.optRefPacket.AutoSize = True
        Me.optRefPacket.Checked = True
        Me.optRefPacket.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRefPacket.Location = New System.Drawing.Point(15, 934)
        Me.optRefPacket.Name = "optRefPacket"
        Me.optRefPacket.Size = New System.Drawing.Size(75, 17)
        Me.optRefPacket.TabIndex = 4
        Me.optRefPacket.TabStop = True
        Me.optRefPacket.Text = "Reference"
        Me.optRefPacket.UseVisualStyleBackColor = True
        Me.optRefPacket.Visible = False
        Me.optMeasTypePacket.AutoSize = True
        Me.optMeasTypePacket.Checked = True
        Me.optMeasTypePacket.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMeasTypePacket.Location = New System.Drawing.Point(15, 978)
        Me.optMeasTypePacket.Name = "optMeasTypePacket"
        Me.optMeasTypePacket.Size = New System.Drawing.Size(88, 17)
        Me.optMeasTypePacket.TabIndex = 1
        Me.optMeasTypePacket.TabStop = True
        Me.optMeasTypePacket.Text = "Entire Packet"
        Me.optMeasTypePacket.UseVisualStyleBackColor = True
        Me.optMeasTypePacket.Visible = False
        Me.GroupBox6.Controls.Add(Me.chkPowerStability)
        Me.GroupBox6.Controls.Add(Me.LE_Stable_TX)
        Me.GroupBox6.Controls.Add(Me.chkModulation)
        Me.GroupBox6.Controls.Add(Me.LE_Standard_TX)
        Me.GroupBox6.Controls.Add(Me.chkInitCarrier)
        Me.GroupBox6.Controls.Add(Me.chkOutputPower)
        Me.GroupBox6.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox6.Location = New System.Drawing.Point(5, 467)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(176, 108)
        Me.GroupBox6.TabIndex = 32
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Measurements"
        Me.chkPowerStability.AutoSize = True
        Me.chkPowerStability.Enabled = False
        Me.chkPowerStability.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPowerStability.Location = New System.Drawing.Point(9, 88)
        Me.chkPowerStability.Name = "chkPowerStability"
        Me.chkPowerStability.Size = New System.Drawing.Size(97, 17)
        Me.chkPowerStability.TabIndex = 60
        Me.chkPowerStability.Text = "Power Stability"
        Me.chkPowerStability.UseVisualStyleBackColor = True
        Me.LE_Stable_TX.AutoSize = True
        Me.LE_Stable_TX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_Stable_TX.ForeColor = System.Drawing.Color.Black
        Me.LE_Stable_TX.Location = New System.Drawing.Point(99, 107)
        Me.LE_Stable_TX.Name = "LE_Stable_TX"
        Me.LE_Stable_TX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LE_Stable_TX.Size = New System.Drawing.Size(56, 17)
        Me.LE_Stable_TX.TabIndex = 59
        Me.LE_Stable_TX.Text = "Stable"
        Me.LE_Stable_TX.UseVisualStyleBackColor = True
        Me.LE_Stable_TX.Visible = False
        Me.chkModulation.AutoSize = True
        Me.chkModulation.Enabled = False
        Me.chkModulation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkModulation.Location = New System.Drawing.Point(9, 65)
        Me.chkModulation.Name = "chkModulation"
        Me.chkModulation.Size = New System.Drawing.Size(109, 17)
        Me.chkModulation.TabIndex = 4
        Me.chkModulation.Text = "Modulation Index"
        Me.chkModulation.UseVisualStyleBackColor = True
        Me.LE_Standard_TX.AutoSize = True
        Me.LE_Standard_TX.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LE_Standard_TX.Checked = True
        Me.LE_Standard_TX.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LE_Standard_TX.ForeColor = System.Drawing.Color.Black
        Me.LE_Standard_TX.Location = New System.Drawing.Point(11, 107)
        Me.LE_Standard_TX.Name = "LE_Standard_TX"
        Me.LE_Standard_TX.Size = New System.Drawing.Size(70, 17)
        Me.LE_Standard_TX.TabIndex = 58
        Me.LE_Standard_TX.Text = "Standard"
        Me.LE_Standard_TX.UseVisualStyleBackColor = True
        Me.LE_Standard_TX.Visible = False
        Me.chkInitCarrier.AutoSize = True
        Me.chkInitCarrier.Enabled = False
        Me.chkInitCarrier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInitCarrier.Location = New System.Drawing.Point(9, 42)
        Me.chkInitCarrier.Name = "chkInitCarrier"
        Me.chkInitCarrier.Size = New System.Drawing.Size(93, 17)
        Me.chkInitCarrier.TabIndex = 1
        Me.chkInitCarrier.Text = "Carrier && Drift"
        Me.chkInitCarrier.UseVisualStyleBackColor = True
        Me.chkOutputPower.AutoSize = True
        Me.chkOutputPower.Enabled = False
        Me.chkOutputPower.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOutputPower.Location = New System.Drawing.Point(9, 19)
        Me.chkOutputPower.Name = "chkOutputPower"
        Me.chkOutputPower.Size = New System.Drawing.Size(93, 17)
        Me.chkOutputPower.TabIndex = 0
        Me.chkOutputPower.Text = "Output Power"
        Me.chkOutputPower.UseVisualStyleBackColor = True
        Me.optMeasTypeData.AutoSize = True
        Me.optMeasTypeData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMeasTypeData.Location = New System.Drawing.Point(15, 1024)
        Me.optMeasTypeData.Name = "optMeasTypeData"
        Me.optMeasTypeData.Size = New System.Drawing.Size(142, 17)
        Me.optMeasTypeData.TabIndex = 2
        Me.optMeasTypeData.Text = "Data Packet (Host Data)"
        Me.optMeasTypeData.UseVisualStyleBackColor = True
        Me.optMeasTypeData.Visible = False
        Me.optDataPacket.AutoSize = True
        Me.optDataPacket.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDataPacket.Location = New System.Drawing.Point(15, 955)
        Me.optDataPacket.Name = "optDataPacket"
        Me.optDataPacket.Size = New System.Drawing.Size(83, 17)
        Me.optDataPacket.TabIndex = 1
        Me.optDataPacket.Text = "Data Packet"
        Me.optDataPacket.UseVisualStyleBackColor = True
        Me.optDataPacket.Visible = False
        Me.optMeasTypeAdvert.AutoSize = True
        Me.optMeasTypeAdvert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMeasTypeAdvert.Location = New System.Drawing.Point(15, 1046)
        Me.optMeasTypeAdvert.Name = "optMeasTypeAdvert"
        Me.optMeasTypeAdvert.Size = New System.Drawing.Size(127, 17)
        Me.optMeasTypeAdvert.TabIndex = 0
        Me.optMeasTypeAdvert.Text = "Advert Packet (Data)"
        Me.optMeasTypeAdvert.UseVisualStyleBackColor = True
        Me.optMeasTypeAdvert.Visible = False
        Me.GroupBox5.Controls.Add(Me.TX_Ant_Pattern)
        Me.GroupBox5.Controls.Add(Me.Label35)
        Me.GroupBox5.Controls.Add(Me.AntB)
        Me.GroupBox5.Controls.Add(Me.AntA)
        Me.GroupBox5.Controls.Add(Me.txtNoAntenna)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.CTEType)
        Me.GroupBox5.Controls.Add(Me.Label31)
        Me.GroupBox5.Controls.Add(Me.txtCTELength)
        Me.GroupBox5.Controls.Add(Me.groupMeasType)
        Me.GroupBox5.Controls.Add(Me.Label30)
        Me.GroupBox5.Controls.Add(Me.txtPayloadLength)
        Me.GroupBox5.Controls.Add(Me.Label28)
        Me.GroupBox5.Controls.Add(Me.Label29)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.fixedOffsetTextBox)
        Me.GroupBox5.Controls.Add(Me.fixedOffsetLabel)
        Me.GroupBox5.Controls.Add(Me.txtDataPktSyncWord)
        Me.GroupBox5.Controls.Add(Me.txtCapturePeriod)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.cmbPayload)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.cmbTrigger)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.cmbInputPower)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.cmbChannel)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox5.Location = New System.Drawing.Point(1, 92)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(177, 376)
        Me.GroupBox5.TabIndex = 48
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Configuration"
        Me.TX_Ant_Pattern.Enabled = False
        Me.TX_Ant_Pattern.Location = New System.Drawing.Point(93, 348)
        Me.TX_Ant_Pattern.MaxLength = 8
        Me.TX_Ant_Pattern.Name = "TX_Ant_Pattern"
        Me.TX_Ant_Pattern.Size = New System.Drawing.Size(73, 21)
        Me.TX_Ant_Pattern.TabIndex = 81
        Me.TX_Ant_Pattern.Text = "0"
        Me.ToolTip.SetToolTip(Me.TX_Ant_Pattern, "Pattern either 0 or numbers separated by comma for example 2,4,6,8")
        Me.Label35.AutoSize = True
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(2, 351)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(91, 13)
        Me.Label35.TabIndex = 80
        Me.Label35.Text = "Antenna Pattern:"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AntB.AutoSize = True
        Me.AntB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AntB.Location = New System.Drawing.Point(132, 326)
        Me.AntB.Name = "AntB"
        Me.AntB.Size = New System.Drawing.Size(32, 17)
        Me.AntB.TabIndex = 79
        Me.AntB.Text = "B"
        Me.AntB.UseVisualStyleBackColor = True
        Me.AntA.AutoSize = True
        Me.AntA.Checked = True
        Me.AntA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AntA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AntA.Location = New System.Drawing.Point(132, 308)
        Me.AntA.Name = "AntA"
        Me.AntA.Size = New System.Drawing.Size(33, 17)
        Me.AntA.TabIndex = 60
        Me.AntA.Text = "A"
        Me.AntA.UseVisualStyleBackColor = True
        Me.txtNoAntenna.Location = New System.Drawing.Point(95, 315)
        Me.txtNoAntenna.Name = "txtNoAntenna"
        Me.txtNoAntenna.Size = New System.Drawing.Size(30, 21)
        Me.txtNoAntenna.TabIndex = 78
        Me.txtNoAntenna.Text = "2"
        Me.ToolTip.SetToolTip(Me.txtNoAntenna, "Number of Antenna: 2 to 75")
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(20, 318)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 77
        Me.Label2.Text = "No. Antenna:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTEType.FormattingEnabled = True
        Me.CTEType.Items.AddRange(New Object() {"AoA", "AoD1", "AoD2"})
        Me.CTEType.Location = New System.Drawing.Point(93, 281)
        Me.CTEType.Name = "CTEType"
        Me.CTEType.Size = New System.Drawing.Size(68, 21)
        Me.CTEType.TabIndex = 75
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(34, 287)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(57, 13)
        Me.Label31.TabIndex = 76
        Me.Label31.Text = "CTE Type:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.txtCTELength.Location = New System.Drawing.Point(92, 253)
        Me.txtCTELength.Name = "txtCTELength"
        Me.txtCTELength.Size = New System.Drawing.Size(33, 21)
        Me.txtCTELength.TabIndex = 73
        Me.txtCTELength.Text = "20"
        Me.ToolTip.SetToolTip(Me.txtCTELength, "CTE Length : 2 to 20")
        Me.groupMeasType.Location = New System.Drawing.Point(175, 0)
        Me.groupMeasType.Name = "groupMeasType"
        Me.groupMeasType.Size = New System.Drawing.Size(170, 96)
        Me.groupMeasType.TabIndex = 18
        Me.groupMeasType.TabStop = False
        Me.groupMeasType.Text = "Measurement Type"
        Me.groupMeasType.Visible = False
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(24, 256)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(66, 13)
        Me.Label30.TabIndex = 72
        Me.Label30.Text = "CTE Length:"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.txtPayloadLength.Location = New System.Drawing.Point(92, 224)
        Me.txtPayloadLength.Name = "txtPayloadLength"
        Me.txtPayloadLength.Size = New System.Drawing.Size(33, 21)
        Me.txtPayloadLength.TabIndex = 49
        Me.txtPayloadLength.Text = "37"
        Me.ToolTip.SetToolTip(Me.txtPayloadLength, "Payload Length : 2 to 255 bytes")
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(131, 229)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(34, 13)
        Me.Label28.TabIndex = 50
        Me.Label28.Text = "bytes"
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(5, 227)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(85, 13)
        Me.Label29.TabIndex = 48
        Me.Label29.Text = "Payload Length:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(146, 93)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(19, 13)
        Me.Label15.TabIndex = 47
        Me.Label15.Text = "dB"
        Me.fixedOffsetTextBox.Location = New System.Drawing.Point(93, 87)
        Me.fixedOffsetTextBox.Name = "fixedOffsetTextBox"
        Me.fixedOffsetTextBox.Size = New System.Drawing.Size(47, 21)
        Me.fixedOffsetTextBox.TabIndex = 46
        Me.fixedOffsetTextBox.Text = "0.0"
        Me.ToolTip.SetToolTip(Me.fixedOffsetTextBox, "Valid Offset Range : 0.0 to -40.0 dB")
        Me.fixedOffsetLabel.AutoSize = True
        Me.fixedOffsetLabel.ForeColor = System.Drawing.Color.Black
        Me.fixedOffsetLabel.Location = New System.Drawing.Point(21, 93)
        Me.fixedOffsetLabel.Name = "fixedOffsetLabel"
        Me.fixedOffsetLabel.Size = New System.Drawing.Size(71, 13)
        Me.fixedOffsetLabel.TabIndex = 45
        Me.fixedOffsetLabel.Text = "Fixed Offset:"
        Me.txtDataPktSyncWord.Enabled = False
        Me.txtDataPktSyncWord.Location = New System.Drawing.Point(93, 172)
        Me.txtDataPktSyncWord.MaxLength = 8
        Me.txtDataPktSyncWord.Name = "txtDataPktSyncWord"
        Me.txtDataPktSyncWord.Size = New System.Drawing.Size(73, 21)
        Me.txtDataPktSyncWord.TabIndex = 34
        Me.txtDataPktSyncWord.Text = "71764129"
        Me.ToolTip.SetToolTip(Me.txtDataPktSyncWord, "Must be 8 characters in length. Default 71764129")
        Me.txtCapturePeriod.Location = New System.Drawing.Point(92, 141)
        Me.txtCapturePeriod.Name = "txtCapturePeriod"
        Me.txtCapturePeriod.Size = New System.Drawing.Size(51, 21)
        Me.txtCapturePeriod.TabIndex = 35
        Me.txtCapturePeriod.Text = "0.500"
        Me.ToolTip.SetToolTip(Me.txtCapturePeriod, resources.GetString("txtCapturePeriod.ToolTip"))
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(145, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 13)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "ms"
        Me.cmbPayload.FormattingEnabled = True
        Me.cmbPayload.Items.AddRange(New Object() {"10101010", "11110000", "PRBS9", "ZEROS", "ONES"})
        Me.cmbPayload.Location = New System.Drawing.Point(93, 198)
        Me.cmbPayload.Name = "cmbPayload"
        Me.cmbPayload.Size = New System.Drawing.Size(73, 21)
        Me.cmbPayload.TabIndex = 25
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(38, 201)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Payload:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(10, 175)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Sync Word: 0x"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(5, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Capture Period:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmbTrigger.Enabled = False
        Me.cmbTrigger.FormattingEnabled = True
        Me.cmbTrigger.Items.AddRange(New Object() {"Free Run", "Internal RF", "External BNC Input"})
        Me.cmbTrigger.Location = New System.Drawing.Point(53, 114)
        Me.cmbTrigger.Name = "cmbTrigger"
        Me.cmbTrigger.Size = New System.Drawing.Size(112, 21)
        Me.cmbTrigger.TabIndex = 22
        Me.ToolTip.SetToolTip(Me.cmbTrigger, "For RF Measurement results trigger must be set to Internal RF." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " If External " &
        "BNC or Free Run is selected only graphical updates are available.")
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(5, 117)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Trigger:"
        Me.cmbInputPower.Enabled = False
        Me.cmbInputPower.FormattingEnabled = True
        Me.cmbInputPower.Items.AddRange(New Object() {"Range 1: +22 to +7 dBm", "Range 2: +9 to -3 dBm", "Range 3: +5 to -7 dBm", "Range 4: -4 to -16 dBm", "Range 5: -12 to -26 dBm", "Range 6: -24 to -35 dBm"})
        Me.cmbInputPower.Location = New System.Drawing.Point(16, 60)
        Me.cmbInputPower.Name = "cmbInputPower"
        Me.cmbInputPower.Size = New System.Drawing.Size(149, 21)
        Me.cmbInputPower.TabIndex = 21
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(12, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "EUT Tx Power:"
        Me.cmbChannel.Enabled = False
        Me.cmbChannel.FormattingEnabled = True
        Me.cmbChannel.Location = New System.Drawing.Point(79, 17)
        Me.cmbChannel.Name = "cmbChannel"
        Me.cmbChannel.Size = New System.Drawing.Size(86, 21)
        Me.cmbChannel.TabIndex = 24
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(14, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Frequency:"
        Me.optAdvertising.AutoSize = True
        Me.optAdvertising.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAdvertising.Location = New System.Drawing.Point(15, 1001)
        Me.optAdvertising.Name = "optAdvertising"
        Me.optAdvertising.Size = New System.Drawing.Size(114, 17)
        Me.optAdvertising.TabIndex = 0
        Me.optAdvertising.Text = "Advertising Packet"
        Me.optAdvertising.UseVisualStyleBackColor = True
        Me.optAdvertising.Visible = False
        Me.GroupBox3.Controls.Add(Me.ULPPacketDetails)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox3.Location = New System.Drawing.Point(6, 581)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(174, 53)
        Me.GroupBox3.TabIndex = 42
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Packet Details"
        Me.ULPPacketDetails.ForeColor = System.Drawing.Color.Black
        Me.ULPPacketDetails.Location = New System.Drawing.Point(8, 20)
        Me.ULPPacketDetails.Name = "ULPPacketDetails"
        Me.ULPPacketDetails.Size = New System.Drawing.Size(155, 25)
        Me.ULPPacketDetails.TabIndex = 0
        Me.ULPPacketDetails.Text = "Show Packet Details"
        Me.ToolTip.SetToolTip(Me.ULPPacketDetails, "Select to display the packet contents for triggered captures")
        Me.ULPPacketDetails.UseVisualStyleBackColor = True
        Me.groupHCITxCmds.Controls.Add(Me.chkPacketContents)
        Me.groupHCITxCmds.Controls.Add(Me.cmdTxTestEnd)
        Me.groupHCITxCmds.Controls.Add(Me.cmdTxTest)
        Me.groupHCITxCmds.ForeColor = System.Drawing.Color.Blue
        Me.groupHCITxCmds.Location = New System.Drawing.Point(8, 809)
        Me.groupHCITxCmds.Name = "groupHCITxCmds"
        Me.groupHCITxCmds.Size = New System.Drawing.Size(172, 84)
        Me.groupHCITxCmds.TabIndex = 41
        Me.groupHCITxCmds.TabStop = False
        Me.groupHCITxCmds.Text = "BLE Test Commands"
        Me.chkPacketContents.AutoSize = True
        Me.chkPacketContents.Location = New System.Drawing.Point(17, 112)
        Me.chkPacketContents.Name = "chkPacketContents"
        Me.chkPacketContents.Size = New System.Drawing.Size(118, 17)
        Me.chkPacketContents.TabIndex = 42
        Me.chkPacketContents.TabStop = False
        Me.chkPacketContents.Text = "View Packet Details"
        Me.ToolTip.SetToolTip(Me.chkPacketContents, "Packet contents is only shown for triggered captures")
        Me.chkPacketContents.UseVisualStyleBackColor = True
        Me.chkPacketContents.Visible = False
        Me.cmdTxTestEnd.ForeColor = System.Drawing.Color.Black
        Me.cmdTxTestEnd.Location = New System.Drawing.Point(6, 50)
        Me.cmdTxTestEnd.Name = "cmdTxTestEnd"
        Me.cmdTxTestEnd.Size = New System.Drawing.Size(157, 25)
        Me.cmdTxTestEnd.TabIndex = 2
        Me.cmdTxTestEnd.Text = "Test End"
        Me.cmdTxTestEnd.UseVisualStyleBackColor = True
        Me.cmdTxTest.ForeColor = System.Drawing.Color.Black
        Me.cmdTxTest.Location = New System.Drawing.Point(6, 19)
        Me.cmdTxTest.Name = "cmdTxTest"
        Me.cmdTxTest.Size = New System.Drawing.Size(157, 25)
        Me.cmdTxTest.TabIndex = 0
        Me.cmdTxTest.Text = "Tx Test"
        Me.cmdTxTest.UseVisualStyleBackColor = True
        Me.cmdContMeas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdContMeas.Image = CType(resources.GetObject("cmdContMeas.Image"), System.Drawing.Image)
        Me.cmdContMeas.Location = New System.Drawing.Point(64, 635)
        Me.cmdContMeas.Name = "cmdContMeas"
        Me.cmdContMeas.Size = New System.Drawing.Size(50, 29)
        Me.cmdContMeas.TabIndex = 40
        Me.ToolTip.SetToolTip(Me.cmdContMeas, "Run Continuous")
        Me.cmdContMeas.UseVisualStyleBackColor = True
        Me.cmdAbortMeasurement.Enabled = False
        Me.cmdAbortMeasurement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAbortMeasurement.Image = CType(resources.GetObject("cmdAbortMeasurement.Image"), System.Drawing.Image)
        Me.cmdAbortMeasurement.Location = New System.Drawing.Point(116, 635)
        Me.cmdAbortMeasurement.Name = "cmdAbortMeasurement"
        Me.cmdAbortMeasurement.Size = New System.Drawing.Size(50, 29)
        Me.cmdAbortMeasurement.TabIndex = 39
        Me.ToolTip.SetToolTip(Me.cmdAbortMeasurement, "Stop")
        Me.cmdAbortMeasurement.UseVisualStyleBackColor = True
        Me.cmdCaptureOnce.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCaptureOnce.Image = CType(resources.GetObject("cmdCaptureOnce.Image"), System.Drawing.Image)
        Me.cmdCaptureOnce.Location = New System.Drawing.Point(12, 635)
        Me.cmdCaptureOnce.Name = "cmdCaptureOnce"
        Me.cmdCaptureOnce.Size = New System.Drawing.Size(50, 29)
        Me.cmdCaptureOnce.TabIndex = 38
        Me.ToolTip.SetToolTip(Me.cmdCaptureOnce, "Run Once")
        Me.cmdCaptureOnce.UseVisualStyleBackColor = True
        Me.OutputContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OutputContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OutputContainer.Location = New System.Drawing.Point(0, 0)
        Me.OutputContainer.Margin = New System.Windows.Forms.Padding(2)
        Me.OutputContainer.Name = "OutputContainer"
        '
        'OutputContainer.Panel1
        '
        Me.OutputContainer.Panel1.AutoScroll = True
        Me.OutputContainer.Panel1.Controls.Add(Me.rtb)
        '
        'OutputContainer.Panel2
        '
        Me.OutputContainer.Panel2.Controls.Add(Me.GraphsContainer)
        Me.OutputContainer.Size = New System.Drawing.Size(872, 755)
        Me.OutputContainer.SplitterDistance = 169
        Me.OutputContainer.SplitterWidth = 3
        Me.OutputContainer.TabIndex = 1
        Me.rtb.BackColor = System.Drawing.Color.Ivory
        Me.rtb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtb.Font = New System.Drawing.Font("Tahoma", 7.5!)
        Me.rtb.Location = New System.Drawing.Point(0, 0)
        Me.rtb.Margin = New System.Windows.Forms.Padding(2)
        Me.rtb.Name = "rtb"
        Me.rtb.ReadOnly = True
        Me.rtb.ShowSelectionMargin = True
        Me.rtb.Size = New System.Drawing.Size(165, 751)
        Me.rtb.TabIndex = 2
        Me.rtb.Text = ""
        Me.GraphsContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GraphsContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GraphsContainer.Location = New System.Drawing.Point(0, 0)
        Me.GraphsContainer.Margin = New System.Windows.Forms.Padding(2)
        Me.GraphsContainer.Name = "GraphsContainer"
        Me.GraphsContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'GraphsContainer.Panel1
        '
        Me.GraphsContainer.Panel1.BackColor = System.Drawing.Color.Ivory
        Me.GraphsContainer.Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'GraphsContainer.Panel2
        '
        Me.GraphsContainer.Panel2.BackColor = System.Drawing.Color.Ivory
        Me.GraphsContainer.Panel2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GraphsContainer.Size = New System.Drawing.Size(700, 755)
        Me.GraphsContainer.SplitterDistance = 355
        Me.GraphsContainer.SplitterWidth = 3
        Me.GraphsContainer.TabIndex = 1
        Me.tabRxTests.AutoScroll = True
        Me.tabRxTests.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabRxTests.Controls.Add(Me.RxTestsContainer)
        Me.tabRxTests.Location = New System.Drawing.Point(4, 22)
        Me.tabRxTests.Margin = New System.Windows.Forms.Padding(2)
        Me.tabRxTests.Name = "tabRxTests"
        Me.tabRxTests.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRxTests.Size = New System.Drawing.Size(1064, 759)
        Me.tabRxTests.TabIndex = 3
        Me.tabRxTests.Text = "Rx Testing"
        Me.tabRxTests.UseVisualStyleBackColor = True
        Me.RxTestsContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RxTestsContainer.Dock = System.Windows.Forms.DockStyle.Fill
    End Sub

End Class
