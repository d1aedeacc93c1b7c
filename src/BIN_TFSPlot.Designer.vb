<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BIN_TFSPlot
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BIN_TFSPlot))
        Me.SaveJPEGButton = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BackToTFS1Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'SaveJPEGButton
        '
        Me.SaveJPEGButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.SaveJPEGButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SaveJPEGButton.Location = New System.Drawing.Point(12, 645)
        Me.SaveJPEGButton.Name = "SaveJPEGButton"
        Me.SaveJPEGButton.Size = New System.Drawing.Size(128, 30)
        Me.SaveJPEGButton.TabIndex = 4
        Me.SaveJPEGButton.Text = "Save in JPEG"
        Me.SaveJPEGButton.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000000
        '
        'BackToTFS1Button
        '
        Me.BackToTFS1Button.BackColor = System.Drawing.SystemColors.ControlDark
        Me.BackToTFS1Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BackToTFS1Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.BackToTFS1Button.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BackToTFS1Button.Location = New System.Drawing.Point(934, 635)
        Me.BackToTFS1Button.Name = "BackToTFS1Button"
        Me.BackToTFS1Button.Size = New System.Drawing.Size(162, 40)
        Me.BackToTFS1Button.TabIndex = 3
        Me.BackToTFS1Button.Text = "Back to TFSLF"
        Me.BackToTFS1Button.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(190, 655)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'BIN_TFSPlot
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1104, 698)
        Me.ControlBox = False
        Me.Controls.Add(Me.SaveJPEGButton)
        Me.Controls.Add(Me.BackToTFS1Button)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1110, 730)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1110, 730)
        Me.Name = "TFS Plot"
        Me.Text = "TFS_LF Plot"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SaveJPEGButton As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BackToTFS1Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
