Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkPowerStability As System.Windows.Forms.CheckBox
    Friend WithEvents CTE_1_Radio_Script As System.Windows.Forms.RadioButton
    Friend WithEvents CTE_2_Radio_Script As System.Windows.Forms.RadioButton
    Friend WithEvents chkStopOnPowerStab As System.Windows.Forms.CheckBox
    Friend WithEvents TX_Ant_Pattern As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents RX_Ant_Pattern As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents CTE_Slot2_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CTE_Slot1_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents BT5_1NewCTRL As System.Windows.Forms.RadioButton
    Friend WithEvents CTE_Radio_Sens As System.Windows.Forms.RadioButton
    Friend WithEvents CTE2_Radio_Sens As System.Windows.Forms.RadioButton
    Friend WithEvents CTE_Slot2_CheckBox_Sens As System.Windows.Forms.CheckBox
    Friend WithEvents CTE_Slot1_CheckBox_Sens As System.Windows.Forms.CheckBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Sens_Ant_Pattern As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents AntBSens As System.Windows.Forms.CheckBox
    Friend WithEvents AntASens As System.Windows.Forms.CheckBox
    Public WithEvents txtNoAntennaSens As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents CTETypeSens As System.Windows.Forms.ComboBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents txtCTELengthSens As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents CTEStopDelayUnit As System.Windows.Forms.Label
    Friend WithEvents CTEStartDelayUnit As System.Windows.Forms.Label
    Public WithEvents CTEStopDelay As System.Windows.Forms.TextBox
    Friend WithEvents CTEStopDelayLabel As System.Windows.Forms.Label
    Public WithEvents CTEStartDelay As System.Windows.Forms.TextBox
    Friend WithEvents CTEStartDelayLabel As System.Windows.Forms.Label
    Friend WithEvents PadModeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents PAD_Mode_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents PAD_Mode_Offset As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
End Class
