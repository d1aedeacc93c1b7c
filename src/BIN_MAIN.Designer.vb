<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BIN_MAIN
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
        Me.SubjectLabel = New System.Windows.Forms.Label()
        Me.SubjectTextBox = New System.Windows.Forms.TextBox()
        Me.ToneFrequencyLabel = New System.Windows.Forms.Label()
        Me.ToneFrequencyTextBox = New System.Windows.Forms.TextBox()
        Me.SignalLevelInLeftEarLabel = New System.Windows.Forms.Label()
        Me.SignalLevelInLeftEarTextBox = New System.Windows.Forms.TextBox()
        Me.SignalLevelInRightEarLabel = New System.Windows.Forms.Label()
        Me.SignalLevelInRightEarTextBox = New System.Windows.Forms.TextBox()
        Me.StimulusDurationLabel = New System.Windows.Forms.Label()
        Me.StimulusDurationTextBox = New System.Windows.Forms.TextBox()
        Me.ISILabel = New System.Windows.Forms.Label()
        Me.ISITextBox = New System.Windows.Forms.TextBox()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LoadINputDataButton = New System.Windows.Forms.Button()
        Me.SaveInputDataButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.OverTextBox = New System.Windows.Forms.TextBox()
        Me.RunNumberTextBox = New System.Windows.Forms.TextBox()
        Me.X1TextBox = New System.Windows.Forms.TextBox()
        Me.X2TextBox = New System.Windows.Forms.TextBox()
        Me.X3TextBox = New System.Windows.Forms.TextBox()
        Me.X4TextBox = New System.Windows.Forms.TextBox()
        Me.X5TextBox = New System.Windows.Forms.TextBox()
        Me.X6TextBox = New System.Windows.Forms.TextBox()
        Me.X7TextBox = New System.Windows.Forms.TextBox()
        Me.X8TextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'SubjectLabel
        '
        Me.SubjectLabel.AutoSize = True
        Me.SubjectLabel.Location = New System.Drawing.Point(12, 15)
        Me.SubjectLabel.TabIndex = 0
        Me.SubjectLabel.Text = "Client name"
        Me.SubjectLabel.Name = "SubjectLabel"
        '
        'SubjectTextBox
        '
        Me.SubjectTextBox.Location = New System.Drawing.Point(200, 12)
        Me.SubjectTextBox.Size = New System.Drawing.Size(100, 20)
        Me.SubjectTextBox.TabIndex = 1
        Me.SubjectTextBox.Text = ""
        Me.SubjectTextBox.Name = "SubjectTextBox"
        '
        'ToneFrequencyLabel
        '
        Me.ToneFrequencyLabel.AutoSize = True
        Me.ToneFrequencyLabel.Location = New System.Drawing.Point(12, 43)
        Me.ToneFrequencyLabel.TabIndex = 2
        Me.ToneFrequencyLabel.Text = "Tone frequency (Hz)"
        Me.ToneFrequencyLabel.Name = "ToneFrequencyLabel"
        '
        'ToneFrequencyTextBox
        '
        Me.ToneFrequencyTextBox.Location = New System.Drawing.Point(200, 40)
        Me.ToneFrequencyTextBox.Size = New System.Drawing.Size(100, 20)
        Me.ToneFrequencyTextBox.TabIndex = 3
        Me.ToneFrequencyTextBox.Text = "500"
        Me.ToneFrequencyTextBox.Name = "ToneFrequencyTextBox"
        '
        'SignalLevelInLeftEarLabel
        '
        Me.SignalLevelInLeftEarLabel.AutoSize = True
        Me.SignalLevelInLeftEarLabel.Location = New System.Drawing.Point(12, 71)
        Me.SignalLevelInLeftEarLabel.TabIndex = 4
        Me.SignalLevelInLeftEarLabel.Text = "Signal level in left ear (dB SPL)"
        Me.SignalLevelInLeftEarLabel.Name = "SignalLevelInLeftEarLabel"
        '
        'SignalLevelInLeftEarTextBox
        '
        Me.SignalLevelInLeftEarTextBox.Location = New System.Drawing.Point(200, 68)
        Me.SignalLevelInLeftEarTextBox.Size = New System.Drawing.Size(100, 20)
        Me.SignalLevelInLeftEarTextBox.TabIndex = 5
        Me.SignalLevelInLeftEarTextBox.Text = "70"
        Me.SignalLevelInLeftEarTextBox.Name = "SignalLevelInLeftEarTextBox"
        '
        'SignalLevelInRightEarLabel
        '
        Me.SignalLevelInRightEarLabel.AutoSize = True
        Me.SignalLevelInRightEarLabel.Location = New System.Drawing.Point(12, 99)
        Me.SignalLevelInRightEarLabel.TabIndex = 6
        Me.SignalLevelInRightEarLabel.Text = "Signal level in right ear (dB SPL)"
        Me.SignalLevelInRightEarLabel.Name = "SignalLevelInRightEarLabel"
        '
        'SignalLevelInRightEarTextBox
        '
        Me.SignalLevelInRightEarTextBox.Location = New System.Drawing.Point(200, 96)
        Me.SignalLevelInRightEarTextBox.Size = New System.Drawing.Size(100, 20)
        Me.SignalLevelInRightEarTextBox.TabIndex = 7
        Me.SignalLevelInRightEarTextBox.Text = "70"
        Me.SignalLevelInRightEarTextBox.Name = "SignalLevelInRightEarTextBox"
        '
        'StimulusDurationLabel
        '
        Me.StimulusDurationLabel.AutoSize = True
        Me.StimulusDurationLabel.Location = New System.Drawing.Point(12, 127)
        Me.StimulusDurationLabel.TabIndex = 8
        Me.StimulusDurationLabel.Text = "Stimulus duration (s)"
        Me.StimulusDurationLabel.Name = "StimulusDurationLabel"
        '
        'StimulusDurationTextBox
        '
        Me.StimulusDurationTextBox.Location = New System.Drawing.Point(200, 124)
        Me.StimulusDurationTextBox.Size = New System.Drawing.Size(100, 20)
        Me.StimulusDurationTextBox.TabIndex = 9
        Me.StimulusDurationTextBox.Text = "0.4"
        Me.StimulusDurationTextBox.Name = "StimulusDurationTextBox"
        '
        'ISILabel
        '
        Me.ISILabel.AutoSize = True
        Me.ISILabel.Location = New System.Drawing.Point(12, 155)
        Me.ISILabel.TabIndex = 10
        Me.ISILabel.Text = "Inter-stimulus interval (s)"
        Me.ISILabel.Name = "ISILabel"
        '
        'ISITextBox
        '
        Me.ISITextBox.Location = New System.Drawing.Point(200, 152)
        Me.ISITextBox.Size = New System.Drawing.Size(100, 20)
        Me.ISITextBox.TabIndex = 11
        Me.ISITextBox.Text = "0.5"
        Me.ISITextBox.Name = "ISITextBox"
        '
        'StartButton
        '
        Me.StartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.StartButton.Location = New System.Drawing.Point(330, 12)
        Me.StartButton.Size = New System.Drawing.Size(160, 45)
        Me.StartButton.TabIndex = 12
        Me.StartButton.Text = "Start"
        Me.StartButton.UseVisualStyleBackColor = True
        Me.StartButton.Name = "StartButton"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(330, 64)
        Me.Button1.Size = New System.Drawing.Size(160, 39)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Practice"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Name = "Button1"
        '
        'LoadINputDataButton
        '
        Me.LoadINputDataButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular)
        Me.LoadINputDataButton.Location = New System.Drawing.Point(330, 110)
        Me.LoadINputDataButton.Size = New System.Drawing.Size(160, 30)
        Me.LoadINputDataButton.TabIndex = 14
        Me.LoadINputDataButton.Text = "Load input data"
        Me.LoadINputDataButton.UseVisualStyleBackColor = True
        Me.LoadINputDataButton.Name = "LoadINputDataButton"
        '
        'SaveInputDataButton
        '
        Me.SaveInputDataButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular)
        Me.SaveInputDataButton.Location = New System.Drawing.Point(330, 146)
        Me.SaveInputDataButton.Size = New System.Drawing.Size(160, 30)
        Me.SaveInputDataButton.TabIndex = 15
        Me.SaveInputDataButton.Text = "Save input data"
        Me.SaveInputDataButton.UseVisualStyleBackColor = True
        Me.SaveInputDataButton.Name = "SaveInputDataButton"
        '
        'BackButton
        '
        Me.BackButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.BackButton.Location = New System.Drawing.Point(330, 210)
        Me.BackButton.Size = New System.Drawing.Size(160, 39)
        Me.BackButton.TabIndex = 16
        Me.BackButton.Text = "Back"
        Me.BackButton.UseVisualStyleBackColor = True
        Me.BackButton.Name = "BackButton"
        '
        'OverTextBox
        '
        Me.OverTextBox.Location = New System.Drawing.Point(12, 186)
        Me.OverTextBox.Size = New System.Drawing.Size(110, 20)
        Me.OverTextBox.TabIndex = 17
        Me.OverTextBox.Text = "Method of limits"
        Me.OverTextBox.ReadOnly = True
        Me.OverTextBox.Visible = False
        Me.OverTextBox.Name = "OverTextBox"
        '
        'RunNumberTextBox
        '
        Me.RunNumberTextBox.Location = New System.Drawing.Point(130, 186)
        Me.RunNumberTextBox.Size = New System.Drawing.Size(100, 20)
        Me.RunNumberTextBox.TabIndex = 18
        Me.RunNumberTextBox.Text = ""
        Me.RunNumberTextBox.ReadOnly = True
        Me.RunNumberTextBox.Visible = False
        Me.RunNumberTextBox.Name = "RunNumberTextBox"
        '
        'X1TextBox
        '
        Me.X1TextBox.BackColor = System.Drawing.Color.Lime
        Me.X1TextBox.Location = New System.Drawing.Point(12, 220)
        Me.X1TextBox.ReadOnly = True
        Me.X1TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X1TextBox.TabIndex = 19
        Me.X1TextBox.TabStop = False
        Me.X1TextBox.Visible = False
        Me.X1TextBox.Name = "X1TextBox"
        '
        'X2TextBox
        '
        Me.X2TextBox.BackColor = System.Drawing.Color.Lime
        Me.X2TextBox.Location = New System.Drawing.Point(38, 220)
        Me.X2TextBox.ReadOnly = True
        Me.X2TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X2TextBox.TabIndex = 20
        Me.X2TextBox.TabStop = False
        Me.X2TextBox.Visible = False
        Me.X2TextBox.Name = "X2TextBox"
        '
        'X3TextBox
        '
        Me.X3TextBox.BackColor = System.Drawing.Color.Lime
        Me.X3TextBox.Location = New System.Drawing.Point(64, 220)
        Me.X3TextBox.ReadOnly = True
        Me.X3TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X3TextBox.TabIndex = 21
        Me.X3TextBox.TabStop = False
        Me.X3TextBox.Visible = False
        Me.X3TextBox.Name = "X3TextBox"
        '
        'X4TextBox
        '
        Me.X4TextBox.BackColor = System.Drawing.Color.Lime
        Me.X4TextBox.Location = New System.Drawing.Point(90, 220)
        Me.X4TextBox.ReadOnly = True
        Me.X4TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X4TextBox.TabIndex = 22
        Me.X4TextBox.TabStop = False
        Me.X4TextBox.Visible = False
        Me.X4TextBox.Name = "X4TextBox"
        '
        'X5TextBox
        '
        Me.X5TextBox.BackColor = System.Drawing.Color.Lime
        Me.X5TextBox.Location = New System.Drawing.Point(116, 220)
        Me.X5TextBox.ReadOnly = True
        Me.X5TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X5TextBox.TabIndex = 23
        Me.X5TextBox.TabStop = False
        Me.X5TextBox.Visible = False
        Me.X5TextBox.Name = "X5TextBox"
        '
        'X6TextBox
        '
        Me.X6TextBox.BackColor = System.Drawing.Color.Lime
        Me.X6TextBox.Location = New System.Drawing.Point(142, 220)
        Me.X6TextBox.ReadOnly = True
        Me.X6TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X6TextBox.TabIndex = 24
        Me.X6TextBox.TabStop = False
        Me.X6TextBox.Visible = False
        Me.X6TextBox.Name = "X6TextBox"
        '
        'X7TextBox
        '
        Me.X7TextBox.BackColor = System.Drawing.Color.Lime
        Me.X7TextBox.Location = New System.Drawing.Point(168, 220)
        Me.X7TextBox.ReadOnly = True
        Me.X7TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X7TextBox.TabIndex = 25
        Me.X7TextBox.TabStop = False
        Me.X7TextBox.Visible = False
        Me.X7TextBox.Name = "X7TextBox"
        '
        'X8TextBox
        '
        Me.X8TextBox.BackColor = System.Drawing.Color.Lime
        Me.X8TextBox.Location = New System.Drawing.Point(194, 220)
        Me.X8TextBox.ReadOnly = True
        Me.X8TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X8TextBox.TabIndex = 26
        Me.X8TextBox.TabStop = False
        Me.X8TextBox.Visible = False
        Me.X8TextBox.Name = "X8TextBox"
        '
        'BIN_MAIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(502, 261)
        Me.Controls.Add(Me.X8TextBox)
        Me.Controls.Add(Me.X7TextBox)
        Me.Controls.Add(Me.X6TextBox)
        Me.Controls.Add(Me.X5TextBox)
        Me.Controls.Add(Me.X4TextBox)
        Me.Controls.Add(Me.X3TextBox)
        Me.Controls.Add(Me.X2TextBox)
        Me.Controls.Add(Me.X1TextBox)
        Me.Controls.Add(Me.RunNumberTextBox)
        Me.Controls.Add(Me.OverTextBox)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.SaveInputDataButton)
        Me.Controls.Add(Me.LoadINputDataButton)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.ISITextBox)
        Me.Controls.Add(Me.ISILabel)
        Me.Controls.Add(Me.StimulusDurationTextBox)
        Me.Controls.Add(Me.StimulusDurationLabel)
        Me.Controls.Add(Me.SignalLevelInRightEarTextBox)
        Me.Controls.Add(Me.SignalLevelInRightEarLabel)
        Me.Controls.Add(Me.SignalLevelInLeftEarTextBox)
        Me.Controls.Add(Me.SignalLevelInLeftEarLabel)
        Me.Controls.Add(Me.ToneFrequencyTextBox)
        Me.Controls.Add(Me.ToneFrequencyLabel)
        Me.Controls.Add(Me.SubjectTextBox)
        Me.Controls.Add(Me.SubjectLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "BIN_MAIN"
        Me.Text = "TFSLF"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend SubjectLabel As System.Windows.Forms.Label
    Friend WithEvents SubjectTextBox As System.Windows.Forms.TextBox
    Friend ToneFrequencyLabel As System.Windows.Forms.Label
    Friend WithEvents ToneFrequencyTextBox As System.Windows.Forms.TextBox
    Friend SignalLevelInLeftEarLabel As System.Windows.Forms.Label
    Friend WithEvents SignalLevelInLeftEarTextBox As System.Windows.Forms.TextBox
    Friend SignalLevelInRightEarLabel As System.Windows.Forms.Label
    Friend WithEvents SignalLevelInRightEarTextBox As System.Windows.Forms.TextBox
    Friend StimulusDurationLabel As System.Windows.Forms.Label
    Friend WithEvents StimulusDurationTextBox As System.Windows.Forms.TextBox
    Friend ISILabel As System.Windows.Forms.Label
    Friend WithEvents ISITextBox As System.Windows.Forms.TextBox
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LoadINputDataButton As System.Windows.Forms.Button
    Friend WithEvents SaveInputDataButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents OverTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RunNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents X1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents X2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents X3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents X4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents X5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents X6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents X7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents X8TextBox As System.Windows.Forms.TextBox
End Class
