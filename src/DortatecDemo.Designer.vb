<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DortatecDemo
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
        Me.DortatecDemoComboBox = New System.Windows.Forms.ComboBox
        Me.DortatecDemoButton1 = New System.Windows.Forms.Button
        Me.DortatecDemoButton2 = New System.Windows.Forms.Button
        Me.DortatecDemoButtonBack = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'DortatecDemoComboBox
        '
        Me.DortatecDemoComboBox.BackColor = System.Drawing.SystemColors.Control
        Me.DortatecDemoComboBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DortatecDemoComboBox.FormattingEnabled = True
        Me.DortatecDemoComboBox.Items.AddRange(New Object() {"Sinusoidal tones", "Harmonic complexes"})
        Me.DortatecDemoComboBox.Location = New System.Drawing.Point(130, 12)
        Me.DortatecDemoComboBox.Name = "DortatecDemoComboBox"
        Me.DortatecDemoComboBox.Size = New System.Drawing.Size(266, 28)
        Me.DortatecDemoComboBox.TabIndex = 0
        '
        'DortatecDemoButton1
        '
        Me.DortatecDemoButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DortatecDemoButton1.Location = New System.Drawing.Point(69, 55)
        Me.DortatecDemoButton1.Name = "DortatecDemoButton1"
        Me.DortatecDemoButton1.Size = New System.Drawing.Size(172, 150)
        Me.DortatecDemoButton1.TabIndex = 1
        Me.DortatecDemoButton1.Text = "Steady"
        Me.DortatecDemoButton1.UseVisualStyleBackColor = True
        '
        'DortatecDemoButton2
        '
        Me.DortatecDemoButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DortatecDemoButton2.Location = New System.Drawing.Point(293, 55)
        Me.DortatecDemoButton2.Name = "DortatecDemoButton2"
        Me.DortatecDemoButton2.Size = New System.Drawing.Size(172, 150)
        Me.DortatecDemoButton2.TabIndex = 2
        Me.DortatecDemoButton2.Text = "Fluctuating"
        Me.DortatecDemoButton2.UseVisualStyleBackColor = True
        '
        'DortatecDemoButtonBack
        '
        Me.DortatecDemoButtonBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DortatecDemoButtonBack.Location = New System.Drawing.Point(431, 211)
        Me.DortatecDemoButtonBack.Name = "DortatecDemoButtonBack"
        Me.DortatecDemoButtonBack.Size = New System.Drawing.Size(81, 39)
        Me.DortatecDemoButtonBack.TabIndex = 3
        Me.DortatecDemoButtonBack.Text = "BACK"
        Me.DortatecDemoButtonBack.UseVisualStyleBackColor = True
        '
        'DortatecDemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 262)
        Me.ControlBox = False
        Me.Controls.Add(Me.DortatecDemoButtonBack)
        Me.Controls.Add(Me.DortatecDemoButton2)
        Me.Controls.Add(Me.DortatecDemoButton1)
        Me.Controls.Add(Me.DortatecDemoComboBox)
        Me.MaximumSize = New System.Drawing.Size(540, 300)
        Me.MinimumSize = New System.Drawing.Size(540, 300)
        Me.Name = "DortatecDemo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DortatecDemo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DortatecDemoComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DortatecDemoButton1 As System.Windows.Forms.Button
    Friend WithEvents DortatecDemoButton2 As System.Windows.Forms.Button
    Friend WithEvents DortatecDemoButtonBack As System.Windows.Forms.Button
End Class
