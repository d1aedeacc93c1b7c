<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResponseBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ResponseBox))
        Me.KeyBoardButton = New System.Windows.Forms.Button()
        Me.FeedbackTextBox = New System.Windows.Forms.TextBox()
        Me.QuestionTextBox = New System.Windows.Forms.TextBox()
        Me.ResponseButton2 = New System.Windows.Forms.Button()
        Me.ResponseButton1 = New System.Windows.Forms.Button()
        Me.BreakButton = New System.Windows.Forms.Button()
        Me.GCButton1 = New System.Windows.Forms.Button()
        Me.GCButton2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'KeyBoardButton
        '
        Me.KeyBoardButton.CausesValidation = False
        Me.KeyBoardButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.KeyBoardButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KeyBoardButton.Location = New System.Drawing.Point(12, 266)
        Me.KeyBoardButton.Name = "KeyBoardButton"
        Me.KeyBoardButton.Size = New System.Drawing.Size(116, 39)
        Me.KeyBoardButton.TabIndex = 62
        Me.KeyBoardButton.TabStop = False
        Me.KeyBoardButton.Text = "Keyboard"
        Me.KeyBoardButton.UseVisualStyleBackColor = True
        '
        'FeedbackTextBox
        '
        Me.FeedbackTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.FeedbackTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FeedbackTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 25.0!)
        Me.FeedbackTextBox.Location = New System.Drawing.Point(42, 215)
        Me.FeedbackTextBox.Name = "FeedbackTextBox"
        Me.FeedbackTextBox.Size = New System.Drawing.Size(357, 45)
        Me.FeedbackTextBox.TabIndex = 61
        Me.FeedbackTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.FeedbackTextBox.Visible = False
        '
        'QuestionTextBox
        '
        Me.QuestionTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.QuestionTextBox.Location = New System.Drawing.Point(45, 7)
        Me.QuestionTextBox.Name = "QuestionTextBox"
        Me.QuestionTextBox.ReadOnly = True
        Me.QuestionTextBox.Size = New System.Drawing.Size(367, 32)
        Me.QuestionTextBox.TabIndex = 60
        Me.QuestionTextBox.Text = "Which of the signals was fluctuating?"
        Me.QuestionTextBox.Visible = False
        '
        'ResponseButton2
        '
        Me.ResponseButton2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ResponseButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ResponseButton2.ForeColor = System.Drawing.Color.Black
        Me.ResponseButton2.Location = New System.Drawing.Point(226, 49)
        Me.ResponseButton2.Name = "ResponseButton2"
        Me.ResponseButton2.Size = New System.Drawing.Size(165, 160)
        Me.ResponseButton2.TabIndex = 56
        Me.ResponseButton2.Text = "2"
        Me.ResponseButton2.UseVisualStyleBackColor = False
        Me.ResponseButton2.Visible = False
        '
        'ResponseButton1
        '
        Me.ResponseButton1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ResponseButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ResponseButton1.ForeColor = System.Drawing.Color.Black
        Me.ResponseButton1.Location = New System.Drawing.Point(50, 49)
        Me.ResponseButton1.Name = "ResponseButton1"
        Me.ResponseButton1.Size = New System.Drawing.Size(165, 160)
        Me.ResponseButton1.TabIndex = 55
        Me.ResponseButton1.Text = "1"
        Me.ResponseButton1.UseVisualStyleBackColor = False
        Me.ResponseButton1.Visible = False
        '
        'BreakButton
        '
        Me.BreakButton.CausesValidation = False
        Me.BreakButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BreakButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BreakButton.Location = New System.Drawing.Point(307, 266)
        Me.BreakButton.Name = "BreakButton"
        Me.BreakButton.Size = New System.Drawing.Size(116, 39)
        Me.BreakButton.TabIndex = 63
        Me.BreakButton.TabStop = False
        Me.BreakButton.Text = "STOP"
        Me.BreakButton.UseVisualStyleBackColor = True
        '
        'GCButton1
        '
        Me.GCButton1.CausesValidation = False
        Me.GCButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GCButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GCButton1.Location = New System.Drawing.Point(168, 267)
        Me.GCButton1.Name = "GCButton1"
        Me.GCButton1.Size = New System.Drawing.Size(38, 39)
        Me.GCButton1.TabIndex = 64
        Me.GCButton1.TabStop = False
        Me.GCButton1.Text = "GC1"
        Me.GCButton1.UseVisualStyleBackColor = True
        Me.GCButton1.Visible = False
        '
        'GCButton2
        '
        Me.GCButton2.CausesValidation = False
        Me.GCButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GCButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GCButton2.Location = New System.Drawing.Point(237, 266)
        Me.GCButton2.Name = "GCButton2"
        Me.GCButton2.Size = New System.Drawing.Size(38, 39)
        Me.GCButton2.TabIndex = 65
        Me.GCButton2.TabStop = False
        Me.GCButton2.Text = "GC2"
        Me.GCButton2.UseVisualStyleBackColor = True
        Me.GCButton2.Visible = False
        '
        'ResponseBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 311)
        Me.ControlBox = False
        Me.Controls.Add(Me.GCButton2)
        Me.Controls.Add(Me.GCButton1)
        Me.Controls.Add(Me.BreakButton)
        Me.Controls.Add(Me.KeyBoardButton)
        Me.Controls.Add(Me.FeedbackTextBox)
        Me.Controls.Add(Me.QuestionTextBox)
        Me.Controls.Add(Me.ResponseButton2)
        Me.Controls.Add(Me.ResponseButton1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(600, 150)
        Me.Name = "ResponseBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KeyBoardButton As System.Windows.Forms.Button
    Friend WithEvents FeedbackTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QuestionTextBox As System.Windows.Forms.TextBox
    Public WithEvents ResponseButton2 As System.Windows.Forms.Button
    Public WithEvents ResponseButton1 As System.Windows.Forms.Button
    Friend WithEvents BreakButton As System.Windows.Forms.Button
    Friend WithEvents GCButton1 As System.Windows.Forms.Button
    Friend WithEvents GCButton2 As System.Windows.Forms.Button
End Class
