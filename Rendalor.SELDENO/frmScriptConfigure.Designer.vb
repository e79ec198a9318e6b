<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScriptConfigure
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbPathOffsetMode = New System.Windows.Forms.ComboBox
        Me.txtFixedOffset = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbTableNumber = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.scriptpayloadlength = New System.Windows.Forms.TextBox
        Me.Script_CTETime = New System.Windows.Forms.TextBox
        Me.txtscriptpayloadlengthunit = New System.Windows.Forms.Label
        Me.txtscriptpayloadlength = New System.Windows.Forms.Label
        Me.cmbPKTLenMode = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SCRIPT_CTEMANUAL_Radio = New System.Windows.Forms.RadioButton
        Me.SCRIPT_CTEAUTO_Radio = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(86, 263)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(67, 27)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(159, 263)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(67, 27)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Script Name :"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(87, 19)
        Me.txtName.MaxLength = 9
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(113, 21)
        Me.txtName.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Path Offset Mode:"
        '
        'cmbPathOffsetMode
        '
        Me.cmbPathOffsetMode.FormattingEnabled = True
        Me.cmbPathOffsetMode.Items.AddRange(New Object() {"Off", "Fixed", "Table"})
        Me.cmbPathOffsetMode.Location = New System.Drawing.Point(113, 46)
        Me.cmbPathOffsetMode.Name = "cmbPathOffsetMode"
        Me.cmbPathOffsetMode.Size = New System.Drawing.Size(87, 21)
        Me.cmbPathOffsetMode.TabIndex = 8
        '
        'txtFixedOffset
        '
        Me.txtFixedOffset.Location = New System.Drawing.Point(113, 73)
        Me.txtFixedOffset.Name = "txtFixedOffset"
        Me.txtFixedOffset.Size = New System.Drawing.Size(50, 21)
        Me.txtFixedOffset.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtFixedOffset, "Valid offset 0dBm to -40dBm")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(39, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fixed Offset:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(169, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(19, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "dB"
        '
        'cmbTableNumber
        '
        Me.cmbTableNumber.FormattingEnabled = True
        Me.cmbTableNumber.Items.AddRange(New Object() {"Table 1", "Table 2", "Table 3", "Table 4", "Table 5"})
        Me.cmbTableNumber.Location = New System.Drawing.Point(113, 99)
        Me.cmbTableNumber.Name = "cmbTableNumber"
        Me.cmbTableNumber.Size = New System.Drawing.Size(87, 21)
        Me.cmbTableNumber.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(33, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Table Number:"
        '
        'scriptpayloadlength
        '
        Me.scriptpayloadlength.Location = New System.Drawing.Point(113, 152)
        Me.scriptpayloadlength.Name = "scriptpayloadlength"
        Me.scriptpayloadlength.Size = New System.Drawing.Size(50, 21)
        Me.scriptpayloadlength.TabIndex = 15
        Me.scriptpayloadlength.Text = "37"
        Me.ToolTip1.SetToolTip(Me.scriptpayloadlength, "Payload Length : 2 to 255 bytes")
        '
        'Script_CTETime
        '
        Me.Script_CTETime.Location = New System.Drawing.Point(103, 39)
        Me.Script_CTETime.Name = "Script_CTETime"
        Me.Script_CTETime.Size = New System.Drawing.Size(50, 21)
        Me.Script_CTETime.TabIndex = 20
        Me.Script_CTETime.Text = "20"
        Me.ToolTip1.SetToolTip(Me.Script_CTETime, "Payload Length : 2 to 255 bytes")
        '
        'txtscriptpayloadlengthunit
        '
        Me.txtscriptpayloadlengthunit.AutoSize = True
        Me.txtscriptpayloadlengthunit.Location = New System.Drawing.Point(169, 155)
        Me.txtscriptpayloadlengthunit.Name = "txtscriptpayloadlengthunit"
        Me.txtscriptpayloadlengthunit.Size = New System.Drawing.Size(34, 13)
        Me.txtscriptpayloadlengthunit.TabIndex = 16
        Me.txtscriptpayloadlengthunit.Text = "bytes"
        '
        'txtscriptpayloadlength
        '
        Me.txtscriptpayloadlength.AutoSize = True
        Me.txtscriptpayloadlength.Location = New System.Drawing.Point(25, 155)
        Me.txtscriptpayloadlength.Name = "txtscriptpayloadlength"
        Me.txtscriptpayloadlength.Size = New System.Drawing.Size(85, 13)
        Me.txtscriptpayloadlength.TabIndex = 14
        Me.txtscriptpayloadlength.Text = "Payload Length:"
        '
        'cmbPKTLenMode
        '
        Me.cmbPKTLenMode.FormattingEnabled = True
        Me.cmbPKTLenMode.Items.AddRange(New Object() {"Auto", "Manual"})
        Me.cmbPKTLenMode.Location = New System.Drawing.Point(113, 126)
        Me.cmbPKTLenMode.Name = "cmbPKTLenMode"
        Me.cmbPKTLenMode.Size = New System.Drawing.Size(87, 21)
        Me.cmbPKTLenMode.TabIndex = 18
        Me.cmbPKTLenMode.Text = "Manual"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(2, 129)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Packet Length Mode:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SCRIPT_CTEMANUAL_Radio)
        Me.GroupBox1.Controls.Add(Me.Script_CTETime)
        Me.GroupBox1.Controls.Add(Me.SCRIPT_CTEAUTO_Radio)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 179)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(194, 65)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CTE Time"
        '
        'SCRIPT_CTEMANUAL_Radio
        '
        Me.SCRIPT_CTEMANUAL_Radio.AutoSize = True
        Me.SCRIPT_CTEMANUAL_Radio.Checked = True
        Me.SCRIPT_CTEMANUAL_Radio.Location = New System.Drawing.Point(22, 40)
        Me.SCRIPT_CTEMANUAL_Radio.Name = "SCRIPT_CTEMANUAL_Radio"
        Me.SCRIPT_CTEMANUAL_Radio.Size = New System.Drawing.Size(81, 17)
        Me.SCRIPT_CTEMANUAL_Radio.TabIndex = 1
        Me.SCRIPT_CTEMANUAL_Radio.TabStop = True
        Me.SCRIPT_CTEMANUAL_Radio.Text = "CTE Manual"
        Me.SCRIPT_CTEMANUAL_Radio.UseVisualStyleBackColor = True
        '
        'SCRIPT_CTEAUTO_Radio
        '
        Me.SCRIPT_CTEAUTO_Radio.AutoSize = True
        Me.SCRIPT_CTEAUTO_Radio.Location = New System.Drawing.Point(22, 17)
        Me.SCRIPT_CTEAUTO_Radio.Name = "SCRIPT_CTEAUTO_Radio"
        Me.SCRIPT_CTEAUTO_Radio.Size = New System.Drawing.Size(70, 17)
        Me.SCRIPT_CTEAUTO_Radio.TabIndex = 0
        Me.SCRIPT_CTEAUTO_Radio.Text = "CTE Auto"
        Me.SCRIPT_CTEAUTO_Radio.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Controls.Add(Me.cmbPKTLenMode)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtscriptpayloadlengthunit)
        Me.GroupBox2.Controls.Add(Me.scriptpayloadlength)
        Me.GroupBox2.Controls.Add(Me.txtscriptpayloadlength)
        Me.GroupBox2.Controls.Add(Me.cmbTableNumber)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtFixedOffset)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cmbPathOffsetMode)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtName)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(213, 251)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Configuration"
        '
        'frmScriptConfigure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(238, 300)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScriptConfigure"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Script Setup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbPathOffsetMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtFixedOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbTableNumber As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtscriptpayloadlengthunit As System.Windows.Forms.Label
    Friend WithEvents scriptpayloadlength As System.Windows.Forms.TextBox
    Friend WithEvents txtscriptpayloadlength As System.Windows.Forms.Label
    Friend WithEvents cmbPKTLenMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SCRIPT_CTEMANUAL_Radio As System.Windows.Forms.RadioButton
    Friend WithEvents Script_CTETime As System.Windows.Forms.TextBox
    Friend WithEvents SCRIPT_CTEAUTO_Radio As System.Windows.Forms.RadioButton

End Class
