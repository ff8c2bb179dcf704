<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SlideControl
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
        Me.PreviousButton = New System.Windows.Forms.Button
        Me.NextButton = New System.Windows.Forms.Button
        Me.SlideNum = New System.Windows.Forms.TextBox
        Me.SlideLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'PreviousButton
        '
        Me.PreviousButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PreviousButton.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.PreviousButton.Location = New System.Drawing.Point(2, 2)
        Me.PreviousButton.Name = "PreviousButton"
        Me.PreviousButton.Size = New System.Drawing.Size(60, 24)
        Me.PreviousButton.TabIndex = 0
        Me.PreviousButton.Text = "Previous"
        Me.PreviousButton.UseVisualStyleBackColor = True
        '
        'NextButton
        '
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NextButton.Font = New System.Drawing.Font("Segoe UI Semibold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NextButton.Location = New System.Drawing.Point(182, 2)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(60, 24)
        Me.NextButton.TabIndex = 1
        Me.NextButton.Text = "Next"
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'SlideNum
        '
        Me.SlideNum.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SlideNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SlideNum.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SlideNum.Location = New System.Drawing.Point(65, 3)
        Me.SlideNum.MaxLength = 4
        Me.SlideNum.Name = "SlideNum"
        Me.SlideNum.Size = New System.Drawing.Size(50, 22)
        Me.SlideNum.TabIndex = 2
        Me.SlideNum.Text = "0"
        Me.SlideNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SlideLabel
        '
        Me.SlideLabel.AutoSize = True
        Me.SlideLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SlideLabel.ForeColor = System.Drawing.Color.Maroon
        Me.SlideLabel.Location = New System.Drawing.Point(116, 6)
        Me.SlideLabel.Name = "SlideLabel"
        Me.SlideLabel.Size = New System.Drawing.Size(24, 17)
        Me.SlideLabel.TabIndex = 3
        Me.SlideLabel.Text = "/ ?"
        '
        'SlideControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(244, 28)
        Me.Controls.Add(Me.SlideLabel)
        Me.Controls.Add(Me.SlideNum)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.PreviousButton)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(100, 100)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(300, 125)
        Me.MinimizeBox = False
        Me.Name = "SlideControl"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Slideshow"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PreviousButton As System.Windows.Forms.Button
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents SlideNum As System.Windows.Forms.TextBox
    Friend WithEvents SlideLabel As System.Windows.Forms.Label
End Class
