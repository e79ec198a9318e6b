Namespace MT8852B
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPSConfig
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Ant_Pattern = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Ant_Switch = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CTE_Slot2_CheckBox = New System.Windows.Forms.CheckBox()
        Me.CTE_Slot1_CheckBox = New System.Windows.Forms.CheckBox()
        Me.PS_AntMode = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PS_NoOfAntenna = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PSHigh = New System.Windows.Forms.TextBox()
        Me.PSMed = New System.Windows.Forms.TextBox()
        Me.PSLow = New System.Windows.Forms.TextBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.PS_NoOfPackets = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Slot_PWR_Lim = New System.Windows.Forms.TextBox()
        Me.Ref_PWR_Lim = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(137, 316)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(271, 296)
        Me.TabControl1.TabIndex = 11
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Ant_Pattern)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Ant_Switch)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.CTE_Slot2_CheckBox)
        Me.TabPage1.Controls.Add(Me.CTE_Slot1_CheckBox)
        Me.TabPage1.Controls.Add(Me.PS_AntMode)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.PS_NoOfAntenna)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.PSHigh)
        Me.TabPage1.Controls.Add(Me.PSMed)
        Me.TabPage1.Controls.Add(Me.PSLow)
        Me.TabPage1.Controls.Add(Me.CheckBox3)
        Me.TabPage1.Controls.Add(Me.CheckBox2)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.PS_NoOfPackets)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(263, 270)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Conditions"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Ant_Pattern
        '
        Me.Ant_Pattern.Location = New System.Drawing.Point(109, 151)
        Me.Ant_Pattern.Name = "Ant_Pattern"
        Me.Ant_Pattern.Size = New System.Drawing.Size(65, 21)
        Me.Ant_Pattern.TabIndex = 36
        Me.Ant_Pattern.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 154)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Antenna Pattern:"
        '
        'Ant_Switch
        '
        Me.Ant_Switch.Location = New System.Drawing.Point(109, 124)
        Me.Ant_Switch.Name = "Ant_Switch"
        Me.Ant_Switch.Size = New System.Drawing.Size(65, 21)
        Me.Ant_Switch.TabIndex = 34
        Me.Ant_Switch.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(2, 127)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 13)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Antenna Switching: "
        '
        'CTE_Slot2_CheckBox
        '
        Me.CTE_Slot2_CheckBox.AutoSize = True
        Me.CTE_Slot2_CheckBox.Checked = True
        Me.CTE_Slot2_CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CTE_Slot2_CheckBox.Location = New System.Drawing.Point(161, 45)
        Me.CTE_Slot2_CheckBox.Name = "CTE_Slot2_CheckBox"
        Me.CTE_Slot2_CheckBox.Size = New System.Drawing.Size(46, 17)
        Me.CTE_Slot2_CheckBox.TabIndex = 32
        Me.CTE_Slot2_CheckBox.Text = "2 us"
        Me.CTE_Slot2_CheckBox.UseVisualStyleBackColor = True
        '
        'CTE_Slot1_CheckBox
        '
        Me.CTE_Slot1_CheckBox.AutoSize = True
        Me.CTE_Slot1_CheckBox.Location = New System.Drawing.Point(109, 45)
        Me.CTE_Slot1_CheckBox.Name = "CTE_Slot1_CheckBox"
        Me.CTE_Slot1_CheckBox.Size = New System.Drawing.Size(46, 17)
        Me.CTE_Slot1_CheckBox.TabIndex = 31
        Me.CTE_Slot1_CheckBox.Text = "1 us"
        Me.CTE_Slot1_CheckBox.UseVisualStyleBackColor = True
        '
        'PS_AntMode
        '
        Me.PS_AntMode.Location = New System.Drawing.Point(109, 97)
        Me.PS_AntMode.Name = "PS_AntMode"
        Me.PS_AntMode.Size = New System.Drawing.Size(65, 21)
        Me.PS_AntMode.TabIndex = 30
        Me.PS_AntMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(26, 100)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Antenna Mode:"
        '
        'PS_NoOfAntenna
        '
        Me.PS_NoOfAntenna.Location = New System.Drawing.Point(109, 70)
        Me.PS_NoOfAntenna.Name = "PS_NoOfAntenna"
        Me.PS_NoOfAntenna.Size = New System.Drawing.Size(65, 21)
        Me.PS_NoOfAntenna.TabIndex = 27
        Me.PS_NoOfAntenna.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(2, 73)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(108, 13)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Number of Antenna: "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "CTE Slot Duration: "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(180, 245)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "MHz"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(180, 219)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "MHz"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(180, 193)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "MHz"
        '
        'PSHigh
        '
        Me.PSHigh.Location = New System.Drawing.Point(109, 242)
        Me.PSHigh.Name = "PSHigh"
        Me.PSHigh.Size = New System.Drawing.Size(65, 21)
        Me.PSHigh.TabIndex = 16
        Me.PSHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PSMed
        '
        Me.PSMed.Location = New System.Drawing.Point(109, 216)
        Me.PSMed.Name = "PSMed"
        Me.PSMed.Size = New System.Drawing.Size(65, 21)
        Me.PSMed.TabIndex = 15
        Me.PSMed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PSLow
        '
        Me.PSLow.Location = New System.Drawing.Point(109, 190)
        Me.PSLow.Name = "PSLow"
        Me.PSLow.Size = New System.Drawing.Size(65, 21)
        Me.PSLow.TabIndex = 14
        Me.PSLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(41, 240)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(47, 17)
        Me.CheckBox3.TabIndex = 13
        Me.CheckBox3.Text = "High"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(41, 217)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(62, 17)
        Me.CheckBox2.TabIndex = 12
        Me.CheckBox2.Text = "Medium"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(41, 194)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(45, 17)
        Me.CheckBox1.TabIndex = 11
        Me.CheckBox1.Text = "Low"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'PS_NoOfPackets
        '
        Me.PS_NoOfPackets.Location = New System.Drawing.Point(109, 15)
        Me.PS_NoOfPackets.Name = "PS_NoOfPackets"
        Me.PS_NoOfPackets.Size = New System.Drawing.Size(65, 21)
        Me.PS_NoOfPackets.TabIndex = 10
        Me.PS_NoOfPackets.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Number of Packets:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Slot_PWR_Lim)
        Me.TabPage2.Controls.Add(Me.Ref_PWR_Lim)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(263, 270)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Limits"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 35)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(109, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Reference Power <="
        '
        'Slot_PWR_Lim
        '
        Me.Slot_PWR_Lim.Location = New System.Drawing.Point(123, 58)
        Me.Slot_PWR_Lim.Name = "Slot_PWR_Lim"
        Me.Slot_PWR_Lim.Size = New System.Drawing.Size(48, 21)
        Me.Slot_PWR_Lim.TabIndex = 15
        Me.Slot_PWR_Lim.Text = "0.25"
        Me.Slot_PWR_Lim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Ref_PWR_Lim
        '
        Me.Ref_PWR_Lim.Location = New System.Drawing.Point(123, 32)
        Me.Ref_PWR_Lim.Name = "Ref_PWR_Lim"
        Me.Ref_PWR_Lim.Size = New System.Drawing.Size(48, 21)
        Me.Ref_PWR_Lim.TabIndex = 14
        Me.Ref_PWR_Lim.Text = "0.25"
        Me.Ref_PWR_Lim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(38, 61)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 13)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "Slot Power <="
        '
        'frmPSConfig
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(293, 355)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPSConfig"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Power Stability"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PSHigh As System.Windows.Forms.TextBox
    Friend WithEvents PSMed As System.Windows.Forms.TextBox
    Friend WithEvents PSLow As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents PS_NoOfPackets As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents PS_AntMode As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PS_NoOfAntenna As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CTE_Slot2_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CTE_Slot1_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Ant_Pattern As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Ant_Switch As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Slot_PWR_Lim As System.Windows.Forms.TextBox
    Friend WithEvents Ref_PWR_Lim As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label

End Class
End Namespace
