<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TFS1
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MaskingToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ABSTHToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LowestComponentLabel = New System.Windows.Forms.Label()
        Me.LowestComponentTextBox = New System.Windows.Forms.TextBox()
        Me.SecretGroupBox = New System.Windows.Forms.GroupBox()
        Me.SignaltypeLabel = New System.Windows.Forms.Label()
        Me.SignaltypeTextBox = New System.Windows.Forms.TextBox()
        Me.BandwidthTypeLabel = New System.Windows.Forms.Label()
        Me.BandwidthTypeTextBox = New System.Windows.Forms.TextBox()
        Me.BandwidthLabel = New System.Windows.Forms.Label()
        Me.BandwidthTextBox = New System.Windows.Forms.TextBox()
        Me.RandomLevelRangeForNoiseBandsLabel = New System.Windows.Forms.Label()
        Me.RandomLevelRangeForNoiseBandsTextBox = New System.Windows.Forms.TextBox()
        Me.DeviationTypeLabel = New System.Windows.Forms.Label()
        Me.DeviationTypeTextBox = New System.Windows.Forms.TextBox()
        Me.FMRateLabel = New System.Windows.Forms.Label()
        Me.FMRateTextBox = New System.Windows.Forms.TextBox()
        Me.FMStartingDeviationLabel = New System.Windows.Forms.Label()
        Me.FMStartingDeviationTextBox = New System.Windows.Forms.TextBox()
        Me.AMRateLabel = New System.Windows.Forms.Label()
        Me.AMRateTextBox = New System.Windows.Forms.TextBox()
        Me.AMDepthLabel = New System.Windows.Forms.Label()
        Me.AMDepthTextBox = New System.Windows.Forms.TextBox()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.PracticingButtonTFS = New System.Windows.Forms.Button()
        Me.DemoButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.ThButton = New System.Windows.Forms.Button()
        Me.SaveInputDataButton = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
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
        Me.MenuStrip1.SuspendLayout()
        Me.SecretGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MaskingToolStripMenuItem2, Me.ABSTHToolStripMenuItem2})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Size = New System.Drawing.Size(520, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Visible = False
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'MaskingToolStripMenuItem2
        '
        Me.MaskingToolStripMenuItem2.Text = "Masking"
        Me.MaskingToolStripMenuItem2.Name = "MaskingToolStripMenuItem2"
        '
        'ABSTHToolStripMenuItem2
        '
        Me.ABSTHToolStripMenuItem2.Text = "ABS TH"
        Me.ABSTHToolStripMenuItem2.Name = "ABSTHToolStripMenuItem2"
        '
        'LowestComponentLabel
        '
        Me.LowestComponentLabel.AutoSize = True
        Me.LowestComponentLabel.Location = New System.Drawing.Point(12, 36)
        Me.LowestComponentLabel.TabIndex = 1
        Me.LowestComponentLabel.Text = "Lowest component in the passband (Hz)"
        Me.LowestComponentLabel.Name = "LowestComponentLabel"
        '
        'LowestComponentTextBox
        '
        Me.LowestComponentTextBox.Location = New System.Drawing.Point(230, 33)
        Me.LowestComponentTextBox.Size = New System.Drawing.Size(80, 20)
        Me.LowestComponentTextBox.TabIndex = 2
        Me.LowestComponentTextBox.Text = "1800"
        Me.LowestComponentTextBox.Name = "LowestComponentTextBox"
        '
        'SecretGroupBox
        '
        Me.SecretGroupBox.Controls.Add(Me.SignaltypeLabel)
        Me.SecretGroupBox.Controls.Add(Me.SignaltypeTextBox)
        Me.SecretGroupBox.Controls.Add(Me.BandwidthTypeLabel)
        Me.SecretGroupBox.Controls.Add(Me.BandwidthTypeTextBox)
        Me.SecretGroupBox.Controls.Add(Me.BandwidthLabel)
        Me.SecretGroupBox.Controls.Add(Me.BandwidthTextBox)
        Me.SecretGroupBox.Controls.Add(Me.RandomLevelRangeForNoiseBandsLabel)
        Me.SecretGroupBox.Controls.Add(Me.RandomLevelRangeForNoiseBandsTextBox)
        Me.SecretGroupBox.Controls.Add(Me.DeviationTypeLabel)
        Me.SecretGroupBox.Controls.Add(Me.DeviationTypeTextBox)
        Me.SecretGroupBox.Controls.Add(Me.FMRateLabel)
        Me.SecretGroupBox.Controls.Add(Me.FMRateTextBox)
        Me.SecretGroupBox.Controls.Add(Me.FMStartingDeviationLabel)
        Me.SecretGroupBox.Controls.Add(Me.FMStartingDeviationTextBox)
        Me.SecretGroupBox.Controls.Add(Me.AMRateLabel)
        Me.SecretGroupBox.Controls.Add(Me.AMRateTextBox)
        Me.SecretGroupBox.Controls.Add(Me.AMDepthLabel)
        Me.SecretGroupBox.Controls.Add(Me.AMDepthTextBox)
        Me.SecretGroupBox.Location = New System.Drawing.Point(12, 64)
        Me.SecretGroupBox.Size = New System.Drawing.Size(300, 262)
        Me.SecretGroupBox.TabIndex = 3
        Me.SecretGroupBox.TabStop = False
        Me.SecretGroupBox.Text = "Signal"
        Me.SecretGroupBox.Name = "SecretGroupBox"
        '
        'SignaltypeLabel
        '
        Me.SignaltypeLabel.AutoSize = True
        Me.SignaltypeLabel.Location = New System.Drawing.Point(8, 22)
        Me.SignaltypeLabel.TabIndex = 0
        Me.SignaltypeLabel.Text = "Signal type (S, F or noise bands)"
        Me.SignaltypeLabel.Name = "SignaltypeLabel"
        '
        'SignaltypeTextBox
        '
        Me.SignaltypeTextBox.Location = New System.Drawing.Point(214, 19)
        Me.SignaltypeTextBox.Size = New System.Drawing.Size(70, 20)
        Me.SignaltypeTextBox.TabIndex = 1
        Me.SignaltypeTextBox.Text = "S"
        Me.SignaltypeTextBox.Name = "SignaltypeTextBox"
        '
        'BandwidthTypeLabel
        '
        Me.BandwidthTypeLabel.AutoSize = True
        Me.BandwidthTypeLabel.Location = New System.Drawing.Point(8, 48)
        Me.BandwidthTypeLabel.TabIndex = 2
        Me.BandwidthTypeLabel.Text = "Bandwidth type (CON or REL)"
        Me.BandwidthTypeLabel.Name = "BandwidthTypeLabel"
        '
        'BandwidthTypeTextBox
        '
        Me.BandwidthTypeTextBox.Location = New System.Drawing.Point(214, 45)
        Me.BandwidthTypeTextBox.Size = New System.Drawing.Size(70, 20)
        Me.BandwidthTypeTextBox.TabIndex = 3
        Me.BandwidthTypeTextBox.Text = "CON"
        Me.BandwidthTypeTextBox.Name = "BandwidthTypeTextBox"
        '
        'BandwidthLabel
        '
        Me.BandwidthLabel.AutoSize = True
        Me.BandwidthLabel.Location = New System.Drawing.Point(8, 74)
        Me.BandwidthLabel.TabIndex = 4
        Me.BandwidthLabel.Text = "Bandwidth (Hz, or share of the centre)"
        Me.BandwidthLabel.Name = "BandwidthLabel"
        '
        'BandwidthTextBox
        '
        Me.BandwidthTextBox.Location = New System.Drawing.Point(214, 71)
        Me.BandwidthTextBox.Size = New System.Drawing.Size(70, 20)
        Me.BandwidthTextBox.TabIndex = 5
        Me.BandwidthTextBox.Text = "50"
        Me.BandwidthTextBox.Name = "BandwidthTextBox"
        '
        'RandomLevelRangeForNoiseBandsLabel
        '
        Me.RandomLevelRangeForNoiseBandsLabel.AutoSize = True
        Me.RandomLevelRangeForNoiseBandsLabel.Location = New System.Drawing.Point(8, 100)
        Me.RandomLevelRangeForNoiseBandsLabel.TabIndex = 6
        Me.RandomLevelRangeForNoiseBandsLabel.Text = "Level rove of the bands (dB)"
        Me.RandomLevelRangeForNoiseBandsLabel.Name = "RandomLevelRangeForNoiseBandsLabel"
        '
        'RandomLevelRangeForNoiseBandsTextBox
        '
        Me.RandomLevelRangeForNoiseBandsTextBox.Location = New System.Drawing.Point(214, 97)
        Me.RandomLevelRangeForNoiseBandsTextBox.Size = New System.Drawing.Size(70, 20)
        Me.RandomLevelRangeForNoiseBandsTextBox.TabIndex = 7
        Me.RandomLevelRangeForNoiseBandsTextBox.Text = "0"
        Me.RandomLevelRangeForNoiseBandsTextBox.Name = "RandomLevelRangeForNoiseBandsTextBox"
        '
        'DeviationTypeLabel
        '
        Me.DeviationTypeLabel.AutoSize = True
        Me.DeviationTypeLabel.Location = New System.Drawing.Point(8, 126)
        Me.DeviationTypeLabel.TabIndex = 8
        Me.DeviationTypeLabel.Text = "FM deviation type (CON or REL)"
        Me.DeviationTypeLabel.Name = "DeviationTypeLabel"
        '
        'DeviationTypeTextBox
        '
        Me.DeviationTypeTextBox.Location = New System.Drawing.Point(214, 123)
        Me.DeviationTypeTextBox.Size = New System.Drawing.Size(70, 20)
        Me.DeviationTypeTextBox.TabIndex = 9
        Me.DeviationTypeTextBox.Text = "CON"
        Me.DeviationTypeTextBox.Name = "DeviationTypeTextBox"
        '
        'FMRateLabel
        '
        Me.FMRateLabel.AutoSize = True
        Me.FMRateLabel.Location = New System.Drawing.Point(8, 152)
        Me.FMRateLabel.TabIndex = 10
        Me.FMRateLabel.Text = "FM rate (Hz)"
        Me.FMRateLabel.Name = "FMRateLabel"
        '
        'FMRateTextBox
        '
        Me.FMRateTextBox.Location = New System.Drawing.Point(214, 149)
        Me.FMRateTextBox.Size = New System.Drawing.Size(70, 20)
        Me.FMRateTextBox.TabIndex = 11
        Me.FMRateTextBox.Text = "5"
        Me.FMRateTextBox.Name = "FMRateTextBox"
        '
        'FMStartingDeviationLabel
        '
        Me.FMStartingDeviationLabel.AutoSize = True
        Me.FMStartingDeviationLabel.Location = New System.Drawing.Point(8, 178)
        Me.FMStartingDeviationLabel.TabIndex = 12
        Me.FMStartingDeviationLabel.Text = "FM deviation"
        Me.FMStartingDeviationLabel.Name = "FMStartingDeviationLabel"
        '
        'FMStartingDeviationTextBox
        '
        Me.FMStartingDeviationTextBox.Location = New System.Drawing.Point(214, 175)
        Me.FMStartingDeviationTextBox.Size = New System.Drawing.Size(70, 20)
        Me.FMStartingDeviationTextBox.TabIndex = 13
        Me.FMStartingDeviationTextBox.Text = "20"
        Me.FMStartingDeviationTextBox.Name = "FMStartingDeviationTextBox"
        '
        'AMRateLabel
        '
        Me.AMRateLabel.AutoSize = True
        Me.AMRateLabel.Location = New System.Drawing.Point(8, 204)
        Me.AMRateLabel.TabIndex = 14
        Me.AMRateLabel.Text = "AM rate (Hz)"
        Me.AMRateLabel.Name = "AMRateLabel"
        '
        'AMRateTextBox
        '
        Me.AMRateTextBox.Location = New System.Drawing.Point(214, 201)
        Me.AMRateTextBox.Size = New System.Drawing.Size(70, 20)
        Me.AMRateTextBox.TabIndex = 15
        Me.AMRateTextBox.Text = "8"
        Me.AMRateTextBox.Name = "AMRateTextBox"
        '
        'AMDepthLabel
        '
        Me.AMDepthLabel.AutoSize = True
        Me.AMDepthLabel.Location = New System.Drawing.Point(8, 230)
        Me.AMDepthLabel.TabIndex = 16
        Me.AMDepthLabel.Text = "AM depth (%)"
        Me.AMDepthLabel.Name = "AMDepthLabel"
        '
        'AMDepthTextBox
        '
        Me.AMDepthTextBox.Location = New System.Drawing.Point(214, 227)
        Me.AMDepthTextBox.Size = New System.Drawing.Size(70, 20)
        Me.AMDepthTextBox.TabIndex = 17
        Me.AMDepthTextBox.Text = "50"
        Me.AMDepthTextBox.Name = "AMDepthTextBox"
        '
        'StartButton
        '
        Me.StartButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.StartButton.Location = New System.Drawing.Point(340, 36)
        Me.StartButton.Size = New System.Drawing.Size(160, 45)
        Me.StartButton.TabIndex = 4
        Me.StartButton.Text = "Start"
        Me.StartButton.UseVisualStyleBackColor = True
        Me.StartButton.Name = "StartButton"
        '
        'PracticingButtonTFS
        '
        Me.PracticingButtonTFS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.PracticingButtonTFS.Location = New System.Drawing.Point(340, 90)
        Me.PracticingButtonTFS.Size = New System.Drawing.Size(160, 39)
        Me.PracticingButtonTFS.TabIndex = 5
        Me.PracticingButtonTFS.Text = "Practice"
        Me.PracticingButtonTFS.UseVisualStyleBackColor = True
        Me.PracticingButtonTFS.Name = "PracticingButtonTFS"
        '
        'DemoButton
        '
        Me.DemoButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.DemoButton.Location = New System.Drawing.Point(340, 138)
        Me.DemoButton.Size = New System.Drawing.Size(160, 39)
        Me.DemoButton.TabIndex = 6
        Me.DemoButton.Text = "Demo"
        Me.DemoButton.UseVisualStyleBackColor = True
        Me.DemoButton.Name = "DemoButton"
        '
        'BackButton
        '
        Me.BackButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.BackButton.Location = New System.Drawing.Point(340, 287)
        Me.BackButton.Size = New System.Drawing.Size(160, 39)
        Me.BackButton.TabIndex = 7
        Me.BackButton.Text = "Back"
        Me.BackButton.UseVisualStyleBackColor = True
        Me.BackButton.Name = "BackButton"
        '
        'NoButton
        '
        Me.NoButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.NoButton.Location = New System.Drawing.Point(340, 186)
        Me.NoButton.Size = New System.Drawing.Size(50, 30)
        Me.NoButton.TabIndex = 8
        Me.NoButton.Text = "No"
        Me.NoButton.UseVisualStyleBackColor = True
        Me.NoButton.Visible = False
        Me.NoButton.Name = "NoButton"
        '
        'ThButton
        '
        Me.ThButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ThButton.Location = New System.Drawing.Point(395, 186)
        Me.ThButton.Size = New System.Drawing.Size(50, 30)
        Me.ThButton.TabIndex = 9
        Me.ThButton.Text = "Th"
        Me.ThButton.UseVisualStyleBackColor = True
        Me.ThButton.Visible = False
        Me.ThButton.Name = "ThButton"
        '
        'SaveInputDataButton
        '
        Me.SaveInputDataButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.SaveInputDataButton.Location = New System.Drawing.Point(450, 186)
        Me.SaveInputDataButton.Size = New System.Drawing.Size(50, 30)
        Me.SaveInputDataButton.TabIndex = 10
        Me.SaveInputDataButton.Text = "Save"
        Me.SaveInputDataButton.UseVisualStyleBackColor = True
        Me.SaveInputDataButton.Visible = False
        Me.SaveInputDataButton.Name = "SaveInputDataButton"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(340, 225)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Shift at"
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Visible = False
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(390, 225)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "its maximum"
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Visible = False
        Me.Label7.Name = "Label7"
        '
        'OverTextBox
        '
        Me.OverTextBox.Location = New System.Drawing.Point(340, 250)
        Me.OverTextBox.Size = New System.Drawing.Size(80, 20)
        Me.OverTextBox.TabIndex = 13
        Me.OverTextBox.Text = "Fixed shift"
        Me.OverTextBox.ReadOnly = True
        Me.OverTextBox.Visible = False
        Me.OverTextBox.Name = "OverTextBox"
        '
        'RunNumberTextBox
        '
        Me.RunNumberTextBox.Location = New System.Drawing.Point(425, 250)
        Me.RunNumberTextBox.Size = New System.Drawing.Size(75, 20)
        Me.RunNumberTextBox.TabIndex = 14
        Me.RunNumberTextBox.Text = ""
        Me.RunNumberTextBox.ReadOnly = True
        Me.RunNumberTextBox.Visible = False
        Me.RunNumberTextBox.Name = "RunNumberTextBox"
        '
        'X1TextBox
        '
        Me.X1TextBox.BackColor = System.Drawing.Color.Lime
        Me.X1TextBox.Location = New System.Drawing.Point(12, 336)
        Me.X1TextBox.ReadOnly = True
        Me.X1TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X1TextBox.TabIndex = 15
        Me.X1TextBox.TabStop = False
        Me.X1TextBox.Visible = False
        Me.X1TextBox.Name = "X1TextBox"
        '
        'X2TextBox
        '
        Me.X2TextBox.BackColor = System.Drawing.Color.Lime
        Me.X2TextBox.Location = New System.Drawing.Point(38, 336)
        Me.X2TextBox.ReadOnly = True
        Me.X2TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X2TextBox.TabIndex = 16
        Me.X2TextBox.TabStop = False
        Me.X2TextBox.Visible = False
        Me.X2TextBox.Name = "X2TextBox"
        '
        'X3TextBox
        '
        Me.X3TextBox.BackColor = System.Drawing.Color.Lime
        Me.X3TextBox.Location = New System.Drawing.Point(64, 336)
        Me.X3TextBox.ReadOnly = True
        Me.X3TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X3TextBox.TabIndex = 17
        Me.X3TextBox.TabStop = False
        Me.X3TextBox.Visible = False
        Me.X3TextBox.Name = "X3TextBox"
        '
        'X4TextBox
        '
        Me.X4TextBox.BackColor = System.Drawing.Color.Lime
        Me.X4TextBox.Location = New System.Drawing.Point(90, 336)
        Me.X4TextBox.ReadOnly = True
        Me.X4TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X4TextBox.TabIndex = 18
        Me.X4TextBox.TabStop = False
        Me.X4TextBox.Visible = False
        Me.X4TextBox.Name = "X4TextBox"
        '
        'X5TextBox
        '
        Me.X5TextBox.BackColor = System.Drawing.Color.Lime
        Me.X5TextBox.Location = New System.Drawing.Point(116, 336)
        Me.X5TextBox.ReadOnly = True
        Me.X5TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X5TextBox.TabIndex = 19
        Me.X5TextBox.TabStop = False
        Me.X5TextBox.Visible = False
        Me.X5TextBox.Name = "X5TextBox"
        '
        'X6TextBox
        '
        Me.X6TextBox.BackColor = System.Drawing.Color.Lime
        Me.X6TextBox.Location = New System.Drawing.Point(142, 336)
        Me.X6TextBox.ReadOnly = True
        Me.X6TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X6TextBox.TabIndex = 20
        Me.X6TextBox.TabStop = False
        Me.X6TextBox.Visible = False
        Me.X6TextBox.Name = "X6TextBox"
        '
        'X7TextBox
        '
        Me.X7TextBox.BackColor = System.Drawing.Color.Lime
        Me.X7TextBox.Location = New System.Drawing.Point(168, 336)
        Me.X7TextBox.ReadOnly = True
        Me.X7TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X7TextBox.TabIndex = 21
        Me.X7TextBox.TabStop = False
        Me.X7TextBox.Visible = False
        Me.X7TextBox.Name = "X7TextBox"
        '
        'X8TextBox
        '
        Me.X8TextBox.BackColor = System.Drawing.Color.Lime
        Me.X8TextBox.Location = New System.Drawing.Point(194, 336)
        Me.X8TextBox.ReadOnly = True
        Me.X8TextBox.Size = New System.Drawing.Size(20, 20)
        Me.X8TextBox.TabIndex = 22
        Me.X8TextBox.TabStop = False
        Me.X8TextBox.Visible = False
        Me.X8TextBox.Name = "X8TextBox"
        '
        'TFS1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 368)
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
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.SaveInputDataButton)
        Me.Controls.Add(Me.ThButton)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.DemoButton)
        Me.Controls.Add(Me.PracticingButtonTFS)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.SecretGroupBox)
        Me.Controls.Add(Me.LowestComponentTextBox)
        Me.Controls.Add(Me.LowestComponentLabel)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "TFS1"
        Me.Text = "TFS1"
        Me.MenuStrip1.ResumeLayout(False)
        Me.SecretGroupBox.ResumeLayout(False)
        Me.SecretGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MaskingToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ABSTHToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend LowestComponentLabel As System.Windows.Forms.Label
    Friend WithEvents LowestComponentTextBox As System.Windows.Forms.TextBox
    Friend SecretGroupBox As System.Windows.Forms.GroupBox
    Friend SignaltypeLabel As System.Windows.Forms.Label
    Friend WithEvents SignaltypeTextBox As System.Windows.Forms.TextBox
    Friend BandwidthTypeLabel As System.Windows.Forms.Label
    Friend WithEvents BandwidthTypeTextBox As System.Windows.Forms.TextBox
    Friend BandwidthLabel As System.Windows.Forms.Label
    Friend WithEvents BandwidthTextBox As System.Windows.Forms.TextBox
    Friend RandomLevelRangeForNoiseBandsLabel As System.Windows.Forms.Label
    Friend WithEvents RandomLevelRangeForNoiseBandsTextBox As System.Windows.Forms.TextBox
    Friend DeviationTypeLabel As System.Windows.Forms.Label
    Friend WithEvents DeviationTypeTextBox As System.Windows.Forms.TextBox
    Friend FMRateLabel As System.Windows.Forms.Label
    Friend WithEvents FMRateTextBox As System.Windows.Forms.TextBox
    Friend FMStartingDeviationLabel As System.Windows.Forms.Label
    Friend WithEvents FMStartingDeviationTextBox As System.Windows.Forms.TextBox
    Friend AMRateLabel As System.Windows.Forms.Label
    Friend WithEvents AMRateTextBox As System.Windows.Forms.TextBox
    Friend AMDepthLabel As System.Windows.Forms.Label
    Friend WithEvents AMDepthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents PracticingButtonTFS As System.Windows.Forms.Button
    Friend WithEvents DemoButton As System.Windows.Forms.Button
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents NoButton As System.Windows.Forms.Button
    Friend WithEvents ThButton As System.Windows.Forms.Button
    Friend WithEvents SaveInputDataButton As System.Windows.Forms.Button
    Friend Label6 As System.Windows.Forms.Label
    Friend Label7 As System.Windows.Forms.Label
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
