<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ULP_Packet_Contents
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ULP_Packet_Contents))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblPreamble = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblSyncWord = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblPayload = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblHeader = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lblCRC = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.lblLength = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.lblCTELengthInfo = New System.Windows.Forms.Label
        Me.lblCTETypeInfo = New System.Windows.Forms.Label
        Me.lblCTEInfo = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblPreamble)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(117, 53)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Preamble"
        '
        'lblPreamble
        '
        Me.lblPreamble.BackColor = System.Drawing.Color.Ivory
        Me.lblPreamble.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPreamble.Location = New System.Drawing.Point(13, 23)
        Me.lblPreamble.Name = "lblPreamble"
        Me.lblPreamble.Size = New System.Drawing.Size(97, 17)
        Me.lblPreamble.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblSyncWord)
        Me.GroupBox2.Location = New System.Drawing.Point(133, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(111, 53)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sync Word"
        '
        'lblSyncWord
        '
        Me.lblSyncWord.BackColor = System.Drawing.Color.Ivory
        Me.lblSyncWord.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyncWord.Location = New System.Drawing.Point(6, 23)
        Me.lblSyncWord.Name = "lblSyncWord"
        Me.lblSyncWord.Size = New System.Drawing.Size(97, 17)
        Me.lblSyncWord.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblPayload)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 184)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(362, 53)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Payload"
        '
        'lblPayload
        '
        Me.lblPayload.BackColor = System.Drawing.Color.Ivory
        Me.lblPayload.Location = New System.Drawing.Point(11, 23)
        Me.lblPayload.Name = "lblPayload"
        Me.lblPayload.ReadOnly = True
        Me.lblPayload.Size = New System.Drawing.Size(337, 21)
        Me.lblPayload.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblHeader)
        Me.GroupBox4.Location = New System.Drawing.Point(250, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(122, 53)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Header"
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Ivory
        Me.lblHeader.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeader.Location = New System.Drawing.Point(11, 23)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(97, 17)
        Me.lblHeader.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblCRC)
        Me.GroupBox5.Location = New System.Drawing.Point(250, 70)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(122, 53)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "CRC (as transmitted)"
        '
        'lblCRC
        '
        Me.lblCRC.BackColor = System.Drawing.Color.Ivory
        Me.lblCRC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCRC.Location = New System.Drawing.Point(11, 23)
        Me.lblCRC.Name = "lblCRC"
        Me.lblCRC.Size = New System.Drawing.Size(97, 17)
        Me.lblCRC.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblLength)
        Me.GroupBox6.Location = New System.Drawing.Point(10, 71)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(118, 53)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Length"
        '
        'lblLength
        '
        Me.lblLength.BackColor = System.Drawing.Color.Ivory
        Me.lblLength.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLength.Location = New System.Drawing.Point(13, 23)
        Me.lblLength.Name = "lblLength"
        Me.lblLength.Size = New System.Drawing.Size(97, 17)
        Me.lblLength.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label1)
        Me.GroupBox7.Controls.Add(Me.Label8)
        Me.GroupBox7.Controls.Add(Me.lblCTELengthInfo)
        Me.GroupBox7.Controls.Add(Me.lblCTETypeInfo)
        Me.GroupBox7.Controls.Add(Me.lblCTEInfo)
        Me.GroupBox7.Location = New System.Drawing.Point(134, 71)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(110, 107)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "CTE Info"
        '
        'lblCTELengthInfo
        '
        Me.lblCTELengthInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblCTELengthInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCTELengthInfo.Location = New System.Drawing.Point(53, 82)
        Me.lblCTELengthInfo.Name = "lblCTELengthInfo"
        Me.lblCTELengthInfo.Size = New System.Drawing.Size(49, 19)
        Me.lblCTELengthInfo.TabIndex = 2
        Me.lblCTELengthInfo.Text = "N/A"
        '
        'lblCTETypeInfo
        '
        Me.lblCTETypeInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblCTETypeInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCTETypeInfo.Location = New System.Drawing.Point(53, 50)
        Me.lblCTETypeInfo.Name = "lblCTETypeInfo"
        Me.lblCTETypeInfo.Size = New System.Drawing.Size(49, 19)
        Me.lblCTETypeInfo.TabIndex = 1
        Me.lblCTETypeInfo.Text = "N/A"
        '
        'lblCTEInfo
        '
        Me.lblCTEInfo.BackColor = System.Drawing.Color.Ivory
        Me.lblCTEInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCTEInfo.Location = New System.Drawing.Point(5, 23)
        Me.lblCTEInfo.Name = "lblCTEInfo"
        Me.lblCTEInfo.Size = New System.Drawing.Size(97, 17)
        Me.lblCTEInfo.TabIndex = 0
        Me.lblCTEInfo.Text = "N/A"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Type:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Length:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ULP_Packet_Contents
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(380, 249)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ULP_Packet_Contents"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Packet Contents"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPreamble As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSyncWord As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCRC As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents lblLength As System.Windows.Forms.Label
    Friend WithEvents lblPayload As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCTEInfo As System.Windows.Forms.Label
    Friend WithEvents lblCTELengthInfo As System.Windows.Forms.Label
    Friend WithEvents lblCTETypeInfo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
