' Handles a channel pick on the form by sending a calibration setup to the MT8852B tester over
' GPIB, then retuning whichever signal generator is set.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Control Event Handlers"


	Public Sub cmbChannel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChannel.SelectedIndexChanged

		Dim channel As Integer
		Dim freq As Integer
		Dim mod_len As Integer

        If ULP_Tx_Tester_Module.MT8852B_Tester Is Nothing Then Exit Sub

        freq = 2402
        mod_len = 78
        ' The first token is a frequency in MHz, so "2440 MHz" gives offset 38.
        channel = Integer.Parse(cmbChannel.Text.Split(" "c)(0)) - 2402

        ' Only offset 78 (2480 MHz) sends 0 in this field.
        If channel = 78 Then
            mod_len = 0
        Else
            mod_len = 78
        End If
        ' Adds the offset back, so freq equals the parsed frequency.
        freq += channel

        Try
            ULP_Tx_Tester_Module.MT8852B_Tester.SendGPIB("SYSCAL CALSETUP,DATA10101010," & mod_len & "," & channel & ",0.35,OFF,ON,OFF")

            ' If both generators are set, only MG3700_Instr is retuned.
            If Not ULP_Tx_Tester_Module.MG3700_Instr Is Nothing Then 'N5182 or MG3700
                ULP_Tx_Tester_Module.MG3700_Instr.mbSession.Write("FREQ " & freq & "MHz")
            ElseIf Not ULP_Tx_Tester_Module.SMIQ_Instr Is Nothing Then
                ULP_Tx_Tester_Module.SMIQ_Instr.mbSession.Write("FREQ " & freq & "MHz")
            End If

        Catch ex As Exception
            ' A failure in either write is reported here and not rethrown.
            MessageBox.Show(ex.Message, "GPIB Communication Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


#End Region


End Class
