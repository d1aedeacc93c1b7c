<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InitialChoice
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
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.EarGroupBox = New System.Windows.Forms.GroupBox()
        Me.LeftEarRadioButton = New System.Windows.Forms.RadioButton()
        Me.RightEarRadioButton = New System.Windows.Forms.RadioButton()
        Me.AMCheckBox = New System.Windows.Forms.CheckBox()
        Me.FrequencyAdaptiveCheckBox = New System.Windows.Forms.CheckBox()
        Me.TFS1Button = New System.Windows.Forms.Button()
        Me.TFSLFButton = New System.Windows.Forms.Button()
        Me.SettingsButton = New System.Windows.Forms.Button()
        Me.QuitButton = New System.Windows.Forms.Button()
        Me.EarGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(24, 16)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "TFS TESTS"
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Name = "TitleLabel"
        '
        'EarGroupBox
        '
        Me.EarGroupBox.Controls.Add(Me.LeftEarRadioButton)
        Me.EarGroupBox.Controls.Add(Me.RightEarRadioButton)
        Me.EarGroupBox.Location = New System.Drawing.Point(24, 60)
        Me.EarGroupBox.Size = New System.Drawing.Size(200, 50)
        Me.EarGroupBox.TabIndex = 1
        Me.EarGroupBox.TabStop = False
        Me.EarGroupBox.Text = "Test ear"
        Me.EarGroupBox.Name = "EarGroupBox"
        '
        'LeftEarRadioButton
        '
        Me.LeftEarRadioButton.Location = New System.Drawing.Point(16, 20)
        Me.LeftEarRadioButton.Size = New System.Drawing.Size(70, 22)
        Me.LeftEarRadioButton.TabIndex = 0
        Me.LeftEarRadioButton.Text = "Left"
        Me.LeftEarRadioButton.Name = "LeftEarRadioButton"
        '
        'RightEarRadioButton
        '
        Me.RightEarRadioButton.Checked = True
        Me.RightEarRadioButton.Location = New System.Drawing.Point(100, 20)
        Me.RightEarRadioButton.Size = New System.Drawing.Size(70, 22)
        Me.RightEarRadioButton.TabIndex = 1
        Me.RightEarRadioButton.TabStop = True
        Me.RightEarRadioButton.Text = "Right"
        Me.RightEarRadioButton.Name = "RightEarRadioButton"
        '
        'AMCheckBox
        '
        Me.AMCheckBox.AutoSize = True
        Me.AMCheckBox.Location = New System.Drawing.Point(24, 124)
        Me.AMCheckBox.TabIndex = 2
        Me.AMCheckBox.Text = "AM"
        Me.AMCheckBox.Name = "AMCheckBox"
        '
        'FrequencyAdaptiveCheckBox
        '
        Me.FrequencyAdaptiveCheckBox.AutoSize = True
        Me.FrequencyAdaptiveCheckBox.Location = New System.Drawing.Point(24, 150)
        Me.FrequencyAdaptiveCheckBox.TabIndex = 3
        Me.FrequencyAdaptiveCheckBox.Text = "Frequency as an adaptive parameter"
        Me.FrequencyAdaptiveCheckBox.Name = "FrequencyAdaptiveCheckBox"
        '
        'TFS1Button
        '
        Me.TFS1Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TFS1Button.Location = New System.Drawing.Point(260, 60)
        Me.TFS1Button.Size = New System.Drawing.Size(140, 45)
        Me.TFS1Button.TabIndex = 4
        Me.TFS1Button.Text = "TFS1"
        Me.TFS1Button.UseVisualStyleBackColor = True
        Me.TFS1Button.Name = "TFS1Button"
        '
        'TFSLFButton
        '
        Me.TFSLFButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TFSLFButton.Location = New System.Drawing.Point(260, 115)
        Me.TFSLFButton.Size = New System.Drawing.Size(140, 45)
        Me.TFSLFButton.TabIndex = 5
        Me.TFSLFButton.Text = "TFSLF"
        Me.TFSLFButton.UseVisualStyleBackColor = True
        Me.TFSLFButton.Name = "TFSLFButton"
        '
        'SettingsButton
        '
        Me.SettingsButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.SettingsButton.Location = New System.Drawing.Point(260, 170)
        Me.SettingsButton.Size = New System.Drawing.Size(140, 39)
        Me.SettingsButton.TabIndex = 6
        Me.SettingsButton.Text = "Settings"
        Me.SettingsButton.UseVisualStyleBackColor = True
        Me.SettingsButton.Name = "SettingsButton"
        '
        'QuitButton
        '
        Me.QuitButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.QuitButton.Location = New System.Drawing.Point(260, 220)
        Me.QuitButton.Size = New System.Drawing.Size(140, 39)
        Me.QuitButton.TabIndex = 7
        Me.QuitButton.Text = "QUIT"
        Me.QuitButton.UseVisualStyleBackColor = True
        Me.QuitButton.Name = "QuitButton"
        '
        'InitialChoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 275)
        Me.Controls.Add(Me.QuitButton)
        Me.Controls.Add(Me.SettingsButton)
        Me.Controls.Add(Me.TFSLFButton)
        Me.Controls.Add(Me.TFS1Button)
        Me.Controls.Add(Me.FrequencyAdaptiveCheckBox)
        Me.Controls.Add(Me.AMCheckBox)
        Me.Controls.Add(Me.EarGroupBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "InitialChoice"
        Me.Text = "TFS TESTS"
        Me.EarGroupBox.ResumeLayout(False)
        Me.EarGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend TitleLabel As System.Windows.Forms.Label
    Friend EarGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LeftEarRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RightEarRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AMCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FrequencyAdaptiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TFS1Button As System.Windows.Forms.Button
    Friend WithEvents TFSLFButton As System.Windows.Forms.Button
    Friend WithEvents SettingsButton As System.Windows.Forms.Button
    Friend WithEvents QuitButton As System.Windows.Forms.Button
End Class
