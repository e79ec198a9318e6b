' Edits one Script's name and path-offset settings in a modal dialog. On OK, it writes them back
' and sends per-script packet-length and CTE settings to the MT8852B tester over GPIB. Display
' fills the controls from the Script and keeps it in ScriptCfg, which cmdOk_Click later writes to,
' so Display has to open the form. Validating handlers keep three text fields within fixed ranges
' and reset them on bad input. The radio handlers keep the CTE mode choice exclusive.
Imports Rendalor.SELDENO.MT8852B
Imports System.ComponentModel

Partial Public Class frmScriptConfigure

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the Script passed to Display; cmdOk_Click copies the edited control values into it.
    ''' </summary>
    Dim ScriptCfg As Script
    Public Function Display(ByVal s As Script) As System.Windows.Forms.DialogResult

        ScriptCfg = s

        'Load screen with corresponding values.
        txtName.Text = s.ScriptName
        txtFixedOffset.Text = CStr(s.Offsets.FixedOffset)
        ' Mode is used directly as the list index, so the combo items must follow the order of the
        ' Mode values.
        cmbPathOffsetMode.SelectedIndex = s.Offsets.Mode
        ' TableNumber counts from 1 and the combo index from 0. For example, table 1 selects index
        ' 0, and cmdOk_Click adds the 1 back.
        cmbTableNumber.SelectedIndex = s.Offsets.TableNumber - 1

        ' Blocks until the form closes and returns the DialogResult set by the OK or Cancel
        ' handler.
        Return Me.ShowDialog()
    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ScriptCfg.ScriptName = txtName.Text
        ' Parses as Single and then widens to Double, so the stored value has only single
        ' precision. Single.Parse throws on non-numeric text.
        ScriptCfg.Offsets.FixedOffset = CDbl(Single.Parse(txtFixedOffset.Text))
        ScriptCfg.Offsets.Mode = cmbPathOffsetMode.SelectedIndex
        ScriptCfg.Offsets.TableNumber = cmbTableNumber.SelectedIndex + 1
        ' The instrument settings below are sent only on OK, for this script, and are not stored
        ' in ScriptCfg.
        If frmMain.FW_DLE_VALID = True Then
            ' Each command is the keyword, the script number, a comma and the value. For example,
            ' script 3 with length 37 sends "LEPKTLEN 3,37".
            MT8852B_Tester.SendGPIB("LEPKTLEN " + CStr(ScriptCfg.ScriptNumber) & "," & scriptpayloadlength.Text)
            MT8852B_Tester.SendGPIB("LEPKTMODE " + CStr(ScriptCfg.ScriptNumber) & "," & cmbPKTLenMode.Text)
        End If
        ' Unlike the packet commands, the CTE commands put a space after the comma.
        If frmMain.FW_CTE_VALID = True Then
            If SCRIPT_CTEAUTO_Radio.Checked = True Then
                MT8852B_Tester.SendGPIB("LECTETIMEMODE " + CStr(ScriptCfg.ScriptNumber) & ", " + "AUTO")
            Else
                MT8852B_Tester.SendGPIB("LECTETIMEMODE " + CStr(ScriptCfg.ScriptNumber) & ", " + "MANUAL")
                ' The CTE time is sent only in manual mode. In auto mode the field is disabled and
                ' ignored.
                MT8852B_Tester.SendGPIB("LECTETIME " + CStr(ScriptCfg.ScriptNumber) & ", " + Script_CTETime.Text)
            End If
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtFixedOffset_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFixedOffset.Validating
        Dim max As Single
        Dim min As Single
        Dim InputValue As Single
        'Default limits for input.
        min = -40
        max = 0

        If Single.TryParse(txtFixedOffset.Text, InputValue) Then
            ' Accepts -40 to 0 inclusive. Out-of-range or non-numeric text shows a message, resets
            ' the field to 0 and cancels validation, which keeps focus in the field.
            If InputValue > max Or InputValue < min Then
                MessageBox.Show("Valid range for fixed offset: 0.0 dBm to -40.0 dBm.", "Invalid Entry", MessageBoxButtons.OK)
                txtFixedOffset.Text = "0"
                e.Cancel = True
            End If
        Else 'Call for not numeric value.
            MessageBox.Show("Valid range for fixed offset: 0.0 dBm to -40.0 dBm.", "Invalid Entry", MessageBoxButtons.OK)
            txtFixedOffset.Text = "0"
            e.Cancel = True
        End If
    End Sub
    Private Sub scriptpayloadlength_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles scriptpayloadlength.Validating
        Dim max As Single
        Dim min As Single
        Dim InputValue As Single
        'Default limits for input.
        min = 2
        max = 255

        If Single.TryParse(scriptpayloadlength.Text, InputValue) Then
            If InputValue < min Or InputValue > max Then
                MessageBox.Show("Valid range for payload length: 2 to 255 bytes.", "Invalid Entry", MessageBoxButtons.OK)
                ' Values outside 2 to 255 reset the payload length to 37.
                scriptpayloadlength.Text = "37"
                e.Cancel = True
            End If
        Else 'Call for not numeric value.
            MessageBox.Show("Valid range for payload length: 2 to 255 bytes.", "Invalid Entry", MessageBoxButtons.OK)
            scriptpayloadlength.Text = "37"
            e.Cancel = True
        End If
    End Sub

    Private Sub Script_CTETime_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Script_CTETime.Validating
        Dim max As Single
        Dim min As Single
        Dim InputValue As Single
        'Default limits for input.
        min = 2
        max = 20

        If Single.TryParse(Script_CTETime.Text, InputValue) Then
            If InputValue < min Or InputValue > max Then
                MessageBox.Show("Valid range for CTE Time: 2 to 20 bytes.", "Invalid Entry", MessageBoxButtons.OK)
                ' Values outside 2 to 20 reset the CTE time to 20.
                Script_CTETime.Text = "20"
                e.Cancel = True
            End If
        Else 'Call for not numeric value.
            MessageBox.Show("Valid range for CTE Time: 2 to 20.", "Invalid Entry", MessageBoxButtons.OK)
            Script_CTETime.Text = "20"
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Handles Click rather than CheckedChanged and sets both radios explicitly, so only one mode
    ''' stays checked.
    ''' </summary>
    Private Sub SCRIPT_CTEAUTO_Radio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SCRIPT_CTEAUTO_Radio.Click
        SCRIPT_CTEAUTO_Radio.Checked = True
        SCRIPT_CTEMANUAL_Radio.Checked = False
        Script_CTETime.Enabled = False
    End Sub

    Private Sub SCRIPT_CTEMANUAL_Radio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SCRIPT_CTEMANUAL_Radio.Click
        SCRIPT_CTEAUTO_Radio.Checked = False
        SCRIPT_CTEMANUAL_Radio.Checked = True
        ' Only manual mode allows a CTE time to be typed.
        Script_CTETime.Enabled = True
    End Sub

End Class
