<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TFS1FinalRes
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
        Me.ThresholdTextBox = New System.Windows.Forms.TextBox()
        Me.SDTextBox = New System.Windows.Forms.TextBox()
        Me.BackToTFS1Button = New System.Windows.Forms.Button()
        Me.QUITButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ThresholdTextBox
        '
        Me.ThresholdTextBox.Location = New System.Drawing.Point(12, 12)
        Me.ThresholdTextBox.Size = New System.Drawing.Size(360, 26)
        Me.ThresholdTextBox.TabIndex = 0
        Me.ThresholdTextBox.Text = ""
        Me.ThresholdTextBox.ReadOnly = True
        Me.ThresholdTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ThresholdTextBox.Name = "ThresholdTextBox"
        '
        'SDTextBox
        '
        Me.SDTextBox.Location = New System.Drawing.Point(12, 46)
        Me.SDTextBox.Size = New System.Drawing.Size(360, 26)
        Me.SDTextBox.TabIndex = 1
        Me.SDTextBox.Text = ""
        Me.SDTextBox.ReadOnly = True
        Me.SDTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
        Me.SDTextBox.Name = "SDTextBox"
        '
        'BackToTFS1Button
        '
        Me.BackToTFS1Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.BackToTFS1Button.Location = New System.Drawing.Point(12, 90)
        Me.BackToTFS1Button.Size = New System.Drawing.Size(162, 40)
        Me.BackToTFS1Button.TabIndex = 2
        Me.BackToTFS1Button.Text = "Back to TFS1"
        Me.BackToTFS1Button.UseVisualStyleBackColor = True
        Me.BackToTFS1Button.Name = "BackToTFS1Button"
        '
        'QUITButton
        '
        Me.QUITButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.QUITButton.Location = New System.Drawing.Point(256, 90)
        Me.QUITButton.Size = New System.Drawing.Size(116, 40)
        Me.QUITButton.TabIndex = 3
        Me.QUITButton.Text = "QUIT"
        Me.QUITButton.UseVisualStyleBackColor = True
        Me.QUITButton.Name = "QUITButton"
        '
        'TFS1FinalRes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 160)
        Me.Controls.Add(Me.QUITButton)
        Me.Controls.Add(Me.BackToTFS1Button)
        Me.Controls.Add(Me.SDTextBox)
        Me.Controls.Add(Me.ThresholdTextBox)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "TFS1FinalRes"
        Me.Text = "TFS1 results"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ThresholdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BackToTFS1Button As System.Windows.Forms.Button
    Friend WithEvents QUITButton As System.Windows.Forms.Button
End Class
