<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Settings))
        Me.CalibrateButton = New System.Windows.Forms.Button()
        Me.VRMSLabel = New System.Windows.Forms.Label()
        Me.VoltageTextBox = New System.Windows.Forms.TextBox()
        Me.HzLabel = New System.Windows.Forms.Label()
        Me.SamplingRateTextBox = New System.Windows.Forms.TextBox()
        Me.dBSPLLabel = New System.Windows.Forms.Label()
        Me.HeadphonesEmitsTextBox = New System.Windows.Forms.TextBox()
        Me.ForLabel = New System.Windows.Forms.Label()
        Me.SamplingRateLabel = New System.Windows.Forms.Label()
        Me.HeadphonesEmitsLabel = New System.Windows.Forms.Label()
        Me.SettingsHelpLabel = New System.Windows.Forms.Label()
        Me.DBComboBox = New System.Windows.Forms.ComboBox()
        Me.NewDBFilenameTextBox = New System.Windows.Forms.TextBox()
        Me.CurrentMSAccessDataBaseFileLabel = New System.Windows.Forms.Label()
        Me.NewDBFilenameLabel = New System.Windows.Forms.Label()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CalibrateButton
        '
        Me.CalibrateButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CalibrateButton.Location = New System.Drawing.Point(576, 9)
        Me.CalibrateButton.Name = "CalibrateButton"
        Me.CalibrateButton.Size = New System.Drawing.Size(93, 30)
        Me.CalibrateButton.TabIndex = 0
        Me.CalibrateButton.Text = "Calibrate"
        Me.CalibrateButton.UseVisualStyleBackColor = True
        '
        'VRMSLabel
        '
        Me.VRMSLabel.AutoSize = True
        Me.VRMSLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.VRMSLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.VRMSLabel.Location = New System.Drawing.Point(319, 15)
        Me.VRMSLabel.Name = "VRMSLabel"
        Me.VRMSLabel.Size = New System.Drawing.Size(53, 19)
        Me.VRMSLabel.TabIndex = 33
        Me.VRMSLabel.Text = "V RMS"
        Me.VRMSLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'VoltageTextBox
        '
        Me.VoltageTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.VoltageTextBox.Location = New System.Drawing.Point(272, 12)
        Me.VoltageTextBox.Name = "VoltageTextBox"
        Me.VoltageTextBox.Size = New System.Drawing.Size(54, 26)
        Me.VoltageTextBox.TabIndex = 36
        Me.VoltageTextBox.Text = "1.0"
        '
        'HzLabel
        '
        Me.HzLabel.AutoSize = True
        Me.HzLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HzLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.HzLabel.Location = New System.Drawing.Point(543, 15)
        Me.HzLabel.Name = "HzLabel"
        Me.HzLabel.Size = New System.Drawing.Size(27, 19)
        Me.HzLabel.TabIndex = 32
        Me.HzLabel.Text = "Hz"
        Me.HzLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SamplingRateTextBox
        '
        Me.SamplingRateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.SamplingRateTextBox.Location = New System.Drawing.Point(488, 12)
        Me.SamplingRateTextBox.Name = "SamplingRateTextBox"
        Me.SamplingRateTextBox.ReadOnly = True
        Me.SamplingRateTextBox.Size = New System.Drawing.Size(58, 26)
        Me.SamplingRateTextBox.TabIndex = 35
        Me.SamplingRateTextBox.Text = "48000"
        '
        'dBSPLLabel
        '
        Me.dBSPLLabel.AutoSize = True
        Me.dBSPLLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dBSPLLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dBSPLLabel.Location = New System.Drawing.Point(180, 14)
        Me.dBSPLLabel.Name = "dBSPLLabel"
        Me.dBSPLLabel.Size = New System.Drawing.Size(57, 19)
        Me.dBSPLLabel.TabIndex = 30
        Me.dBSPLLabel.Text = "dB SPL"
        Me.dBSPLLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HeadphonesEmitsTextBox
        '
        Me.HeadphonesEmitsTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.HeadphonesEmitsTextBox.Location = New System.Drawing.Point(132, 10)
        Me.HeadphonesEmitsTextBox.Name = "HeadphonesEmitsTextBox"
        Me.HeadphonesEmitsTextBox.Size = New System.Drawing.Size(52, 26)
        Me.HeadphonesEmitsTextBox.TabIndex = 36
        Me.HeadphonesEmitsTextBox.Text = "95"
        '
        'ForLabel
        '
        Me.ForLabel.AutoSize = True
        Me.ForLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ForLabel.Location = New System.Drawing.Point(241, 16)
        Me.ForLabel.Name = "ForLabel"
        Me.ForLabel.Size = New System.Drawing.Size(25, 17)
        Me.ForLabel.TabIndex = 29
        Me.ForLabel.Text = "for"
        Me.ForLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SamplingRateLabel
        '
        Me.SamplingRateLabel.AutoSize = True
        Me.SamplingRateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.SamplingRateLabel.Location = New System.Drawing.Point(380, 15)
        Me.SamplingRateLabel.Name = "SamplingRateLabel"
        Me.SamplingRateLabel.Size = New System.Drawing.Size(104, 17)
        Me.SamplingRateLabel.TabIndex = 27
        Me.SamplingRateLabel.Text = "Sampling Rate:"
        Me.SamplingRateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HeadphonesEmitsLabel
        '
        Me.HeadphonesEmitsLabel.AutoSize = True
        Me.HeadphonesEmitsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.HeadphonesEmitsLabel.Location = New System.Drawing.Point(3, 15)
        Me.HeadphonesEmitsLabel.Name = "HeadphonesEmitsLabel"
        Me.HeadphonesEmitsLabel.Size = New System.Drawing.Size(123, 17)
        Me.HeadphonesEmitsLabel.TabIndex = 26
        Me.HeadphonesEmitsLabel.Text = "Headphones give:"
        '
        'SettingsHelpLabel
        '
        Me.SettingsHelpLabel.AutoSize = True
        Me.SettingsHelpLabel.ForeColor = System.Drawing.SystemColors.Desktop
        Me.SettingsHelpLabel.Location = New System.Drawing.Point(12, 85)
        Me.SettingsHelpLabel.Name = "SettingsHelpLabel"
        Me.SettingsHelpLabel.Size = New System.Drawing.Size(33, 13)
        Me.SettingsHelpLabel.TabIndex = 39
        Me.SettingsHelpLabel.Text = "Label"
        '
        'DBComboBox
        '
        Me.DBComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DBComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DBComboBox.FormattingEnabled = True
        Me.DBComboBox.Location = New System.Drawing.Point(236, 48)
        Me.DBComboBox.Name = "DBComboBox"
        Me.DBComboBox.Size = New System.Drawing.Size(194, 24)
        Me.DBComboBox.TabIndex = 41
        '
        'NewDBFilenameTextBox
        '
        Me.NewDBFilenameTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NewDBFilenameTextBox.Location = New System.Drawing.Point(607, 52)
        Me.NewDBFilenameTextBox.Name = "NewDBFilenameTextBox"
        Me.NewDBFilenameTextBox.Size = New System.Drawing.Size(161, 22)
        Me.NewDBFilenameTextBox.TabIndex = 42
        Me.NewDBFilenameTextBox.Visible = False
        '
        'CurrentMSAccessDataBaseFileLabel
        '
        Me.CurrentMSAccessDataBaseFileLabel.AutoSize = True
        Me.CurrentMSAccessDataBaseFileLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CurrentMSAccessDataBaseFileLabel.Location = New System.Drawing.Point(19, 51)
        Me.CurrentMSAccessDataBaseFileLabel.Name = "CurrentMSAccessDataBaseFileLabel"
        Me.CurrentMSAccessDataBaseFileLabel.Size = New System.Drawing.Size(211, 16)
        Me.CurrentMSAccessDataBaseFileLabel.TabIndex = 40
        Me.CurrentMSAccessDataBaseFileLabel.Text = "Current MS Access DataBase file :"
        '
        'NewDBFilenameLabel
        '
        Me.NewDBFilenameLabel.AutoSize = True
        Me.NewDBFilenameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NewDBFilenameLabel.Location = New System.Drawing.Point(448, 54)
        Me.NewDBFilenameLabel.Name = "NewDBFilenameLabel"
        Me.NewDBFilenameLabel.Size = New System.Drawing.Size(150, 16)
        Me.NewDBFilenameLabel.TabIndex = 43
        Me.NewDBFilenameLabel.Text = "Enter an  .mdb filename:"
        Me.NewDBFilenameLabel.Visible = False
        '
        'BackButton
        '
        Me.BackButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BackButton.Location = New System.Drawing.Point(678, 9)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(90, 30)
        Me.BackButton.TabIndex = 44
        Me.BackButton.Text = "BACK"
        Me.BackButton.UseVisualStyleBackColor = True
        '
        'Settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 107)
        Me.ControlBox = False
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.NewDBFilenameLabel)
        Me.Controls.Add(Me.NewDBFilenameTextBox)
        Me.Controls.Add(Me.DBComboBox)
        Me.Controls.Add(Me.CurrentMSAccessDataBaseFileLabel)
        Me.Controls.Add(Me.SettingsHelpLabel)
        Me.Controls.Add(Me.dBSPLLabel)
        Me.Controls.Add(Me.CalibrateButton)
        Me.Controls.Add(Me.VRMSLabel)
        Me.Controls.Add(Me.HeadphonesEmitsLabel)
        Me.Controls.Add(Me.VoltageTextBox)
        Me.Controls.Add(Me.SamplingRateLabel)
        Me.Controls.Add(Me.HzLabel)
        Me.Controls.Add(Me.ForLabel)
        Me.Controls.Add(Me.SamplingRateTextBox)
        Me.Controls.Add(Me.HeadphonesEmitsTextBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Settings"
        Me.Text = "Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CalibrateButton As System.Windows.Forms.Button
    Friend WithEvents VRMSLabel As System.Windows.Forms.Label
    Friend WithEvents VoltageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HzLabel As System.Windows.Forms.Label
    Friend WithEvents SamplingRateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents dBSPLLabel As System.Windows.Forms.Label
    Friend WithEvents HeadphonesEmitsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ForLabel As System.Windows.Forms.Label
    Friend WithEvents SamplingRateLabel As System.Windows.Forms.Label
    Friend WithEvents HeadphonesEmitsLabel As System.Windows.Forms.Label
    Friend WithEvents SettingsHelpLabel As System.Windows.Forms.Label
    Friend WithEvents DBComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents NewDBFilenameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CurrentMSAccessDataBaseFileLabel As System.Windows.Forms.Label
    Friend WithEvents NewDBFilenameLabel As System.Windows.Forms.Label
    Friend WithEvents BackButton As System.Windows.Forms.Button
End Class
