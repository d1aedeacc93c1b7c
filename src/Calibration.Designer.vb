<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Calibration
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
        Me.CalibrationHelpLabel = New System.Windows.Forms.Label()
        Me.PlayButton = New System.Windows.Forms.Button()
        Me.MeasuredVoltageLabel = New System.Windows.Forms.Label()
        Me.MeasuredVoltageTextBox = New System.Windows.Forms.TextBox()
        Me.VRMSLabel = New System.Windows.Forms.Label()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CalibrationHelpLabel
        '
        Me.CalibrationHelpLabel.AutoSize = True
        Me.CalibrationHelpLabel.Location = New System.Drawing.Point(12, 12)
        Me.CalibrationHelpLabel.TabIndex = 0
        Me.CalibrationHelpLabel.Text = "Play the tone and measure the voltage (V rms) across the headphones."
        Me.CalibrationHelpLabel.Name = "CalibrationHelpLabel"
        '
        'PlayButton
        '
        Me.PlayButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.PlayButton.Location = New System.Drawing.Point(12, 40)
        Me.PlayButton.Size = New System.Drawing.Size(180, 45)
        Me.PlayButton.TabIndex = 1
        Me.PlayButton.Text = "Play 1 kHz tone"
        Me.PlayButton.UseVisualStyleBackColor = True
        Me.PlayButton.Name = "PlayButton"
        '
        'MeasuredVoltageLabel
        '
        Me.MeasuredVoltageLabel.AutoSize = True
        Me.MeasuredVoltageLabel.Location = New System.Drawing.Point(12, 104)
        Me.MeasuredVoltageLabel.TabIndex = 2
        Me.MeasuredVoltageLabel.Text = "Measured voltage"
        Me.MeasuredVoltageLabel.Name = "MeasuredVoltageLabel"
        '
        'MeasuredVoltageTextBox
        '
        Me.MeasuredVoltageTextBox.Location = New System.Drawing.Point(120, 101)
        Me.MeasuredVoltageTextBox.Size = New System.Drawing.Size(80, 20)
        Me.MeasuredVoltageTextBox.TabIndex = 3
        Me.MeasuredVoltageTextBox.Text = "1"
        Me.MeasuredVoltageTextBox.Name = "MeasuredVoltageTextBox"
        '
        'VRMSLabel
        '
        Me.VRMSLabel.AutoSize = True
        Me.VRMSLabel.Location = New System.Drawing.Point(206, 104)
        Me.VRMSLabel.TabIndex = 4
        Me.VRMSLabel.Text = "V rms"
        Me.VRMSLabel.Name = "VRMSLabel"
        '
        'BackButton
        '
        Me.BackButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.BackButton.Location = New System.Drawing.Point(340, 130)
        Me.BackButton.Size = New System.Drawing.Size(81, 39)
        Me.BackButton.TabIndex = 5
        Me.BackButton.Text = "Back"
        Me.BackButton.UseVisualStyleBackColor = True
        Me.BackButton.Name = "BackButton"
        '
        'Calibration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 181)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.VRMSLabel)
        Me.Controls.Add(Me.MeasuredVoltageTextBox)
        Me.Controls.Add(Me.MeasuredVoltageLabel)
        Me.Controls.Add(Me.PlayButton)
        Me.Controls.Add(Me.CalibrationHelpLabel)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Calibration"
        Me.Text = "Calibration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend CalibrationHelpLabel As System.Windows.Forms.Label
    Friend WithEvents PlayButton As System.Windows.Forms.Button
    Friend MeasuredVoltageLabel As System.Windows.Forms.Label
    Friend WithEvents MeasuredVoltageTextBox As System.Windows.Forms.TextBox
    Friend VRMSLabel As System.Windows.Forms.Label
    Friend WithEvents BackButton As System.Windows.Forms.Button
End Class
