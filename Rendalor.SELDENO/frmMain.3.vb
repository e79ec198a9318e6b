' Builds the tester's script tree and connects to bench instruments for a form that drives an
' MT8852B Bluetooth tester over GPIB through NI-VISA. The connect button disposes any earlier
' sessions and scans the bus. It keeps the first MT8852B at the typed address and the first
' MG3700A and SMIQ03B found. It then parses the tester's version and option list into shared FW_
' and BT5CTRL flags, and only after that calls CreateScriptView, which reads those flags.
' CreateScriptView queries each of ten scripts and tags every tree node with the script or test
' configuration it stands for. ConfigureCalMode resets the tester, selects script 3 and, through
' SetCalMode, runs the measurement-setting handlers again against the reset tester.
#Region "Imports"

Imports System.Math
Imports System.Threading
Imports System.Collections.Generic
Imports NationalInstruments.VisaNS

Imports Rendalor.SELDENO.Modulators
Imports Rendalor.SELDENO.Modulators.Generic.SX5
Imports Rendalor.SELDENO.Modulators.Bluetooth.SX58
Imports Rendalor.SELDENO.MT8852B
Imports Rendalor.SELDENO.MT8852B.Script
Imports Rendalor.SELDENO.MT8852B.Action
Imports Rendalor.SELDENO.MT8852B.Script.Sequence.ULPMeasurementEntry
Imports Rendalor.SELDENO.MG3700A.eRangeLimit
Imports Rendalor.SELDENO.MG3700A.eMessageType
Imports Rendalor.SELDENO.MG3700A.RemoteControl
Imports SMIQ

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Methods"

#Region "Create the Script View"
    Private Sub CreateScriptView()

        Dim ScriptParentIndex As Integer
        Dim ScriptContextMenu As ContextMenuStrip
        Dim ScriptName As String = Nothing
        Dim EUT As String
        Dim ScriptNumber As Integer

        ' Only when LE_1_Radio_Script is checked are the packet types of the current script set
        ' before the tree is read: plain BLE is enabled, and the 2LE, long-range and CTE types are
        ' turned off when the matching option flags are set. Those flags are cleared and
        ' recomputed on each connect, so this has to run after the option query in
        ' cmdGPIBConnect_Click.
        If LE_1_Radio_Script.Checked Then
            MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLE,TRUE")  'enable BLE packet type
            If FW_2LE_BETA_VALID Or FW_BLR_VALID Or FW_2LE_BETA_VALID Or FW_BLR_BETA_VALID Then
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LE,FALSE")      'disable 2LE packet type
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR2,FALSE")       'disable BLE Long Range 2 MS
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,LR8,FALSE")       'disable BLE Long Range 8 MS
            End If

            If FW_CTE_VALID Then
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,BLECTE,FALSE")      'disable CTE packet type
                MT8852B_Tester.SendGPIB("LESCPTCFG " & MT8852B_Tester.System.ScriptNumber & ",LEPKTTYPE,2LECTE,FALSE")       'disable 2LE CTE packet type
            End If
        End If

        ' Under Mono on X11 an update that scrolls the tree can wait for ever for an X event the
        ' wait window's thread takes; the tree is rebuilt with updates held.
        MT8852B_View.BeginUpdate()
        ' Clearing first means the view is rebuilt from the instrument on every call rather than
        ' merged with an earlier build.
        MT8852B_View.Nodes.Clear()  'clear out nodes

        ' ScriptNode is a form field, so other handlers can reach the root after this method
        ' returns; the root carries cmsScripts while each script node gets cmsScript.
        ScriptNode = New TreeNode   'create root node which will have the same text
        ScriptNode.Text = "Scripts" 'all elements under this node will represent all scripts
        ScriptNode.ContextMenuStrip = cmsScripts
        ScriptParentIndex = MT8852B_View.Nodes.Add(ScriptNode)
        ' Captured once before the loop; the script whose index equals this number is drawn bold.
        ScriptNumber = MT8852B_Tester.System.ScriptNumber

        ' Scripts are numbered 1 to 10 on the tester. Scripts 1 and 2 have fixed names and give
        ' their test nodes cmsConfigTestCaseLocked; the rest take their names from the instrument
        ' and get the editable cmsConfigTestCase menu.
        For ScriptIndex As Integer = 1 To 10
            Node = New TreeNode
            Dim Attribute As FontStyle

            If ScriptIndex = 1 Then
                ScriptContextMenu = cmsConfigTestCaseLocked
                ScriptName = "QUICKTEST"
                Node.Text = ScriptIndex & ": " & "QUICKTEST"
            ElseIf ScriptIndex = 2 Then
                ScriptContextMenu = cmsConfigTestCaseLocked
                ScriptName = "FULLTEST"
                Node.Text = ScriptIndex & ": " & "FULLTEST"
            Else
                ScriptContextMenu = cmsConfigTestCase
                ' The SCPTNM? reply is split on commas and the second field, trimmed, is the name;
                ' for a reply such as "5, MYTEST" the name is "MYTEST". A reply without a comma
                ' makes index 1 throw.
                ScriptName = MT8852B_Tester.QueryGPIB("SCPTNM? " & ScriptIndex).Split(",")(1).Trim
                Node.Text = ScriptIndex & ": " & ScriptName
            End If
            ' The name is written back to the shared Script object so code reading
            ' Script(n).ScriptName sees the same text as the tree.
            MT8852B_Tester.Script(ScriptIndex).ScriptName = ScriptName
            Node.ContextMenuStrip = cmsScript

            Dim Script As Script = MT8852B_Tester.Script(ScriptIndex)

            ' A script node's Tag is the Script object itself, while each test node below gets an
            ' MT8852BTreeViewTagObject pairing a configuration with the form that edits it; code
            ' reading Tag has to tell these apart by type.
            Node.Tag = Script
            Attribute = IIf(ScriptIndex = ScriptNumber, FontStyle.Bold, FontStyle.Regular)
            Node.NodeFont = New Font("Arial", 9, Attribute)
            ' Add returns the index of the new script node among the root's children, and the
            ' seven test nodes for this script are added under ScriptNode.Nodes at that index.
            ScriptParentIndex = ScriptNode.Nodes.Add(Node)   'this is the index for the root of each script
            ' SCPTCFG? returns the script's settings as one comma-separated line; each test's
            ' field is compared with "ON", which both bolds the node and sets that configuration's
            ' Selected flag. The reply needs at least 21 fields, since field 20 is read for Power
            ' Stability.
            EUT = MT8852B_Tester.QueryGPIB("SCPTCFG? " & ScriptIndex).Trim
            Dim EUTArray() = EUT.Split(",")

            Dim OPCfg As New MT8852BTreeViewTagObject(MT8852B_Tester.Script(ScriptIndex).LEOPConfig, frmOPConfig)

            Node = New TreeNode
            Node.Text = "Output Power"
            Node.ContextMenuStrip = ScriptContextMenu
            Node.Tag = OPCfg

            ' Example: if field 15 is "ON", Output Power is drawn bold and LEOPConfig.Selected
            ' becomes True; any other text, such as "OFF", gives regular font and False. Selected
            ' is derived from the font, so the two always agree.
            Attribute = IIf(EUTArray(15) = "ON", FontStyle.Bold, FontStyle.Regular)

            MT8852B_Tester.Script(ScriptIndex).LEOPConfig.Selected = IIf(Attribute = FontStyle.Bold, True, False)

            Node.NodeFont = New Font("Arial", 9, Attribute)
            ScriptNode.Nodes(ScriptParentIndex).Nodes.Add(Node)

            Dim leCD As New MT8852BTreeViewTagObject(MT8852B_Tester.Script(ScriptIndex).LECDConfig, frmCDConfig)

            Node = New TreeNode
            Node.Text = "Carrier & Drift"
            Node.ContextMenuStrip = ScriptContextMenu
            Node.Tag = leCD
            Attribute = IIf(EUTArray(16) = "ON", FontStyle.Bold, FontStyle.Regular)

            MT8852B_Tester.Script(ScriptIndex).LECDConfig.Selected = IIf(Attribute = FontStyle.Bold, True, False)

            Node.NodeFont = New Font("Arial", 9, Attribute)
            ScriptNode.Nodes(ScriptParentIndex).Nodes.Add(Node)

            Dim leMI As New MT8852BTreeViewTagObject(MT8852B_Tester.Script(ScriptIndex).LEMIConfig, frmMIConfig)

            Node = New TreeNode
            Node.Text = "Modulation Index"
            Node.ContextMenuStrip = ScriptContextMenu
            Node.Tag = leMI
            Attribute = IIf(EUTArray(17) = "ON", FontStyle.Bold, FontStyle.Regular)

            MT8852B_Tester.Script(ScriptIndex).LEMIConfig.Selected = IIf(Attribute = FontStyle.Bold, True, False)

            Node.NodeFont = New Font("Arial", 9, Attribute)
            ScriptNode.Nodes(ScriptParentIndex).Nodes.Add(Node)

            Dim leSS As New MT8852BTreeViewTagObject(MT8852B_Tester.Script(ScriptIndex).LESSConfig, frmSSConfig)

            Node = New TreeNode
            Node.Text = "Sensitivity"
            Node.ContextMenuStrip = ScriptContextMenu
            Node.Tag = leSS
            Attribute = IIf(EUTArray(18) = "ON", FontStyle.Bold, FontStyle.Regular)

            MT8852B_Tester.Script(ScriptIndex).LESSConfig.Selected = IIf(Attribute = FontStyle.Bold, True, False)

            Node.NodeFont = New Font("Arial", 9, Attribute)
            ScriptNode.Nodes(ScriptParentIndex).Nodes.Add(Node)

            Dim LEPRI As New MT8852BTreeViewTagObject(MT8852B_Tester.Script(ScriptIndex).LEPRIConfig, frmPRIConfig)

            Node = New TreeNode
            Node.Text = "PER Integrity"
            Node.ContextMenuStrip = ScriptContextMenu
            Node.Tag = LEPRI
            Attribute = IIf(EUTArray(18) = "ON", FontStyle.Bold, FontStyle.Regular)

            MT8852B_Tester.Script(ScriptIndex).LEPRIConfig.Selected = IIf(Attribute = FontStyle.Bold, True, False)

            Node.NodeFont = New Font("Arial", 9, Attribute)
            ScriptNode.Nodes(ScriptParentIndex).Nodes.Add(Node)

            Dim leMP As New MT8852BTreeViewTagObject(MT8852B_Tester.Script(ScriptIndex).LEMPConfig, frmMPConfig)

            Node = New TreeNode
            Node.Text = "Max Input Power"
            Node.ContextMenuStrip = ScriptContextMenu
            Node.Tag = leMP
            Attribute = IIf(EUTArray(19) = "ON", FontStyle.Bold, FontStyle.Regular)

            MT8852B_Tester.Script(ScriptIndex).LEMPConfig.Selected = IIf(Attribute = FontStyle.Bold, True, False)

            Node.NodeFont = New Font("Arial", 9, Attribute)
            ScriptNode.Nodes(ScriptParentIndex).Nodes.Add(Node)

            Dim LEPS As New MT8852BTreeViewTagObject(MT8852B_Tester.Script(ScriptIndex).LEPSConfig, frmPSConfig)

            Node = New TreeNode
            Node.Text = "Power Stability"
            Node.ContextMenuStrip = ScriptContextMenu
            Node.Tag = LEPS
            Attribute = IIf(EUTArray(20) = "ON", FontStyle.Bold, FontStyle.Regular)

            MT8852B_Tester.Script(ScriptIndex).LEPSConfig.Selected = IIf(Attribute = FontStyle.Bold, True, False)

            Node.NodeFont = New Font("Arial", 9, Attribute)
            ScriptNode.Nodes(ScriptParentIndex).Nodes.Add(Node)

        Next

        ' Only the root is expanded, leaving each script collapsed; EndUpdate has to be reached
        ' for the tree to repaint with the new nodes.
        MT8852B_View.Nodes(0).Expand()
        MT8852B_View.EndUpdate()

    End Sub

#End Region

    ' GPIB Connect 
    '
    '    Attempts to connect to the GPIB and sets the GPIB address.
    '
    Private Sub cmdGPIBConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGPIBConnect.Click
        Dim InstIDN As String
        txtGPIBInfo.Text = ""
        HourGlass("Connecting to MT8852B")

        ' Release the visa session resource and set the GPIB instrument to nothing
        If (MT8852B_Instr IsNot Nothing) Then
            ' Sessions from a previous connect are disposed and the fields cleared, because each
            ' case in the scan below only fills a field that is still Nothing.
            MT8852B_Instr.mbSession.Dispose()
        End If
        MT8852B_Instr = Nothing

        ' Release the visa session resource and set the GPIB instrument to nothing
        If (MG3700_Instr IsNot Nothing) Then
            MG3700_Instr.mbSession.Dispose()
        End If
        MG3700_Instr = Nothing


        If (SMIQ_Instr IsNot Nothing) Then
            SMIQ_Instr.mbSession.Dispose()
        End If
        SMIQ_Instr = Nothing

        ' The option flags are cleared before the scan so a tester without an option does not
        ' inherit a flag from an earlier connect. FW_BLR_SS_VALID is not cleared here, and BT5CTRL
        ' is reset only when an MT8852B is matched.
        FW_DLE_VALID = False
        FW_2LE_BETA_VALID = False
        FW_BLR_BETA_VALID = False
        FW_BLR_VALID = False
        FW_CTE_VALID = False

        ' Enumerates all the instruments connected to the controlling computer and find the
        ' MT8852B instrument (multiple)
        If Gpib.FindInstruments > 0 Then
            ' Goes through the list of instruments and find the MT8852B with the matching GPIB address
            For Each gpibDevice As VisaUtils.Instrument In Gpib.Instruments

                Select Case gpibDevice.Model

                    Case "MT8852B"

                        ' Only the first MT8852B whose GPIB address equals the number in
                        ' txtGPIBAddr is taken; Val turns non-numeric text into 0, so such text
                        ' matches only a device at address 0.
                        If MT8852B_Instr Is Nothing And (Val(txtGPIBAddr.Text) = gpibDevice.Address) Then

                            MT8852B_Instr = gpibDevice
                            MT8852B_Instr.mbSession.Clear()
                            Sleep(250)
                            ' Force transforming back to the bench controller
                            MT8852B_Instr.mbSession.Write("CONT")
                            ' Set the timeout value to 10 seconds
                            MT8852B_Instr.mbSession.Timeout = 10000
                            ' The instrument was found, create a tester object in order to work with the 
                            ' MT8852B to setup the script and parameters
                            MT8852B_Tester = New Instrument(MT8852B_Instr.mbSession, lblStatus)

                            ' The version is split on dots into base, software and build parts and
                            ' needs at least three parts. Example: "5.00.018F" gives BASE "5",
                            ' SOFTWARE "00", BUILD "018F". The four-character build matches the
                            ' 018F test and sets FW_BLR_SS_VALID. It is then cut to "018", which
                            ' is at least "006", so BT5CTRL becomes True, but it is below "019".
                            InstIDN = MT8852B_Instr.Version.Trim
                            Dim VERSION() As String = InstIDN.Split(".")
                            Dim BASE As String = VERSION(0)
                            Dim SOFTWARE As String = VERSION(1)
                            Dim BUILD As String = VERSION(2)

                            ' A two-character base keeps only its last character, so "05" becomes
                            ' "5"; a five-character build keeps its first three, so it can never
                            ' equal the four-character "018F" tested next.
                            If BASE.Length = 2 Then BASE = BASE.Remove(0, 1)
                            If BUILD.Length = 5 Then BUILD = BUILD.Remove(3, 2)

                            ' Is the MT8852B running BT 5.00 build 018F
                            If BASE = "5" And SOFTWARE = "00" And BUILD = "018F" Then FW_BLR_SS_VALID = True

                            ' From here BUILD is compared as text with three-digit strings, so
                            ' builds are cut to three characters first. These are string
                            ' comparisons made character by character: "019" >= "006" holds
                            ' because '1' sorts after '0' in the second position.
                            If BUILD.Length = 4 Then BUILD = BUILD.Remove(3, 1)

                            ' Is the MT8852B running BT 5 after the introduction of the new controller
                            BT5CTRL = False
                            If BASE > "5" Then BT5CTRL = True
                            If BASE = "5" And SOFTWARE > "00" Then BT5CTRL = True
                            If BASE = "5" And SOFTWARE = "00" And BUILD >= "006" Then BT5CTRL = True
                            If BASE = "5" And SOFTWARE = "00" And BUILD >= "019" Then FW_BLR_SS_VALID = True

                            ' Both delegates passed to AddHandlers are ScriptFinished, so either
                            ' event reaches the same method.
                            MT8852B_Tester.AddHandlers(AddressOf ScriptFinished, AddressOf ScriptFinished)

                            ' The tester's stored EUT address source picks which connection radio
                            ' button is checked; a value matching none of the cases leaves the
                            ' radios as they were. These radios are read again below to decide
                            ' whether the BT5 controller options are enabled.
                            Select Case MT8852B_Tester.System.EUTAddress
                                Case Is = EUTAddressSource.SCPI
                                    optNoHCIControl.Checked = True
                                Case Is = EUTAddressSource.RS_232
                                    radioRS232.Checked = True
                                Case Is = EUTAddressSource.USB
                                    radioUSB.Checked = True
                                Case Is = EUTAddressSource.RS_232_2_WIRE
                                    radioBLE2Wire.Checked = True
                                Case Is = EUTAddressSource.UART_USB_ADAPTOR
                                    RadioUSBADAPTOR.Checked = True
                                Case Is = EUTAddressSource.UART_USB_ADAPTOR_2_WIRE
                                    RadioUSBADAPTOR_2_Wire.Checked = True
                            End Select

                            ' The stored system values are used directly as list indices, so each
                            ' must lie within its combo box's item range or the assignment throws;
                            ' a changed index also raises that combo's SelectedIndexChanged event.
                            cmbBaudRate.SelectedIndex = MT8852B_Tester.System.BaudRate
                            cmbUSBPort.SelectedIndex = MT8852B_Tester.System.USBPort
                            cmbHandshaking.SelectedIndex = MT8852B_Tester.System.handshaking
                            cmbRange.SelectedIndex = MT8852B_Tester.System.Range

                            txtGPIBInfo.Text = txtGPIBInfo.Text & "Model: " & gpibDevice.Model & vbCrLf & "Serial: " & gpibDevice.Serial & vbCrLf & "Version: " & gpibDevice.Version & vbCrLf

                            lblStatus.Text = "MT8852B Connected"

                        End If

                    ' An MG3700A is accepted at any address, keeping the first one found; its
                    ' presence later enables Generate3700WaveformFile.
                    Case "MG3700A"

                        If MG3700_Instr Is Nothing Then
                            MG3700_Instr = gpibDevice

                            txtGPIBInfo.Text = txtGPIBInfo.Text & "Company: " & gpibDevice.Manufacturer & vbCrLf & "Model: " & gpibDevice.Model & vbCrLf & "Serial: " & gpibDevice.Serial & vbCrLf & "Version: " & gpibDevice.Version & vbCrLf

                        End If

                    ' The first SMIQ03B found is kept, again without an address check, and it is
                    ' not listed in txtGPIBInfo.
                    Case "SMIQ03B"

                        If SMIQ_Instr Is Nothing Then

                            SMIQ_Instr = gpibDevice

                        End If

                End Select

            Next
        End If

        ' Without a matched MT8852B the other buttons are disabled but the connect button is
        ' re-enabled so the user can correct the address and try again; any MG3700A or SMIQ03B
        ' found stays assigned.
        If MT8852B_Instr Is Nothing Then
            NormalPointer()
            MessageBox.Show("Unable to find a MT8852B on the GPIB.", "GPIB Connection Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Buttons(False)
            cmdGPIBConnect.Enabled = True
            BT5LegacyCTRL.Enabled = False
            BT5NewCTRL.Enabled = False
            BT5_1NewCTRL.Enabled = False


        Else
            HourGlass("Configuring Application")
            Try

                ' Check to see if the BLE packet type is installed and enabled in the MT8852B
                If Option27() Then

                    ' BLE FW installed, check more
                    txtGPIBInfo.Text += vbCrLf & "BLE Option Installed"

                    ' BLE DLE FW installed, check (MT8852A does not have this option)
                    If MT8852B_Instr IsNot Nothing Then

                        Try
                            ' The MT8852B is in bench controller mode and actively responds
                            ' to SCPI queries, received via GPIB or serial port

                            ' Clear the communication buffer
                            MT8852B_Instr.mbSession.Clear()
                            System.Threading.Thread.Sleep(100)

                            ' Query the list of options in the MT8852B
                            Dim q As String = MT8852B_Instr.mbSession.Query("OPTSTATUS?")

                            ' Parse the return string for the Bluetooth low energy options
                            If q.Contains("34") Then
                                ' Each test looks for the option number anywhere in the reply
                                ' string, so the digits are also found inside a longer field that
                                ' contains them. Every option except DLE sends LEHCICMDVER 0, once
                                ' per matching option.
                                txtGPIBInfo.Text += vbCrLf & "BLE DLE Option Installed"
                                FW_DLE_VALID = True
                            End If
                            If q.Contains("36") Then
                                txtGPIBInfo.Text += vbCrLf & "BLE BLR Option Installed"
                                FW_BLR_VALID = True
                                MT8852B_Tester.SendGPIB("LEHCICMDVER 0")
                            End If
                            If q.Contains("60") Or q.Contains("35") Then
                                txtGPIBInfo.Text += vbCrLf & "BLE 2LE Option Installed"
                                FW_2LE_BETA_VALID = True
                                MT8852B_Tester.SendGPIB("LEHCICMDVER 0")
                            End If
                            If q.Contains("61") Or q.Contains("62") Then
                                txtGPIBInfo.Text += vbCrLf & "BLE BLR 64 Option Installed"
                                FW_BLR_BETA_VALID = True
                                MT8852B_Tester.SendGPIB("LEHCICMDVER 0")
                            End If
                            If q.Contains("37") Then
                                txtGPIBInfo.Text += vbCrLf & "CTE Option Installed"
                                FW_CTE_VALID = True
                                MT8852B_Tester.SendGPIB("LEHCICMDVER 0")
                            End If

                            ' The BT5 controller choices are changed only when a connection radio
                            ' other than optNoHCIControl is checked and at least one BT5 option
                            ' flag is set; BT5CTRL from the version check then decides enabled or
                            ' disabled. Otherwise their enabled state is left as it was.
                            If (radioRS232.Checked Or radioUSB.Checked Or radioBLE2Wire.Checked Or RadioUSBADAPTOR.Checked Or RadioUSBADAPTOR_2_Wire.Checked) AndAlso (FW_2LE_BETA_VALID Or FW_BLR_BETA_VALID Or FW_BLR_VALID Or FW_CTE_VALID) Then

                                If BT5CTRL = True Then
                                    BT5LegacyCTRL.Enabled = True
                                    BT5NewCTRL.Enabled = True
                                    BT5_1NewCTRL.Enabled = True

                                Else
                                    BT5LegacyCTRL.Enabled = False
                                    BT5NewCTRL.Enabled = False
                                    BT5_1NewCTRL.Enabled = False
                                End If

                            End If

                        Catch Ex As Exception
                            ' The error is shown but not rethrown, so CreateScriptView still runs
                            ' with whatever flags were set before the failure.
                            MessageBox.Show(Ex.Message, "Checking Option Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                    ' Has to follow the option query, because CreateScriptView reads the FW_ flags
                    ' just set to configure packet types.
                    CreateScriptView()

                    If MG3700_Instr IsNot Nothing Then
                        Generate3700WaveformFile.Enabled = True
                    End If

                    PreviousTab = Nothing

                Else
                    ' Without the BLE option the script tree is not built and only the connect
                    ' button is re-enabled.
                    NormalPointer()
                    txtGPIBInfo.Text += vbCrLf & "BLE Option not Installed"
                    MessageBox.Show("Bluetooth low energy Option not installed in MT8852B.", "Bluetooth low energy Measurement Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    cmdGPIBConnect.Enabled = True
                End If
            Catch Exp As Exception
                ' Errors thrown by Option27 or CreateScriptView end up here and re-enable the
                ' connect button.
                NormalPointer()
                MessageBox.Show(Exp.Message, "GPIB Communication Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cmdGPIBConnect.Enabled = True
            End Try

            ' Restores the pointer on every path through the MT8852B branch, including after the
            ' catch.
            NormalPointer()
        End If

    End Sub

    ''' <summary>
    ''' Returns at once when no tester is connected. The tester is reset, switched to script 3 and
    ''' OperationComplete is called before the four Save calls, so they act on the reset state.
    ''' SetCalMode then runs the settings handlers again, and a ULPMeas built on the same VISA
    ''' session supplies the RTF text shown in rtb.
    ''' </summary>
    Public Sub ConfigureCalMode()   'This configures the MT8852B

        If MT8852B_Tester Is Nothing Then Exit Sub
        HourGlass("Configuring MT8852B for Tx Testing")

        MT8852B_Tester.Reset()
        MT8852B_Tester.System.ScriptNumber = 3
        MT8852B_Tester.OperationComplete()

        MT8852B_Tester.System.SaveEUTSource()
        MT8852B_Tester.System.SaveBaudRate()
        MT8852B_Tester.System.SaveUSBPort()
        MT8852B_Tester.System.SaveHandshaking()

        SetCalMode()
        Dim TestMeasScreen As New ULPMeas(MT8852B_Instr.mbSession)

        rtb.Rtf = TestMeasScreen.OutputRTB

        NormalPointer()

    End Sub

    ''' <summary>
    ''' For each control, the selection is either assigned, which raises its SelectedIndexChanged
    ''' event, or its handler is called directly when the assignment would not change the value, so
    ''' the handler's work is done in both cases. Example: if cmbTrigger already shows index 0,
    ''' assigning 0 raises no event, so cmbTrigger_SelectedIndexChanged is called by hand. Defaults
    ''' are index 0, except input power, which starts at index 1.
    ''' </summary>
    Private Sub SetCalMode()

        If cmbTrigger.SelectedIndex = 0 Then
            cmbTrigger_SelectedIndexChanged(Nothing, Nothing)
        Else
            cmbTrigger.SelectedIndex = 0
        End If

        If cmbChannel.SelectedIndex = -1 Then
            cmbChannel.SelectedIndex = 0
        Else
            cmbChannel_SelectedIndexChanged(Nothing, Nothing)
        End If

        If cmbInputPower.SelectedIndex = -1 Then
            cmbInputPower.SelectedIndex = 1
        Else
            cmbInputPower_SelectedIndexChanged(Nothing, Nothing)
        End If

        If cmbPayload.SelectedIndex = -1 Then
            cmbPayload.SelectedIndex = 0
        Else
            cmbPayload_SelectedIndexChanged(Nothing, Nothing)
        End If

        ' An empty capture period defaults to 0.5 with three decimals, for example "0.500", with
        ' the separator following the current culture; txtCapturePeriod_Enter is called in every
        ' case.
        If txtCapturePeriod.Text = "" Then txtCapturePeriod.Text = String.Format("{0:F3}", 0.5)
        txtCapturePeriod_Enter(Nothing, Nothing)

        If CTEType.SelectedIndex = -1 Then CTEType.SelectedIndex = 0
        optRefPacket.Checked = True

    End Sub

#End Region

    Private Sub cmbTrigger_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTrigger.SelectedIndexChanged

        ' The tester exists only after a successful connect; before that, including index changes
        ' during form setup, the handler does nothing and chkMeasTypesAllowed is not called.
        If MT8852B_Tester Is Nothing Then
            Exit Sub
        End If

        Try

            ' Index 0 turns off both BNC servicing and synchronized measurement, 1 syncs
            ' measurements to RF, and 2 turns both on; any other index sends nothing but still
            ' reaches OperationComplete.
            Select Case cmbTrigger.SelectedIndex
                Case 0
                    'BLE
                    MT8852B_Tester.SendGPIB("SERVRXONBNC FALSE")    'disabled servicing at BNC Rx at the start of the test phase
                    MT8852B_Tester.SendGPIB("SYNCMEAS FALSE")  'disable synchronized measurements

                Case 1
                    ' Sync to the MG3700's BNC input
                    MT8852B_Tester.SendGPIB("SERVRXONBNC FALSE")    'disabled servicing at BNC Rx at the start of the test phase
                    MT8852B_Tester.SendGPIB("SYNCMEAS RF")  'enable synchronized measurements

                Case 2
                    MT8852B_Tester.SendGPIB("SERVRXONBNC TRUE")    'Enabled servicing at BNC Rx at the start of the test phase
                    MT8852B_Tester.SendGPIB("SYNCMEAS TRUE")  'enable synchronized measurements
            End Select

            'This prevents the nagging "?-113,"Undefined header"" error for the GPIB commands below

            MT8852B_Tester.OperationComplete()

        Catch Exp As Exception
            ' Errors are shown but not rethrown, so chkMeasTypesAllowed(True) runs after both
            ' success and failure.
            MessageBox.Show(Exp.Message, "GPIB Communication Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        chkMeasTypesAllowed(True)
    End Sub

End Class
