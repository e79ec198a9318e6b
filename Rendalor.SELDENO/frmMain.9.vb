' Handles the main form's script and test-case actions for an MT8852B tester shown as a tree view,
' with script nodes directly under the root and test-case nodes beneath each script. A single run
' records the script in ScriptRunning and its limits in SavedLimits before starting the test.
' ScriptFinished later reads the tester's error list and chooses between building the HTML report
' from those saved limits and reconfiguring the system. The abort button, the report and the HCI
' acknowledge wait all depend on this shared state. WaitDUTHCIcmds blocks on the instrument's
' operation-complete reply and then inspects its error list.
Option Strict Off
Option Explicit On
Imports Rendalor.SELDENO.SerialIO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Can be reached from a thread other than the UI thread. It resets the run controls, clears
    ''' ScriptRunning and then picks one outcome from the tester's error list.
    ''' </summary>
    Private Sub ScriptFinished()

        ' Invoke blocks until the UI thread has run this same method again. There InvokeRequired
        ' is False, so the real work happens once, on the UI thread.
        If tabGPIB.InvokeRequired Then
            Dim MyDelegate As New ScriptFinishedDelegate(AddressOf ScriptFinished)
            tabGPIB.Invoke(MyDelegate)
        Else
            NormalPointer()
            cmdAbortScriptTestRun.Enabled = False
            stopsens_search.Enabled = False
            tabcontrol.SelectedTab = tabScript
            lblStatus.Text = "MT8852B Connected"
            Console.WriteLine("Script Finished")
            ' Clearing this makes a later abort click skip AbortScript, because no run is recorded
            ' any more.
            ScriptRunning = Nothing
            Dim MT8852B_ErrCheck As Boolean
            Dim EUTHardwareErrFlag As Boolean
            EUTHardwareErrFlag = False
            MT8852B_ErrCheck = MT8852B_Tester.ErrorList.CheckErrorList

            ' EUTHardwareErrFlag selects the outcome: True loads the results and report, False
            ' calls ConfigureSystem(True). It is True when no error is listed, for an EUT hardware
            ' error, and for any other unmatched error. For example, an argument error ending the
            ' connected measurement, or a control-command timeout, leaves it False.
            If MT8852B_ErrCheck = True Then
                If (MT8852B_Tester.ErrorList.InternalHCIError = Rendalor.SELDENO.MT8852B.HCIERROR_ENUM.CONNECTMEASUREMENTEND_ARGERR) Then
                    Select Case MT8852B_Tester.ErrorList.DSPStatus
                        Case Rendalor.SELDENO.MT8852B.DSPSTATUS_ENUM.DSPOVERRANGE
                            MessageBox.Show("Measurement system is over range. Aborting measurements." & vbCrLf & vbCrLf & "Please check EUT power level and MT8852B range settings.", "Over Range Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case Rendalor.SELDENO.MT8852B.DSPSTATUS_ENUM.DSPUNDERRANGE
                            MessageBox.Show("Measurement system is under range. Aborting measurements." & vbCrLf & vbCrLf & "Please check EUT power level and MT8852B range settings.", "Under Range Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case Rendalor.SELDENO.MT8852B.DSPSTATUS_ENUM.DSPSYNCWORDTYPEERROR
                            MessageBox.Show("Measurement system can not synchronise with Sync Word provided. Aborting measurements." & vbCrLf & vbCrLf & "Please check Sync Word provided is correct.", "Sync Word Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' These statuses, and any status not listed here, show no message but
                        ' still lead to ConfigureSystem(True).
                        Case Rendalor.SELDENO.MT8852B.DSPSTATUS_ENUM.CTETYPEERROR,
                             Rendalor.SELDENO.MT8852B.DSPSTATUS_ENUM.DSPSYNCFRQIQOVERRANGE,
                             Rendalor.SELDENO.MT8852B.DSPSTATUS_ENUM.DSPSYNCFRQIQUNDERRANGE,
                             Rendalor.SELDENO.MT8852B.DSPSTATUS_ENUM.DSPSYNCFAIL
                            'Do Nothing
                    End Select
                ElseIf MT8852B_Tester.ErrorList.EUTHardwareError = True Then
                    EUTHardwareErrFlag = True
                ElseIf (MT8852B_Tester.ErrorList.InternalHCIError = Rendalor.SELDENO.MT8852B.HCIERROR_ENUM.LOGCTRLCMD_TIMEOUT) Then
                    MessageBox.Show("Please check EUT Control connection, settings, and EUT Baud Rate if set to RS232 or 2-Wire.", "Command Timeout", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    EUTHardwareErrFlag = True
                End If
            Else
                EUTHardwareErrFlag = True
            End If

            If EUTHardwareErrFlag = True Then
                ' The report uses SavedLimits, which was captured when the run started, so its
                ' limits match the script that ran.
                HourGlass("Loading MT8852B results")
                MT8852B_Tester.LoadAllResults()
                wb.DocumentText = MT8852B_Tester.HTMLReport(SavedLimits)
                NormalPointer()
            Else
                ConfigureSystem(True)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Assumes the selected node's Tag is an MT8852BTreeViewTagObject. The edited configuration is
    ''' saved only when the dialog returns OK.
    ''' </summary>
    Private Sub menuitemConfigTestCase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemConfigTestCase.Click
        Dim Settings As MT8852BTreeViewTagObject
        Settings = MT8852B_View.SelectedNode.Tag
        If Settings.FormObject.Display(Settings.ConfigObject, True) = Windows.Forms.DialogResult.OK Then
            Settings.ConfigObject.Save()
        End If
    End Sub

    ''' <summary>
    ''' Resets the configuration of the selected test case, with the hourglass shown for the
    ''' duration of the call.
    ''' </summary>
    Private Sub menuitemDefaultTestCase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemDefaultTestCase.Click
        Dim Settings As MT8852BTreeViewTagObject
        Settings = MT8852B_View.SelectedNode.Tag
        HourGlass("Defaulting test case on MT8852B")
        Settings.ConfigObject.SetDefaultSettings()
        NormalPointer()
    End Sub

    Private Sub menuitemLoadTestCase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemLoadTestCase.Click
        Dim Settings As MT8852BTreeViewTagObject
        Settings = MT8852B_View.SelectedNode.Tag
        HourGlass("Loading test case setup from MT8852B")
        Settings.ConfigObject.Load()
        NormalPointer()
    End Sub

    ''' <summary>
    ''' Scripts are indexed 1 to 10. Refresh repaints the form after each load so progress stays
    ''' visible during the long operation.
    ''' </summary>
    Private Sub LoadALLScriptsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadALLScriptsToolStripMenuItem.Click
        Dim x As Integer
        HourGlass("Loading all scripts from MT8852B")
        For x = 1 To 10
            MT8852B_Tester.Script(x).Load()
            Refresh()
        Next x
        NormalPointer()
    End Sub

    Private Sub SaveALLScriptsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveALLScriptsToolStripMenuItem.Click
        Dim x As Integer
        HourGlass("Saving all scripts to MT8852B")
        For x = 1 To 10
            MT8852B_Tester.Script(x).Save()
        Next x
        NormalPointer()
    End Sub

    Private Sub menuitemDefaultAllScripts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemDefaultAllScripts.Click
        Dim x As Integer
        HourGlass("Default all script configurations")
        For x = 1 To 10
            MT8852B_Tester.Script(x).SetDefault()
        Next
        NormalPointer()
    End Sub

    ''' <summary>
    ''' Unlike menuitemConfigTestCase_Click, this passes False to Display and calls Save whatever
    ''' the dialog returns.
    ''' </summary>
    Private Sub menuitemViewSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitemViewSettings.Click
        Dim Settings As MT8852BTreeViewTagObject
        Settings = MT8852B_View.SelectedNode.Tag
        Settings.FormObject.Display(Settings.ConfigObject, False)
        Settings.ConfigObject.Save()
    End Sub

    ''' <summary>
    ''' Handles two menu items. The selected node is a test case, and its parent node is the script
    ''' that owns it.
    ''' </summary>
    Private Sub SingleRunToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleRunToolStripMenuItem.Click, menuitemSingleRunLockedTestCase.Click
        Dim ScriptObject As Rendalor.SELDENO.MT8852B.Script
        Dim TestName As String
        Dim TestObj As MT8852BTreeViewTagObject
        Dim dat As Object
        Dim retcode As Boolean

        TestObj = MT8852B_View.SelectedNode.Tag
        ' Sets every script node under the root to regular style, then bolds the parent of the
        ' selected node to mark the active script.
        For Each node As TreeNode In MT8852B_View.Nodes(0).Nodes
            node.NodeFont = New Font(node.NodeFont.FontFamily, node.NodeFont.Size, FontStyle.Regular)
        Next
        MT8852B_View.SelectedNode.Parent.NodeFont = New Font(MT8852B_View.SelectedNode.Parent.NodeFont.FontFamily, MT8852B_View.SelectedNode.Parent.NodeFont.Size, FontStyle.Bold)

        ScriptObject = MT8852B_View.SelectedNode.Parent.Tag
        ' The instrument's script number is set before the type check, so it changes even when the
        ' run below is skipped.
        MT8852B_Tester.System.ScriptNumber = ScriptObject.ScriptNumber
        dat = MT8852B_View.SelectedNode.Parent.Tag
        If TypeOf (dat) Is Rendalor.SELDENO.MT8852B.Script Then
            HourGlass("Waiting for test to run...")
            cmdAbortScriptTestRun.Enabled = True
            stopsens_search.Enabled = True
            RefreshApp()
            ScriptRunning = dat
            MT8852B_Tester.System.Save()
            ' Limits are captured before RunTest so the report built later in ScriptFinished uses
            ' this script's limits.
            SavedLimits = ScriptRunning.GetLimits()
            TestName = CType(TestObj.ConfigObject, Rendalor.SELDENO.MT8852B.CommonCfg).TestName()
            ' RunTest is given the test name taken from the test case's CommonCfg. If it returns
            ' False, ScriptFinished runs here directly to restore the controls and decide what to
            ' show.
            retcode = ScriptRunning.RunTest(TestName)
            CloseWaitForm()
            If retcode = False Then
                'Problem running the script! Pop failure form
                ScriptFinished()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on SelectedIndexChanged. Each tab switch re-lays out the form and calls
    ''' ConfigureSystem(False).
    ''' </summary>
    Private Sub tabcontrol_TabIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabcontrol.SelectedIndexChanged
        Me.frmMain_Resize(Nothing, Nothing)
        ConfigureSystem(False)
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired elsewhere. It expects the selected node's
    ''' Tag to be a Script.
    ''' </summary>
    Private Sub SelectOnMT8852BToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ScriptObject As Rendalor.SELDENO.MT8852B.Script
        ScriptObject = MT8852B_View.SelectedNode.Tag
        MT8852B_Tester.System.ScriptNumber = ScriptObject.ScriptNumber
    End Sub

    ''' <summary>
    ''' Rebuilds the report from the current results, using whatever limits the last run stored.
    ''' </summary>
    Private Sub menuitemDisplayReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        wb.DocumentText = MT8852B_Tester.HTMLReport(SavedLimits)

    End Sub
    Private Sub MT8852B_View_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MT8852B_View.DoubleClick

        Dim ScriptNo As Rendalor.SELDENO.MT8852B.Script

        ' A script node opens its script configuration. A test-case node looks at its parent
        ' script: under script 3 it opens the editable configuration, while under script 1 or 2 it
        ' only views the settings.
        If TypeOf (MT8852B_View.SelectedNode.Tag) Is Rendalor.SELDENO.MT8852B.Script Then
            menuitemConfigureScript_Click(sender, e)
        ElseIf TypeOf (MT8852B_View.SelectedNode.Tag) Is MT8852BTreeViewTagObject Then
            ' configure or view settings depending if user or in-built case.
            ScriptNo = MT8852B_View.SelectedNode.Parent.Tag
            If (ScriptNo.ScriptNumber > 2) Then
                menuitemConfigTestCase_Click(sender, e)
            Else
                menuitemViewSettings_Click(sender, e)
            End If
        End If

    End Sub

    Private Sub menuSelectScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSelectScript.Click

        Dim menu As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim nd As TreeNode
        Dim ScriptObject As Rendalor.SELDENO.MT8852B.Script


        nd = MT8852B_View.SelectedNode

        ' A checked menu item means the script is already selected, so nothing changes.
        If (menu.Checked) Then
            'already selected so job finished.
            Exit Sub
        End If


        For Each node As TreeNode In MT8852B_View.Nodes(0).Nodes
            ' Every sibling takes the selected node's font family and size, not its own.
            node.NodeFont = New Font(nd.NodeFont.FontFamily, nd.NodeFont.Size, FontStyle.Regular)
        Next

        ' Because a checked item has already returned, reaching here means menu.Checked is False,
        ' so the node is bolded and checked.
        If (menu.Checked) Then
            nd.NodeFont = New Font(nd.NodeFont.FontFamily, nd.NodeFont.Size, FontStyle.Regular)
            nd.Checked = False
        Else
            nd.NodeFont = New Font(nd.NodeFont.FontFamily, nd.NodeFont.Size, FontStyle.Bold)
            nd.Checked = True
        End If

        ScriptObject = nd.Tag
        MT8852B_Tester.System.ScriptNumber = ScriptObject.ScriptNumber

    End Sub

    Private Sub cmdAbortScriptTestRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbortScriptTestRun.Click
        HourGlass("Aborting Script Run")
        ' AbortScript is called only while a run is recorded. The button is disabled either way.
        If ScriptRunning IsNot Nothing Then
            ScriptRunning.AbortScript()
        End If
        cmdAbortScriptTestRun.Enabled = False
    End Sub

    Private Sub SelectRunToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectRunToolStripMenuItem.Click

        ' Selecting first sets the instrument's script number before the run handler is called.
        menuSelectScript_Click(sender, e)
        RunScriptToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub cmbPayload_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPayload.SelectedIndexChanged
        ' Both combo boxes re-check the allowed measurement types with the same argument.
        chkMeasTypesAllowed(True)
    End Sub
    Private Sub CTEType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTEType.SelectedIndexChanged
        chkMeasTypesAllowed(True)
    End Sub

    Private Sub txtCTELength_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCTELength.TextChanged
    End Sub

    ''' <summary>
    ''' Returns True only when OperationComplete returns without a VISA exception. Whatever that
    ''' outcome, unless a read error exits early, it then queries the instrument's error list.
    ''' </summary>
    Private Function WaitDUTHCIcmds(ByVal cmdtxt As String) As Boolean
        Dim chkerror As Boolean = True
        Dim MT8852B_ErrList() As String
        Dim MT8852B_ErrCheck As String
        Dim OpCmpMsg As String
        Try
            MT8852B_Tester.OperationComplete()
        Catch gpibEx As NationalInstruments.VisaNS.VisaException
            ' Any VISA error other than a timeout is reported once, and the function returns False.
            If gpibEx.ErrorCode = NationalInstruments.VisaNS.VisaException.ErrorTimeout Then
                ' cmdtxt appears only in the status text and message titles, for example "HCI
                ' Reset Command Timed Out".
                HourGlass("Waiting for HCI " + cmdtxt + " command acknowledge")
                OpCmpMsg = ""
                ' Keeps reading until the operation-complete reply "1" arrives. A second timeout
                ' ends the wait.
                Do
                    Try
                        ' Reads directly from the instrument's VISA message-based session rather
                        ' than through MT8852B_Tester.
                        OpCmpMsg = MT8852B_Instr.mbSession.ReadString.Trim
                    Catch gpibEx2 As NationalInstruments.VisaNS.VisaException
                        If gpibEx2.ErrorCode = NationalInstruments.VisaNS.VisaException.ErrorTimeout Then
                            Exit Do
                        Else
                            ' Shows the message of the exception raised by this read.
                            ' Exit Function returns False because the result was never set.
                            MessageBox.Show(gpibEx2.Message, "HCI " + cmdtxt + " Command Acknowledge", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ConfigureSystem(True)
                            Me.Cursor = Cursors.Default
                            Buttons(True)
                            NormalPointer()
                            Exit Function
                        End If
                    End Try
                Loop While (OpCmpMsg <> "1")
                ' A late acknowledge, or none, counts as a failure: it returns False and warns of a
                ' timeout.
                chkerror = False
                NormalPointer()
                MessageBox.Show("Please check EUT Control connection, settings, and EUT Baud Rate if set to RS232 or 2-Wire.", "HCI " + cmdtxt + " Command Timed Out", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' After a non-timeout error it still falls through to the ERRLST query below.
                chkerror = False
                NormalPointer()
                MessageBox.Show(gpibEx.Message, "HCI " + cmdtxt + " Command Acknowledge", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ConfigureSystem(True)
            End If
        End Try
        ' The reply is split on '!'. The third field, index 2, is compared with the timeout text,
        ' so the reply needs at least two '!' separators or the indexing throws. For example,
        ' "a!b!HCI CMD TIMEOUT" gives three fields and matches.
        Dim ErrStr As String = MT8852B_Tester.QueryGPIB("ERRLST").Trim
        MT8852B_ErrList = ErrStr.Split("!"c)
        MT8852B_ErrCheck = MT8852B_ErrList(2)
        If MT8852B_ErrCheck = "HCI CMD TIMEOUT" Then
            ' The flag is only ever set here, never cleared, and it leaves the return value
            ' unchanged.
            HCIErrorTimeoutFlag = True
            MessageBox.Show("Please check EUT Control connection, settings, and EUT Baud Rate if set to RS232 or 2-Wire.", "Command Timeout", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' The result depends only on the operation-complete step above. A timeout found in the
        ' error list does not turn True into False.
        Return (chkerror)
    End Function

End Class
