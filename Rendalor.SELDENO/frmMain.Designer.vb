Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.menuSaveCapData = New System.Windows.Forms.ToolStripMenuItem
        Me.menuLoadCapData = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.LogCaptureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BluetoothLowEnergyMeasurementSoftwareManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ULPPacketToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Create10101010RefPacket = New System.Windows.Forms.ToolStripMenuItem
        Me.Create11110000RefPacket = New System.Windows.Forms.ToolStripMenuItem
        Me.CreatePRBS9RefPacket = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateAdvertisingConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AdvertisenonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScanRequestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScanResponseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConnectionRequestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.DataPacketToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ControlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChannelMapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TerminateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SecEmptyRequestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SecEmptyResponseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SecEmptySetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnknownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveIQSamplesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Generate3700WaveformFile = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewULPPacketToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.tabcontrol = New System.Windows.Forms.TabControl
        Me.tabGPIB = New System.Windows.Forms.TabPage
        Me.GPIBContainer = New System.Windows.Forms.SplitContainer
        Me.HCI_4 = New System.Windows.Forms.RadioButton
        Me.HCI_3 = New System.Windows.Forms.RadioButton
        Me.GroupGPIBSend = New System.Windows.Forms.GroupBox
        Me.lblresult = New System.Windows.Forms.TextBox
        Me.cmdSend = New System.Windows.Forms.Button
        Me.txtCmd = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.BT5_1NewCTRL = New System.Windows.Forms.RadioButton
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.BT5NewCTRL = New System.Windows.Forms.RadioButton
        Me.BT5LegacyCTRL = New System.Windows.Forms.RadioButton
        Me.RadioUSBADAPTOR_2_Wire = New System.Windows.Forms.RadioButton
        Me.cmbHandshaking = New System.Windows.Forms.ComboBox
        Me.handshaking_txt_title = New System.Windows.Forms.Label
        Me.cmbUSBPort = New System.Windows.Forms.ComboBox
        Me.USBPort_txt_title = New System.Windows.Forms.Label
        Me.RadioUSBADAPTOR = New System.Windows.Forms.RadioButton
        Me.radioBLE2Wire = New System.Windows.Forms.RadioButton
        Me.optNoHCIControl = New System.Windows.Forms.RadioButton
        Me.cmbBaudRate = New System.Windows.Forms.ComboBox
        Me.baudrate_txt_title = New System.Windows.Forms.Label
        Me.radioRS232 = New System.Windows.Forms.RadioButton
        Me.radioUSB = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtGPIBInfo = New System.Windows.Forms.TextBox
        Me.txtGPIBAddr = New System.Windows.Forms.TextBox
        Me.cmdGPIBConnect = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.tabTxTests = New System.Windows.Forms.TabPage
        Me.groupPacketType = New System.Windows.Forms.GroupBox
        Me.GroupCRCInit = New System.Windows.Forms.GroupBox
        Me.txtCRCInit = New System.Windows.Forms.TextBox
        Me.MainContainer = New System.Windows.Forms.SplitContainer
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.CTE_2_Radio_TX = New System.Windows.Forms.RadioButton
        Me.CTE_Radio_TX = New System.Windows.Forms.RadioButton
        Me.BLR_8_Radio_TX = New System.Windows.Forms.RadioButton
        Me.BLR_2_Radio_TX = New System.Windows.Forms.RadioButton
        Me.LE_2_Radio_TX = New System.Windows.Forms.RadioButton
        Me.LE_1_Radio_TX = New System.Windows.Forms.RadioButton
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.optCTE = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkStopOnPowerStab = New System.Windows.Forms.CheckBox
        Me.MT8852B_26_VSG = New System.Windows.Forms.CheckBox
        Me.Max_TX_Length = New System.Windows.Forms.CheckBox
        Me.txtTotalPackets = New System.Windows.Forms.TextBox
        Me.chkStopOnModIndex = New System.Windows.Forms.CheckBox
        Me.chkStopOnCarrierDrift = New System.Windows.Forms.CheckBox
        Me.chkStopOnOutputPower = New System.Windows.Forms.CheckBox
        Me.chkStopOnCRCError = New System.Windows.Forms.CheckBox
        Me.saveTXresults = New System.Windows.Forms.Button
        Me.optRefPacket = New System.Windows.Forms.RadioButton
        Me.optMeasTypePacket = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.chkPowerStability = New System.Windows.Forms.CheckBox
        Me.LE_Stable_TX = New System.Windows.Forms.CheckBox
        Me.chkModulation = New System.Windows.Forms.CheckBox
        Me.LE_Standard_TX = New System.Windows.Forms.CheckBox
        Me.chkInitCarrier = New System.Windows.Forms.CheckBox
        Me.chkOutputPower = New System.Windows.Forms.CheckBox
        Me.optMeasTypeData = New System.Windows.Forms.RadioButton
        Me.optDataPacket = New System.Windows.Forms.RadioButton
        Me.optMeasTypeAdvert = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.TX_Ant_Pattern = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.AntB = New System.Windows.Forms.CheckBox
        Me.AntA = New System.Windows.Forms.CheckBox
        Me.txtNoAntenna = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CTEType = New System.Windows.Forms.ComboBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtCTELength = New System.Windows.Forms.TextBox
        Me.groupMeasType = New System.Windows.Forms.GroupBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtPayloadLength = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.fixedOffsetTextBox = New System.Windows.Forms.TextBox
        Me.fixedOffsetLabel = New System.Windows.Forms.Label
        Me.txtDataPktSyncWord = New System.Windows.Forms.TextBox
        Me.txtCapturePeriod = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbPayload = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbTrigger = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbInputPower = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbChannel = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.optAdvertising = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ULPPacketDetails = New System.Windows.Forms.Button
        Me.groupHCITxCmds = New System.Windows.Forms.GroupBox
        Me.chkPacketContents = New System.Windows.Forms.CheckBox
        Me.cmdTxTestEnd = New System.Windows.Forms.Button
        Me.cmdTxTest = New System.Windows.Forms.Button
        Me.cmdContMeas = New System.Windows.Forms.Button
        Me.cmdAbortMeasurement = New System.Windows.Forms.Button
        Me.cmdCaptureOnce = New System.Windows.Forms.Button
        Me.OutputContainer = New System.Windows.Forms.SplitContainer
        Me.rtb = New System.Windows.Forms.RichTextBox
        Me.GraphsContainer = New System.Windows.Forms.SplitContainer
        Me.tabRxTests = New System.Windows.Forms.TabPage
        Me.RxTestsContainer = New System.Windows.Forms.SplitContainer
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.LE_2_Radio_RX = New System.Windows.Forms.RadioButton
        Me.LE_1_Radio_RX = New System.Windows.Forms.RadioButton
        Me.BLR_2_Radio_RX = New System.Windows.Forms.RadioButton
        Me.BLR_8_Radio_RX = New System.Windows.Forms.RadioButton
        Me.CTE_Radio_RX = New System.Windows.Forms.RadioButton
        Me.CTE_2_Radio_RX = New System.Windows.Forms.RadioButton
        Me.GroupHCIRxCmds = New System.Windows.Forms.GroupBox
        Me.cmdRxTestEnd = New System.Windows.Forms.Button
        Me.cmdRxTest = New System.Windows.Forms.Button
        Me.cmdRunRxCont = New System.Windows.Forms.Button
        Me.cmdStopRxTest = New System.Windows.Forms.Button
        Me.cmdRunRxOnce = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.CTE_Slot2_CheckBox = New System.Windows.Forms.CheckBox
        Me.CTE_Slot1_CheckBox = New System.Windows.Forms.CheckBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.RX_Ant_Pattern = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.AntBRx = New System.Windows.Forms.CheckBox
        Me.AntARX = New System.Windows.Forms.CheckBox
        Me.txtNoAntennaRX = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.CTETypeRX = New System.Windows.Forms.ComboBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtCTELengthRX = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.LE_Stable_RX = New System.Windows.Forms.CheckBox
        Me.LE_Standard_RX = New System.Windows.Forms.CheckBox
        Me.rx_length_txt = New System.Windows.Forms.Label
        Me.rx_payload_length = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.RxTestOffsetTextBox = New System.Windows.Forms.TextBox
        Me.AlternateCRCCheckBox = New System.Windows.Forms.CheckBox
        Me.Syncword_Label = New System.Windows.Forms.Label
        Me.PowerLevelLabel = New System.Windows.Forms.Label
        Me.dirtyCheckBox = New System.Windows.Forms.CheckBox
        Me.Frames_Label = New System.Windows.Forms.Label
        Me.Num_Frames = New System.Windows.Forms.TextBox
        Me.cmbChannelRxTests = New System.Windows.Forms.ComboBox
        Me.PowerLevelUnitLabel = New System.Windows.Forms.Label
        Me.PowerLevel = New System.Windows.Forms.TextBox
        Me.SpacingUnitLabel = New System.Windows.Forms.Label
        Me.Syncword = New System.Windows.Forms.TextBox
        Me.SpacingLabel = New System.Windows.Forms.Label
        Me.Pattern = New System.Windows.Forms.ComboBox
        Me.Pattern_Label = New System.Windows.Forms.Label
        Me.Channel_Label = New System.Windows.Forms.Label
        Me.Spacing = New System.Windows.Forms.TextBox
        Me.lblRxTestInfo = New System.Windows.Forms.Label
        Me.tabScript = New System.Windows.Forms.TabPage
        Me.ScriptContainer = New System.Windows.Forms.SplitContainer
        Me.CTE_1_Radio_Script = New System.Windows.Forms.RadioButton
        Me.CTE_2_Radio_Script = New System.Windows.Forms.RadioButton
        Me.BLR_8_Radio_Script = New System.Windows.Forms.RadioButton
        Me.BLR_2_Radio_Script = New System.Windows.Forms.RadioButton
        Me.LE_2_Radio_Script = New System.Windows.Forms.RadioButton
        Me.LE_1_Radio_Script = New System.Windows.Forms.RadioButton
        Me.LE_Stable_Script = New System.Windows.Forms.CheckBox
        Me.LE_Standard_Script = New System.Windows.Forms.CheckBox
        Me.cmdPrintReport = New System.Windows.Forms.Button
        Me.cmdSaveReport = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.cmbRange = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmdAbortScriptTestRun = New System.Windows.Forms.Button
        Me.cmdRun = New System.Windows.Forms.Button
        Me.MT8852B_View = New System.Windows.Forms.TreeView
        Me.wb = New System.Windows.Forms.WebBrowser
        Me.TabSearch = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.PadModeGroupBox = New System.Windows.Forms.GroupBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.PAD_Mode_ComboBox = New System.Windows.Forms.ComboBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.Label64 = New System.Windows.Forms.Label
        Me.PAD_Mode_Offset = New System.Windows.Forms.TextBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.SaveSensData = New System.Windows.Forms.Button
        Me.stopsens_search = New System.Windows.Forms.Button
        Me.runsens_search = New System.Windows.Forms.Button
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.CTEStopDelayUnit = New System.Windows.Forms.Label
        Me.txtCTELengthSens = New System.Windows.Forms.TextBox
        Me.CTEStartDelayUnit = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.CTEStopDelay = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.CTEStopDelayLabel = New System.Windows.Forms.Label
        Me.cmbChannelSensTests = New System.Windows.Forms.ComboBox
        Me.CTEStartDelay = New System.Windows.Forms.TextBox
        Me.CTEStartDelayLabel = New System.Windows.Forms.Label
        Me.CTETypeSens = New System.Windows.Forms.ComboBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.CTE_Slot2_CheckBox_Sens = New System.Windows.Forms.CheckBox
        Me.CTE_Slot1_CheckBox_Sens = New System.Windows.Forms.CheckBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Sens_Ant_Pattern = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.AntBSens = New System.Windows.Forms.CheckBox
        Me.AntASens = New System.Windows.Forms.CheckBox
        Me.txtNoAntennaSens = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.CTE_Radio_Sens = New System.Windows.Forms.RadioButton
        Me.CTE2_Radio_Sens = New System.Windows.Forms.RadioButton
        Me.LE_Stable_Sens = New System.Windows.Forms.CheckBox
        Me.LE_Standard_Sens = New System.Windows.Forms.CheckBox
        Me.BLR_8_Radio_Sens = New System.Windows.Forms.RadioButton
        Me.length_txt = New System.Windows.Forms.Label
        Me.BLR_2_Radio_Sens = New System.Windows.Forms.RadioButton
        Me.payload_length = New System.Windows.Forms.TextBox
        Me.LE_2_Radio_Sens = New System.Windows.Forms.RadioButton
        Me.Label20 = New System.Windows.Forms.Label
        Me.LE_1_Radio_Sens = New System.Windows.Forms.RadioButton
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.SensSearchOffsetTextBox = New System.Windows.Forms.TextBox
        Me.DirtyTX = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.perlimit = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.stepsize = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.stoppwr = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.senspkts = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.startpwr = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.pwrvsper_text_box = New System.Windows.Forms.RichTextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.cmsScripts = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuitemDefaultAllScripts = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadALLScriptsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveALLScriptsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsConfigTestCase = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuSelectTestCase = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.menuitemConfigTestCase = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemDefaultTestCase = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.menuitemLoadTestCase = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.SingleRunToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsScript = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuSelectScript = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.menuitemConfigureScript = New System.Windows.Forms.ToolStripMenuItem
        Me.menuitemDefaultScript = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.menuitemLoadScript = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectRunToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsConfigTestCaseLocked = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuitemViewSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.menuitemSingleRunLockedTestCase = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.tabcontrol.SuspendLayout()
        Me.tabGPIB.SuspendLayout()
        CType(Me.GPIBContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GPIBContainer.Panel1.SuspendLayout()
        Me.GPIBContainer.Panel2.SuspendLayout()
        Me.GPIBContainer.SuspendLayout()
        Me.GroupGPIBSend.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTxTests.SuspendLayout()
        Me.GroupCRCInit.SuspendLayout()
        CType(Me.MainContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainContainer.Panel1.SuspendLayout()
        Me.MainContainer.Panel2.SuspendLayout()
        Me.MainContainer.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.groupHCITxCmds.SuspendLayout()
        CType(Me.OutputContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OutputContainer.Panel1.SuspendLayout()
        Me.OutputContainer.Panel2.SuspendLayout()
        Me.OutputContainer.SuspendLayout()
        CType(Me.GraphsContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GraphsContainer.SuspendLayout()
        Me.tabRxTests.SuspendLayout()
        CType(Me.RxTestsContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RxTestsContainer.Panel1.SuspendLayout()
        Me.RxTestsContainer.Panel2.SuspendLayout()
        Me.RxTestsContainer.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupHCIRxCmds.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.tabScript.SuspendLayout()
        CType(Me.ScriptContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScriptContainer.Panel1.SuspendLayout()
        Me.ScriptContainer.Panel2.SuspendLayout()
        Me.ScriptContainer.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabSearch.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.PadModeGroupBox.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.cmsScripts.SuspendLayout()
        Me.cmsConfigTestCase.SuspendLayout()
        Me.cmsScript.SuspendLayout()
        Me.cmsConfigTestCaseLocked.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.HelpToolStripMenuItem, Me.ULPPacketToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1072, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuSaveCapData, Me.menuLoadCapData, Me.ToolStripSeparator5, Me.ToolStripSeparator6, Me.LogCaptureToolStripMenuItem, Me.ToolStripSeparator14, Me.ToolStripMenuItem6, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Size = New System.Drawing.Size(37, 20)
        Me.menuFile.Text = "File"
        '
        'menuSaveCapData
        '
        Me.menuSaveCapData.Enabled = False
        Me.menuSaveCapData.Name = "menuSaveCapData"
        Me.menuSaveCapData.Size = New System.Drawing.Size(251, 22)
        Me.menuSaveCapData.Text = "Save Tx Captured Data..."
        Me.menuSaveCapData.ToolTipText = "Saves captured Frequency and Power Profile graphs from Tx Testing to a CSV file."
        '
        'menuLoadCapData
        '
        Me.menuLoadCapData.Enabled = False
        Me.menuLoadCapData.Name = "menuLoadCapData"
        Me.menuLoadCapData.Size = New System.Drawing.Size(251, 22)
        Me.menuLoadCapData.Text = "Load Tx Captured Data..."
        Me.menuLoadCapData.ToolTipText = "Loads previously saved Frequency and Power Profile graphs"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(248, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(248, 6)
        '
        'LogCaptureToolStripMenuItem
        '
        Me.LogCaptureToolStripMenuItem.Name = "LogCaptureToolStripMenuItem"
        Me.LogCaptureToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.LogCaptureToolStripMenuItem.Text = "Log Capture"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(248, 6)
        Me.ToolStripSeparator14.Visible = False
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(251, 22)
        Me.ToolStripMenuItem6.Text = "Upload Captured Data to MG3700"
        Me.ToolStripMenuItem6.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(248, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BluetoothLowEnergyMeasurementSoftwareManualToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'BluetoothLowEnergyMeasurementSoftwareManualToolStripMenuItem
        '
        Me.BluetoothLowEnergyMeasurementSoftwareManualToolStripMenuItem.Name = "BluetoothLowEnergyMeasurementSoftwareManualToolStripMenuItem"
        Me.BluetoothLowEnergyMeasurementSoftwareManualToolStripMenuItem.Size = New System.Drawing.Size(364, 22)
        Me.BluetoothLowEnergyMeasurementSoftwareManualToolStripMenuItem.Text = "Bluetooth low energy Measurement Software Manual..."
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(364, 22)
        Me.AboutToolStripMenuItem.Text = "About Bluetooth low energy Measurement Software..."
        '
        'ULPPacketToolStripMenuItem
        '
        Me.ULPPacketToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Create10101010RefPacket, Me.Create11110000RefPacket, Me.CreatePRBS9RefPacket, Me.ToolStripSeparator3, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripSeparator2, Me.SaveIQSamplesToolStripMenuItem, Me.Generate3700WaveformFile, Me.ViewULPPacketToolStripMenuItem})
        Me.ULPPacketToolStripMenuItem.Name = "ULPPacketToolStripMenuItem"
        Me.ULPPacketToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.ULPPacketToolStripMenuItem.Text = "Packet"
        Me.ULPPacketToolStripMenuItem.Visible = False
        '
        'Create10101010RefPacket
        '
        Me.Create10101010RefPacket.Name = "Create10101010RefPacket"
        Me.Create10101010RefPacket.Size = New System.Drawing.Size(246, 22)
        Me.Create10101010RefPacket.Text = "Create 10101010 Reference"
        '
        'Create11110000RefPacket
        '
        Me.Create11110000RefPacket.Name = "Create11110000RefPacket"
        Me.Create11110000RefPacket.Size = New System.Drawing.Size(246, 22)
        Me.Create11110000RefPacket.Text = "Create 11110000 Reference"
        '
        'CreatePRBS9RefPacket
        '
        Me.CreatePRBS9RefPacket.Name = "CreatePRBS9RefPacket"
        Me.CreatePRBS9RefPacket.Size = New System.Drawing.Size(246, 22)
        Me.CreatePRBS9RefPacket.Text = "Create PRBS 9 Reference"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(243, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateAdvertisingConnectToolStripMenuItem, Me.AdvertisenonToolStripMenuItem, Me.ScanRequestToolStripMenuItem, Me.ScanResponseToolStripMenuItem, Me.ConnectionRequestToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(246, 22)
        Me.ToolStripMenuItem1.Text = "Create Advertinsing Packet"
        '
        'CreateAdvertisingConnectToolStripMenuItem
        '
        Me.CreateAdvertisingConnectToolStripMenuItem.Name = "CreateAdvertisingConnectToolStripMenuItem"
        Me.CreateAdvertisingConnectToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.CreateAdvertisingConnectToolStripMenuItem.Text = "Advertise"
        '
        'AdvertisenonToolStripMenuItem
        '
        Me.AdvertisenonToolStripMenuItem.Name = "AdvertisenonToolStripMenuItem"
        Me.AdvertisenonToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.AdvertisenonToolStripMenuItem.Text = "Advertise (non)"
        '
        'ScanRequestToolStripMenuItem
        '
        Me.ScanRequestToolStripMenuItem.Name = "ScanRequestToolStripMenuItem"
        Me.ScanRequestToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ScanRequestToolStripMenuItem.Text = "Scan Request"
        '
        'ScanResponseToolStripMenuItem
        '
        Me.ScanResponseToolStripMenuItem.Name = "ScanResponseToolStripMenuItem"
        Me.ScanResponseToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ScanResponseToolStripMenuItem.Text = "Scan Response"
        '
        'ConnectionRequestToolStripMenuItem
        '
        Me.ConnectionRequestToolStripMenuItem.Name = "ConnectionRequestToolStripMenuItem"
        Me.ConnectionRequestToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ConnectionRequestToolStripMenuItem.Text = "Connection Request"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataPacketToolStripMenuItem, Me.ToolStripSeparator4, Me.ControlToolStripMenuItem, Me.ChannelMapToolStripMenuItem, Me.TerminateToolStripMenuItem, Me.SecEmptyRequestToolStripMenuItem, Me.SecEmptyResponseToolStripMenuItem, Me.SecEmptySetupToolStripMenuItem, Me.UnknownToolStripMenuItem})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(246, 22)
        Me.ToolStripMenuItem2.Text = "Create Data Packet"
        '
        'DataPacketToolStripMenuItem
        '
        Me.DataPacketToolStripMenuItem.Name = "DataPacketToolStripMenuItem"
        Me.DataPacketToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.DataPacketToolStripMenuItem.Text = "Data Packet"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(179, 6)
        '
        'ControlToolStripMenuItem
        '
        Me.ControlToolStripMenuItem.Name = "ControlToolStripMenuItem"
        Me.ControlToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ControlToolStripMenuItem.Text = "Connection Update"
        '
        'ChannelMapToolStripMenuItem
        '
        Me.ChannelMapToolStripMenuItem.Name = "ChannelMapToolStripMenuItem"
        Me.ChannelMapToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ChannelMapToolStripMenuItem.Text = "Channel Map"
        '
        'TerminateToolStripMenuItem
        '
        Me.TerminateToolStripMenuItem.Name = "TerminateToolStripMenuItem"
        Me.TerminateToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.TerminateToolStripMenuItem.Text = "Terminate"
        '
        'SecEmptyRequestToolStripMenuItem
        '
        Me.SecEmptyRequestToolStripMenuItem.Name = "SecEmptyRequestToolStripMenuItem"
        Me.SecEmptyRequestToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.SecEmptyRequestToolStripMenuItem.Text = "Sec Empty Request"
        '
        'SecEmptyResponseToolStripMenuItem
        '
        Me.SecEmptyResponseToolStripMenuItem.Name = "SecEmptyResponseToolStripMenuItem"
        Me.SecEmptyResponseToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.SecEmptyResponseToolStripMenuItem.Text = "Sec Empty Response"
        '
        'SecEmptySetupToolStripMenuItem
        '
        Me.SecEmptySetupToolStripMenuItem.Name = "SecEmptySetupToolStripMenuItem"
        Me.SecEmptySetupToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.SecEmptySetupToolStripMenuItem.Text = "Sec Empty Setup"
        '
        'UnknownToolStripMenuItem
        '
        Me.UnknownToolStripMenuItem.Name = "UnknownToolStripMenuItem"
        Me.UnknownToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.UnknownToolStripMenuItem.Text = "Unknown"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(243, 6)
        '
        'SaveIQSamplesToolStripMenuItem
        '
        Me.SaveIQSamplesToolStripMenuItem.Name = "SaveIQSamplesToolStripMenuItem"
        Me.SaveIQSamplesToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.SaveIQSamplesToolStripMenuItem.Text = "Save IQ Data"
        Me.SaveIQSamplesToolStripMenuItem.ToolTipText = "Saves to .txt, .I, .Q and MG3700 .wvd files"
        '
        'Generate3700WaveformFile
        '
        Me.Generate3700WaveformFile.Name = "Generate3700WaveformFile"
        Me.Generate3700WaveformFile.Size = New System.Drawing.Size(246, 22)
        Me.Generate3700WaveformFile.Text = "Generate MG3700 Waveform File"
        Me.Generate3700WaveformFile.ToolTipText = "Generates an MG3700 waveform file from the captured data"
        '
        'ViewULPPacketToolStripMenuItem
        '
        Me.ViewULPPacketToolStripMenuItem.Name = "ViewULPPacketToolStripMenuItem"
        Me.ViewULPPacketToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ViewULPPacketToolStripMenuItem.Text = "View ULP Packet"
        Me.ViewULPPacketToolStripMenuItem.ToolTipText = "Show Frequency Deviation and Power Burst Profile"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 809)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Padding = New System.Windows.Forms.Padding(1, 0, 11, 0)
        Me.StatusStrip.Size = New System.Drawing.Size(1072, 22)
        Me.StatusStrip.TabIndex = 9
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 17)
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Title = "Open Freq & Mag dump file"
        '
        'tabcontrol
        '
        Me.tabcontrol.Controls.Add(Me.tabGPIB)
        Me.tabcontrol.Controls.Add(Me.tabTxTests)
        Me.tabcontrol.Controls.Add(Me.tabRxTests)
        Me.tabcontrol.Controls.Add(Me.tabScript)
        Me.tabcontrol.Controls.Add(Me.TabSearch)
        Me.tabcontrol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabcontrol.Location = New System.Drawing.Point(0, 24)
        Me.tabcontrol.Margin = New System.Windows.Forms.Padding(2)
        Me.tabcontrol.Name = "tabcontrol"
        Me.tabcontrol.SelectedIndex = 0
        Me.tabcontrol.Size = New System.Drawing.Size(1072, 785)
        Me.tabcontrol.TabIndex = 13
        '
        'tabGPIB
        '
        Me.tabGPIB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tabGPIB.Controls.Add(Me.GPIBContainer)
        Me.tabGPIB.Location = New System.Drawing.Point(4, 22)
        Me.tabGPIB.Name = "tabGPIB"
        Me.tabGPIB.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGPIB.Size = New System.Drawing.Size(1064, 759)
        Me.tabGPIB.TabIndex = 2
        Me.tabGPIB.Text = "Connection"
        Me.tabGPIB.UseVisualStyleBackColor = True
        '
        'GPIBContainer
        '
        Me.GPIBContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GPIBContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GPIBContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.GPIBContainer.IsSplitterFixed = True
        Me.GPIBContainer.Location = New System.Drawing.Point(3, 3)
        Me.GPIBContainer.Margin = New System.Windows.Forms.Padding(2)
        Me.GPIBContainer.Name = "GPIBContainer"
        '
        'GPIBContainer.Panel1
        '
        Me.GPIBContainer.Panel1.AutoScroll = True
        Me.GPIBContainer.Panel1.Controls.Add(Me.HCI_4)
        Me.GPIBContainer.Panel1.Controls.Add(Me.HCI_3)
        Me.GPIBContainer.Panel1.Controls.Add(Me.GroupGPIBSend)
        Me.GPIBContainer.Panel1.Controls.Add(Me.GroupBox2)
        Me.GPIBContainer.Panel1.Controls.Add(Me.GroupBox4)
        Me.GPIBContainer.Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'GPIBContainer.Panel2
        '
        Me.GPIBContainer.Panel2.Controls.Add(Me.PictureBox1)
        Me.GPIBContainer.Size = New System.Drawing.Size(1054, 749)
        Me.GPIBContainer.SplitterDistance = 185
        Me.GPIBContainer.SplitterWidth = 3
        Me.GPIBContainer.TabIndex = 18
        '
        'HCI_4
        '
        Me.HCI_4.AutoSize = True
        Me.HCI_4.Enabled = False
        Me.HCI_4.ForeColor = System.Drawing.Color.Black
        Me.HCI_4.Location = New System.Drawing.Point(3, 778)
        Me.HCI_4.Name = "HCI_4"
        Me.HCI_4.Size = New System.Drawing.Size(99, 17)
        Me.HCI_4.TabIndex = 19
        Me.HCI_4.Text = "Shanghai 4 HCI"
        Me.ToolTip.SetToolTip(Me.HCI_4, "Select if you have no HCI Connection to the EUT")
        Me.HCI_4.UseVisualStyleBackColor = True
        Me.HCI_4.Visible = False
        '
        'HCI_3
        '
        Me.HCI_3.AutoSize = True
        Me.HCI_3.Checked = True
        Me.HCI_3.Enabled = False
        Me.HCI_3.ForeColor = System.Drawing.Color.Black
        Me.HCI_3.Location = New System.Drawing.Point(3, 755)
        Me.HCI_3.Name = "HCI_3"
        Me.HCI_3.Size = New System.Drawing.Size(99, 17)
        Me.HCI_3.TabIndex = 18
        Me.HCI_3.TabStop = True
        Me.HCI_3.Text = "Shanghai 3 HCI"
        Me.ToolTip.SetToolTip(Me.HCI_3, "Select if you have no HCI Connection to the EUT")
        Me.HCI_3.UseVisualStyleBackColor = True
        Me.HCI_3.Visible = False
        '
        'GroupGPIBSend
        '
        Me.GroupGPIBSend.Controls.Add(Me.lblresult)
        Me.GroupGPIBSend.Controls.Add(Me.cmdSend)
        Me.GroupGPIBSend.Controls.Add(Me.txtCmd)
        Me.GroupGPIBSend.ForeColor = System.Drawing.Color.Blue
        Me.GroupGPIBSend.Location = New System.Drawing.Point(3, 595)
        Me.GroupGPIBSend.Name = "GroupGPIBSend"
        Me.GroupGPIBSend.Size = New System.Drawing.Size(175, 197)
        Me.GroupGPIBSend.TabIndex = 17
        Me.GroupGPIBSend.TabStop = False
        Me.GroupGPIBSend.Text = "Send GPIB Command"
        '
        'lblresult
        '
        Me.lblresult.BackColor = System.Drawing.Color.White
        Me.lblresult.Location = New System.Drawing.Point(4, 75)
        Me.lblresult.Multiline = True
        Me.lblresult.Name = "lblresult"
        Me.lblresult.ReadOnly = True
        Me.lblresult.Size = New System.Drawing.Size(163, 105)
        Me.lblresult.TabIndex = 0
        '
        'cmdSend
        '
        Me.cmdSend.ForeColor = System.Drawing.Color.Black
        Me.cmdSend.Location = New System.Drawing.Point(4, 44)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(163, 25)
        Me.cmdSend.TabIndex = 1
        Me.cmdSend.Text = "Send"
        Me.cmdSend.UseVisualStyleBackColor = True
        '
        'txtCmd
        '
        Me.txtCmd.Location = New System.Drawing.Point(6, 18)
        Me.txtCmd.Name = "txtCmd"
        Me.txtCmd.Size = New System.Drawing.Size(163, 21)
        Me.txtCmd.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.AutoSize = True
        Me.GroupBox2.Controls.Add(Me.GroupBox10)
        Me.GroupBox2.Controls.Add(Me.RadioUSBADAPTOR_2_Wire)
        Me.GroupBox2.Controls.Add(Me.cmbHandshaking)
        Me.GroupBox2.Controls.Add(Me.handshaking_txt_title)
        Me.GroupBox2.Controls.Add(Me.cmbUSBPort)
        Me.GroupBox2.Controls.Add(Me.USBPort_txt_title)
        Me.GroupBox2.Controls.Add(Me.RadioUSBADAPTOR)
        Me.GroupBox2.Controls.Add(Me.radioBLE2Wire)
        Me.GroupBox2.Controls.Add(Me.optNoHCIControl)
        Me.GroupBox2.Controls.Add(Me.cmbBaudRate)
        Me.GroupBox2.Controls.Add(Me.baudrate_txt_title)
        Me.GroupBox2.Controls.Add(Me.radioRS232)
        Me.GroupBox2.Controls.Add(Me.radioUSB)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox2.Location = New System.Drawing.Point(3, 215)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(201, 397)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "EUT Control"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.BT5_1NewCTRL)
        Me.GroupBox10.Controls.Add(Me.TextBox1)
        Me.GroupBox10.Controls.Add(Me.BT5NewCTRL)
        Me.GroupBox10.Controls.Add(Me.BT5LegacyCTRL)
        Me.GroupBox10.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox10.Location = New System.Drawing.Point(0, 288)
        Me.GroupBox10.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(175, 87)
        Me.GroupBox10.TabIndex = 22
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "EUT Control Format"
        '
        'BT5_1NewCTRL
        '
        Me.BT5_1NewCTRL.AutoSize = True
        Me.BT5_1NewCTRL.Checked = True
        Me.BT5_1NewCTRL.Enabled = False
        Me.BT5_1NewCTRL.ForeColor = System.Drawing.Color.Black
        Me.BT5_1NewCTRL.Location = New System.Drawing.Point(4, 61)
        Me.BT5_1NewCTRL.Margin = New System.Windows.Forms.Padding(2)
        Me.BT5_1NewCTRL.Name = "BT5_1NewCTRL"
        Me.BT5_1NewCTRL.Size = New System.Drawing.Size(168, 17)
        Me.BT5_1NewCTRL.TabIndex = 22
        Me.BT5_1NewCTRL.TabStop = True
        Me.BT5_1NewCTRL.Text = "Bluetooth 4.0/5.0/5.1 Control"
        Me.ToolTip.SetToolTip(Me.BT5_1NewCTRL, "Bluetooth 4.0/5.0/5.1 Control")
        Me.BT5_1NewCTRL.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Location = New System.Drawing.Point(9, 93)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(163, 90)
        Me.TextBox1.TabIndex = 0
        '
        'BT5NewCTRL
        '
        Me.BT5NewCTRL.AutoSize = True
        Me.BT5NewCTRL.Enabled = False
        Me.BT5NewCTRL.ForeColor = System.Drawing.Color.Black
        Me.BT5NewCTRL.Location = New System.Drawing.Point(4, 38)
        Me.BT5NewCTRL.Name = "BT5NewCTRL"
        Me.BT5NewCTRL.Size = New System.Drawing.Size(148, 17)
        Me.BT5NewCTRL.TabIndex = 21
        Me.BT5NewCTRL.Text = "Bluetooth 4.0/5.0 Control"
        Me.ToolTip.SetToolTip(Me.BT5NewCTRL, "Bluetooth 4.0/5.0 Control")
        Me.BT5NewCTRL.UseVisualStyleBackColor = True
        '
        'BT5LegacyCTRL
        '
        Me.BT5LegacyCTRL.AutoSize = True
        Me.BT5LegacyCTRL.Enabled = False
        Me.BT5LegacyCTRL.ForeColor = System.Drawing.Color.Black
        Me.BT5LegacyCTRL.Location = New System.Drawing.Point(4, 15)
        Me.BT5LegacyCTRL.Name = "BT5LegacyCTRL"
        Me.BT5LegacyCTRL.Size = New System.Drawing.Size(128, 17)
        Me.BT5LegacyCTRL.TabIndex = 20
        Me.BT5LegacyCTRL.Text = "Bluetooth 4.0 Control"
        Me.ToolTip.SetToolTip(Me.BT5LegacyCTRL, "Bluetooth 4.0 Control")
        Me.BT5LegacyCTRL.UseVisualStyleBackColor = True
        '
        'RadioUSBADAPTOR_2_Wire
        '
        Me.RadioUSBADAPTOR_2_Wire.AutoSize = True
        Me.RadioUSBADAPTOR_2_Wire.Enabled = False
        Me.RadioUSBADAPTOR_2_Wire.ForeColor = System.Drawing.Color.Black
        Me.RadioUSBADAPTOR_2_Wire.Location = New System.Drawing.Point(6, 134)
        Me.RadioUSBADAPTOR_2_Wire.Name = "RadioUSBADAPTOR_2_Wire"
        Me.RadioUSBADAPTOR_2_Wire.Size = New System.Drawing.Size(121, 17)
        Me.RadioUSBADAPTOR_2_Wire.TabIndex = 15
        Me.RadioUSBADAPTOR_2_Wire.Text = "USB Adaptor 2-Wire"
        Me.ToolTip.SetToolTip(Me.RadioUSBADAPTOR_2_Wire, "Select if you have a USB-2-Wire Adaptor Connection to the EUT")
        Me.RadioUSBADAPTOR_2_Wire.UseVisualStyleBackColor = True
        '
        'cmbHandshaking
        '
        Me.cmbHandshaking.Enabled = False
        Me.cmbHandshaking.FormattingEnabled = True
        Me.cmbHandshaking.Items.AddRange(New Object() {"RTSCTS", "None"})
        Me.cmbHandshaking.Location = New System.Drawing.Point(33, 258)
        Me.cmbHandshaking.Name = "cmbHandshaking"
        Me.cmbHandshaking.Size = New System.Drawing.Size(80, 21)
        Me.cmbHandshaking.TabIndex = 14
        '
        'handshaking_txt_title
        '
        Me.handshaking_txt_title.AutoSize = True
        Me.handshaking_txt_title.ForeColor = System.Drawing.Color.Black
        Me.handshaking_txt_title.Location = New System.Drawing.Point(30, 242)
        Me.handshaking_txt_title.Name = "handshaking_txt_title"
        Me.handshaking_txt_title.Size = New System.Drawing.Size(106, 13)
        Me.handshaking_txt_title.TabIndex = 13
        Me.handshaking_txt_title.Text = "RS232 Handshaking:"
        '
        'cmbUSBPort
        '
        Me.cmbUSBPort.Enabled = False
        Me.cmbUSBPort.FormattingEnabled = True
        Me.cmbUSBPort.Items.AddRange(New Object() {"A", "B", "C", "D"})
        Me.cmbUSBPort.Location = New System.Drawing.Point(31, 215)
        Me.cmbUSBPort.Name = "cmbUSBPort"
        Me.cmbUSBPort.Size = New System.Drawing.Size(80, 21)
        Me.cmbUSBPort.TabIndex = 12
        '
        'USBPort_txt_title
        '
        Me.USBPort_txt_title.AutoSize = True
        Me.USBPort_txt_title.ForeColor = System.Drawing.Color.Black
        Me.USBPort_txt_title.Location = New System.Drawing.Point(28, 199)
        Me.USBPort_txt_title.Name = "USBPort_txt_title"
        Me.USBPort_txt_title.Size = New System.Drawing.Size(95, 13)
        Me.USBPort_txt_title.TabIndex = 11
        Me.USBPort_txt_title.Text = "USB Adaptor Port:"
        '
        'RadioUSBADAPTOR
        '
        Me.RadioUSBADAPTOR.AutoSize = True
        Me.RadioUSBADAPTOR.Enabled = False
        Me.RadioUSBADAPTOR.ForeColor = System.Drawing.Color.Black
        Me.RadioUSBADAPTOR.Location = New System.Drawing.Point(6, 111)
        Me.RadioUSBADAPTOR.Name = "RadioUSBADAPTOR"
        Me.RadioUSBADAPTOR.Size = New System.Drawing.Size(120, 17)
        Me.RadioUSBADAPTOR.TabIndex = 10
        Me.RadioUSBADAPTOR.Text = "USB Adaptor RS232"
        Me.ToolTip.SetToolTip(Me.RadioUSBADAPTOR, "Select if you have a USB-RS232 Adaptor Connection to the EUT")
        Me.RadioUSBADAPTOR.UseVisualStyleBackColor = True
        '
        'radioBLE2Wire
        '
        Me.radioBLE2Wire.AutoSize = True
        Me.radioBLE2Wire.Enabled = False
        Me.radioBLE2Wire.ForeColor = System.Drawing.Color.Black
        Me.radioBLE2Wire.Location = New System.Drawing.Point(6, 42)
        Me.radioBLE2Wire.Name = "radioBLE2Wire"
        Me.radioBLE2Wire.Size = New System.Drawing.Size(125, 17)
        Me.radioBLE2Wire.TabIndex = 9
        Me.radioBLE2Wire.Text = "BLE 2-Wire Interface"
        Me.ToolTip.SetToolTip(Me.radioBLE2Wire, "Select if you have a BLE 2-Wire Connection to the EUT")
        Me.radioBLE2Wire.UseVisualStyleBackColor = True
        '
        'optNoHCIControl
        '
        Me.optNoHCIControl.AutoSize = True
        Me.optNoHCIControl.Enabled = False
        Me.optNoHCIControl.ForeColor = System.Drawing.Color.Black
        Me.optNoHCIControl.Location = New System.Drawing.Point(6, 19)
        Me.optNoHCIControl.Name = "optNoHCIControl"
        Me.optNoHCIControl.Size = New System.Drawing.Size(76, 17)
        Me.optNoHCIControl.TabIndex = 8
        Me.optNoHCIControl.Text = "No Control"
        Me.ToolTip.SetToolTip(Me.optNoHCIControl, "Select if you have no HCI Connection to the EUT")
        Me.optNoHCIControl.UseVisualStyleBackColor = True
        '
        'cmbBaudRate
        '
        Me.cmbBaudRate.Enabled = False
        Me.cmbBaudRate.FormattingEnabled = True
        Me.cmbBaudRate.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200", "230400", "460800"})
        Me.cmbBaudRate.Location = New System.Drawing.Point(31, 175)
        Me.cmbBaudRate.Name = "cmbBaudRate"
        Me.cmbBaudRate.Size = New System.Drawing.Size(80, 21)
        Me.cmbBaudRate.TabIndex = 7
        '
        'baudrate_txt_title
        '
        Me.baudrate_txt_title.AutoSize = True
        Me.baudrate_txt_title.ForeColor = System.Drawing.Color.Black
        Me.baudrate_txt_title.Location = New System.Drawing.Point(28, 159)
        Me.baudrate_txt_title.Name = "baudrate_txt_title"
        Me.baudrate_txt_title.Size = New System.Drawing.Size(131, 13)
        Me.baudrate_txt_title.TabIndex = 6
        Me.baudrate_txt_title.Text = "RS232/2-Wire Baud Rate:"
        '
        'radioRS232
        '
        Me.radioRS232.AutoSize = True
        Me.radioRS232.Enabled = False
        Me.radioRS232.ForeColor = System.Drawing.Color.Black
        Me.radioRS232.Location = New System.Drawing.Point(6, 88)
        Me.radioRS232.Name = "radioRS232"
        Me.radioRS232.Size = New System.Drawing.Size(77, 17)
        Me.radioRS232.TabIndex = 5
        Me.radioRS232.Text = "RS232 HCI"
        Me.ToolTip.SetToolTip(Me.radioRS232, "Select if you have a RS232 Connection to the EUT")
        Me.radioRS232.UseVisualStyleBackColor = True
        '
        'radioUSB
        '
        Me.radioUSB.AutoSize = True
        Me.radioUSB.Enabled = False
        Me.radioUSB.ForeColor = System.Drawing.Color.Black
        Me.radioUSB.Location = New System.Drawing.Point(6, 65)
        Me.radioUSB.Name = "radioUSB"
        Me.radioUSB.Size = New System.Drawing.Size(65, 17)
        Me.radioUSB.TabIndex = 4
        Me.radioUSB.Text = "USB HCI"
        Me.ToolTip.SetToolTip(Me.radioUSB, "Select if you have a USB Connection to the EUT")
        Me.radioUSB.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtGPIBInfo)
        Me.GroupBox4.Controls.Add(Me.txtGPIBAddr)
        Me.GroupBox4.Controls.Add(Me.cmdGPIBConnect)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.ForeColor = System.Drawing.Color.Blue
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
