<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BIN_ResponseBox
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
        Me.QuestionTextBox = New System.Windows.Forms.TextBox()
        Me.ResponseButton1 = New System.Windows.Forms.Button()
        Me.ResponseButton2 = New System.Windows.Forms.Button()
        Me.FeedbackTextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'QuestionTextBox
        '
        Me.QuestionTextBox.Location = New System.Drawing.Point(45, 7)
        Me.QuestionTextBox.Size = New System.Drawing.Size(367, 32)
        Me.QuestionTextBox.TabIndex = 0
        Me.QuestionTextBox.Text = "Which interval was different?"
        Me.QuestionTextBox.ReadOnly = True
        Me.QuestionTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
        Me.QuestionTextBox.Name = "QuestionTextBox"
        '
        'ResponseButton1
        '
        Me.ResponseButton1.BackColor = System.Drawing.Color.LightGray
        Me.ResponseButton1.Enabled = False
        Me.ResponseButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular)
        Me.ResponseButton1.Location = New System.Drawing.Point(50, 49)
        Me.ResponseButton1.Size = New System.Drawing.Size(165, 160)
        Me.ResponseButton1.TabIndex = 1
        Me.ResponseButton1.Text = "1"
        Me.ResponseButton1.UseVisualStyleBackColor = False
        Me.ResponseButton1.Name = "ResponseButton1"
        '
        'ResponseButton2
        '
        Me.ResponseButton2.BackColor = System.Drawing.Color.LightGray
        Me.ResponseButton2.Enabled = False
        Me.ResponseButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular)
        Me.ResponseButton2.Location = New System.Drawing.Point(226, 49)
        Me.ResponseButton2.Size = New System.Drawing.Size(165, 160)
        Me.ResponseButton2.TabIndex = 2
        Me.ResponseButton2.Text = "2"
        Me.ResponseButton2.UseVisualStyleBackColor = False
        Me.ResponseButton2.Name = "ResponseButton2"
        '
        'FeedbackTextBox
        '
        Me.FeedbackTextBox.Location = New System.Drawing.Point(42, 215)
        Me.FeedbackTextBox.Size = New System.Drawing.Size(357, 45)
        Me.FeedbackTextBox.TabIndex = 3
        Me.FeedbackTextBox.Text = ""
        Me.FeedbackTextBox.ReadOnly = True
        Me.FeedbackTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular)
        Me.FeedbackTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.FeedbackTextBox.Name = "FeedbackTextBox"
        '
        'BIN_ResponseBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 300)
        Me.Controls.Add(Me.FeedbackTextBox)
        Me.Controls.Add(Me.ResponseButton2)
        Me.Controls.Add(Me.ResponseButton1)
        Me.Controls.Add(Me.QuestionTextBox)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.TopMost = True
        Me.Name = "BIN_ResponseBox"
        Me.Text = "TFSLF"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents QuestionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ResponseButton1 As System.Windows.Forms.Button
    Friend WithEvents ResponseButton2 As System.Windows.Forms.Button
    Friend WithEvents FeedbackTextBox As System.Windows.Forms.TextBox
End Class
