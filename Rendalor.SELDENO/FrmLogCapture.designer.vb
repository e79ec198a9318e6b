<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogCapture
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogCapture))
        Me.GetBBP = New System.Windows.Forms.Button()
        Me.SaveBBP = New System.Windows.Forms.Button()
        Me.ClearBBP = New System.Windows.Forms.Button()
        Me.BBPLogDisplay = New System.Windows.Forms.RichTextBox()
        Me.EUTLogDisplay = New System.Windows.Forms.RichTextBox()
        Me.ClearEUT = New System.Windows.Forms.Button()
        Me.SaveEUT = New System.Windows.Forms.Button()
        Me.GetEUT = New System.Windows.Forms.Button()
        Me.ClearBBPLogDisplay = New System.Windows.Forms.Button()
        Me.ClearEUTLogDisplay = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'GetBBP
        '
        Me.GetBBP.Location = New System.Drawing.Point(81, 12)
        Me.GetBBP.Name = "GetBBP"
        Me.GetBBP.Size = New System.Drawing.Size(114, 41)
        Me.GetBBP.TabIndex = 0
        Me.GetBBP.Text = "Get Internal Log"
        Me.GetBBP.UseVisualStyleBackColor = True
        '
        'SaveBBP
        '
        Me.SaveBBP.Location = New System.Drawing.Point(201, 12)
        Me.SaveBBP.Name = "SaveBBP"
        Me.SaveBBP.Size = New System.Drawing.Size(114, 41)
        Me.SaveBBP.TabIndex = 1
        Me.SaveBBP.Text = "Save Internal Log"
        Me.SaveBBP.UseVisualStyleBackColor = True
        '
        'ClearBBP
        '
        Me.ClearBBP.Location = New System.Drawing.Point(201, 534)
        Me.ClearBBP.Name = "ClearBBP"
        Me.ClearBBP.Size = New System.Drawing.Size(114, 41)
        Me.ClearBBP.TabIndex = 2
        Me.ClearBBP.Text = "Clear Internal Log"
        Me.ClearBBP.UseVisualStyleBackColor = True
        '
        'BBPLogDisplay
        '
        Me.BBPLogDisplay.HideSelection = False
        Me.BBPLogDisplay.Location = New System.Drawing.Point(12, 59)
        Me.BBPLogDisplay.Name = "BBPLogDisplay"
        Me.BBPLogDisplay.Size = New System.Drawing.Size(372, 469)
        Me.BBPLogDisplay.TabIndex = 3
        Me.BBPLogDisplay.Text = ""
        '
        'EUTLogDisplay
        '
        Me.EUTLogDisplay.HideSelection = False
        Me.EUTLogDisplay.Location = New System.Drawing.Point(471, 59)
        Me.EUTLogDisplay.Name = "EUTLogDisplay"
        Me.EUTLogDisplay.Size = New System.Drawing.Size(372, 469)
        Me.EUTLogDisplay.TabIndex = 7
        Me.EUTLogDisplay.Text = ""
        '
        'ClearEUT
        '
        Me.ClearEUT.Location = New System.Drawing.Point(660, 534)
        Me.ClearEUT.Name = "ClearEUT"
        Me.ClearEUT.Size = New System.Drawing.Size(114, 41)
        Me.ClearEUT.TabIndex = 6
        Me.ClearEUT.Text = "Clear EUT Log"
        Me.ClearEUT.UseVisualStyleBackColor = True
        '
        'SaveEUT
        '
        Me.SaveEUT.Location = New System.Drawing.Point(660, 12)
        Me.SaveEUT.Name = "SaveEUT"
        Me.SaveEUT.Size = New System.Drawing.Size(114, 41)
        Me.SaveEUT.TabIndex = 5
        Me.SaveEUT.Text = "Save EUT Log"
        Me.SaveEUT.UseVisualStyleBackColor = True
        '
        'GetEUT
        '
        Me.GetEUT.Location = New System.Drawing.Point(540, 12)
        Me.GetEUT.Name = "GetEUT"
        Me.GetEUT.Size = New System.Drawing.Size(114, 41)
        Me.GetEUT.TabIndex = 4
        Me.GetEUT.Text = "Get EUT Log"
        Me.GetEUT.UseVisualStyleBackColor = True
        '
        'ClearBBPLogDisplay
        '
        Me.ClearBBPLogDisplay.Location = New System.Drawing.Point(81, 534)
        Me.ClearBBPLogDisplay.Name = "ClearBBPLogDisplay"
        Me.ClearBBPLogDisplay.Size = New System.Drawing.Size(114, 41)
        Me.ClearBBPLogDisplay.TabIndex = 8
        Me.ClearBBPLogDisplay.Text = "Clear Log"
        Me.ClearBBPLogDisplay.UseVisualStyleBackColor = True
        '
        'ClearEUTLogDisplay
        '
        Me.ClearEUTLogDisplay.Location = New System.Drawing.Point(540, 533)
        Me.ClearEUTLogDisplay.Name = "ClearEUTLogDisplay"
        Me.ClearEUTLogDisplay.Size = New System.Drawing.Size(114, 41)
        Me.ClearEUTLogDisplay.TabIndex = 9
        Me.ClearEUTLogDisplay.Text = "Clear Log"
        Me.ClearEUTLogDisplay.UseVisualStyleBackColor = True
        '
        'frmLogCapture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(857, 586)
        Me.Controls.Add(Me.ClearEUTLogDisplay)
        Me.Controls.Add(Me.ClearBBPLogDisplay)
        Me.Controls.Add(Me.EUTLogDisplay)
        Me.Controls.Add(Me.ClearEUT)
        Me.Controls.Add(Me.SaveEUT)
        Me.Controls.Add(Me.GetEUT)
        Me.Controls.Add(Me.BBPLogDisplay)
        Me.Controls.Add(Me.ClearBBP)
        Me.Controls.Add(Me.SaveBBP)
        Me.Controls.Add(Me.GetBBP)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogCapture"
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Internal and EUT Log Capture"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GetBBP As System.Windows.Forms.Button
    Friend WithEvents SaveBBP As System.Windows.Forms.Button
    Friend WithEvents ClearBBP As System.Windows.Forms.Button
    Friend WithEvents BBPLogDisplay As System.Windows.Forms.RichTextBox
    Friend WithEvents EUTLogDisplay As System.Windows.Forms.RichTextBox
    Friend WithEvents ClearEUT As System.Windows.Forms.Button
    Friend WithEvents SaveEUT As System.Windows.Forms.Button
    Friend WithEvents GetEUT As System.Windows.Forms.Button
    Friend WithEvents ClearBBPLogDisplay As System.Windows.Forms.Button
    Friend WithEvents ClearEUTLogDisplay As System.Windows.Forms.Button
End Class
