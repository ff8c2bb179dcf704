<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BtnPrev = New System.Windows.Forms.Button()
        Me.LstAuto = New System.Windows.Forms.ListBox()
        Me.TxtFile = New System.Windows.Forms.TextBox()
        Me.TxtTitle = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BtnExpand = New System.Windows.Forms.Button()
        Me.BtnShrink = New System.Windows.Forms.Button()
        Me.LblScale = New System.Windows.Forms.Label()
        Me.BtnUp = New System.Windows.Forms.Button()
        Me.BtnDown = New System.Windows.Forms.Button()
        Me.BtnLeft = New System.Windows.Forms.Button()
        Me.BtnRight = New System.Windows.Forms.Button()
        Me.LblSizeHoriz = New System.Windows.Forms.Label()
        Me.LblSizeVert = New System.Windows.Forms.Label()
        Me.LblAspect = New System.Windows.Forms.Label()
        Me.LblHoriz = New System.Windows.Forms.Label()
        Me.LblVert = New System.Windows.Forms.Label()
        Me.BtnRestart = New System.Windows.Forms.Button()
        Me.BtnNext = New System.Windows.Forms.Button()
        Me.BtnAuto = New System.Windows.Forms.Button()
        Me.BtnEnd = New System.Windows.Forms.Button()
        Me.LblIFile = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.BtnSeek = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox1.Location = New System.Drawing.Point(100, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1600, 900)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'BtnPrev
        '
        Me.BtnPrev.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnPrev.Location = New System.Drawing.Point(1721, 749)
        Me.BtnPrev.Name = "BtnPrev"
        Me.BtnPrev.Size = New System.Drawing.Size(75, 30)
        Me.BtnPrev.TabIndex = 5
        Me.BtnPrev.Text = "Prev"
        Me.BtnPrev.UseVisualStyleBackColor = True
        '
        'LstAuto
        '
        Me.LstAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAuto.FormattingEnabled = True
        Me.LstAuto.ItemHeight = 16
        Me.LstAuto.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "12", "14", "16", "18", "20", "25", "30"})
        Me.LstAuto.Location = New System.Drawing.Point(1721, 359)
        Me.LstAuto.Name = "LstAuto"
        Me.LstAuto.Size = New System.Drawing.Size(37, 276)
        Me.LstAuto.TabIndex = 6
        Me.LstAuto.Visible = False
        '
        'TxtFile
        '
        Me.TxtFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFile.Location = New System.Drawing.Point(100, 962)
        Me.TxtFile.MinimumSize = New System.Drawing.Size(600, 26)
        Me.TxtFile.Name = "TxtFile"
        Me.TxtFile.Size = New System.Drawing.Size(600, 26)
        Me.TxtFile.TabIndex = 7
        Me.TxtFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtTitle
        '
        Me.TxtTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTitle.Location = New System.Drawing.Point(719, 962)
        Me.TxtTitle.Name = "TxtTitle"
        Me.TxtTitle.Size = New System.Drawing.Size(1180, 35)
        Me.TxtTitle.TabIndex = 9
        Me.TxtTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtTitle.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'BtnExpand
        '
        Me.BtnExpand.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnExpand.Location = New System.Drawing.Point(1721, 785)
        Me.BtnExpand.Name = "BtnExpand"
        Me.BtnExpand.Size = New System.Drawing.Size(75, 33)
        Me.BtnExpand.TabIndex = 10
        Me.BtnExpand.Text = "Expand"
        Me.BtnExpand.UseVisualStyleBackColor = True
        '
        'BtnShrink
        '
        Me.BtnShrink.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnShrink.Location = New System.Drawing.Point(1721, 824)
        Me.BtnShrink.Name = "BtnShrink"
        Me.BtnShrink.Size = New System.Drawing.Size(75, 27)
        Me.BtnShrink.TabIndex = 11
        Me.BtnShrink.Text = "Shrink"
        Me.BtnShrink.UseVisualStyleBackColor = True
        '
        'LblScale
        '
        Me.LblScale.AutoSize = True
        Me.LblScale.Location = New System.Drawing.Point(1750, 445)
        Me.LblScale.Name = "LblScale"
        Me.LblScale.Size = New System.Drawing.Size(34, 13)
        Me.LblScale.TabIndex = 12
        Me.LblScale.Text = "Scale" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LblScale.Visible = False
        '
        'BtnUp
        '
        Me.BtnUp.Location = New System.Drawing.Point(1734, 472)
        Me.BtnUp.Name = "BtnUp"
        Me.BtnUp.Size = New System.Drawing.Size(75, 23)
        Me.BtnUp.TabIndex = 13
        Me.BtnUp.Text = "Up"
        Me.BtnUp.UseVisualStyleBackColor = True
        Me.BtnUp.Visible = False
        '
        'BtnDown
        '
        Me.BtnDown.Location = New System.Drawing.Point(1734, 530)
        Me.BtnDown.Name = "BtnDown"
        Me.BtnDown.Size = New System.Drawing.Size(75, 23)
        Me.BtnDown.TabIndex = 14
        Me.BtnDown.Text = "Down"
        Me.BtnDown.UseVisualStyleBackColor = True
        Me.BtnDown.Visible = False
        '
        'BtnLeft
        '
        Me.BtnLeft.Location = New System.Drawing.Point(1697, 501)
        Me.BtnLeft.Name = "BtnLeft"
        Me.BtnLeft.Size = New System.Drawing.Size(75, 23)
        Me.BtnLeft.TabIndex = 15
        Me.BtnLeft.Text = "Left"
        Me.BtnLeft.UseVisualStyleBackColor = True
        Me.BtnLeft.Visible = False
        '
        'BtnRight
        '
        Me.BtnRight.Location = New System.Drawing.Point(1778, 501)
        Me.BtnRight.Name = "BtnRight"
        Me.BtnRight.Size = New System.Drawing.Size(75, 23)
        Me.BtnRight.TabIndex = 16
        Me.BtnRight.Text = "Right"
        Me.BtnRight.UseVisualStyleBackColor = True
        Me.BtnRight.Visible = False
        '
        'LblSizeHoriz
        '
        Me.LblSizeHoriz.AutoSize = True
        Me.LblSizeHoriz.Location = New System.Drawing.Point(1750, 262)
        Me.LblSizeHoriz.Name = "LblSizeHoriz"
        Me.LblSizeHoriz.Size = New System.Drawing.Size(35, 13)
        Me.LblSizeHoriz.TabIndex = 17
        Me.LblSizeHoriz.Text = "SizeH"
        Me.LblSizeHoriz.Visible = False
        '
        'LblSizeVert
        '
        Me.LblSizeVert.AutoSize = True
        Me.LblSizeVert.Location = New System.Drawing.Point(1750, 323)
        Me.LblSizeVert.Name = "LblSizeVert"
        Me.LblSizeVert.Size = New System.Drawing.Size(34, 13)
        Me.LblSizeVert.TabIndex = 18
        Me.LblSizeVert.Text = "SizeV"
        Me.LblSizeVert.Visible = False
        '
        'LblAspect
        '
        Me.LblAspect.AutoSize = True
        Me.LblAspect.Location = New System.Drawing.Point(1750, 378)
        Me.LblAspect.Name = "LblAspect"
        Me.LblAspect.Size = New System.Drawing.Size(40, 13)
        Me.LblAspect.TabIndex = 19
        Me.LblAspect.Text = "Aspect"
        Me.LblAspect.Visible = False
        '
        'LblHoriz
        '
        Me.LblHoriz.AutoSize = True
        Me.LblHoriz.Location = New System.Drawing.Point(1750, 167)
        Me.LblHoriz.Name = "LblHoriz"
        Me.LblHoriz.Size = New System.Drawing.Size(31, 13)
        Me.LblHoriz.TabIndex = 20
        Me.LblHoriz.Text = "Horiz" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LblHoriz.Visible = False
        '
        'LblVert
        '
        Me.LblVert.AutoSize = True
        Me.LblVert.Location = New System.Drawing.Point(1750, 199)
        Me.LblVert.Name = "LblVert"
        Me.LblVert.Size = New System.Drawing.Size(26, 13)
        Me.LblVert.TabIndex = 21
        Me.LblVert.Text = "Vert"
        Me.LblVert.Visible = False
        '
        'BtnRestart
        '
        Me.BtnRestart.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRestart.Location = New System.Drawing.Point(1721, 678)
        Me.BtnRestart.Name = "BtnRestart"
        Me.BtnRestart.Size = New System.Drawing.Size(75, 31)
        Me.BtnRestart.TabIndex = 22
        Me.BtnRestart.Text = "ReStart"
        Me.BtnRestart.UseVisualStyleBackColor = True
        '
        'BtnNext
        '
        Me.BtnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnNext.Location = New System.Drawing.Point(1721, 715)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(75, 28)
        Me.BtnNext.TabIndex = 23
        Me.BtnNext.Text = "Next"
        Me.BtnNext.UseVisualStyleBackColor = True
        '
        'BtnAuto
        '
        Me.BtnAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAuto.Location = New System.Drawing.Point(1721, 857)
        Me.BtnAuto.Name = "BtnAuto"
        Me.BtnAuto.Size = New System.Drawing.Size(75, 28)
        Me.BtnAuto.TabIndex = 24
        Me.BtnAuto.Text = "Auto"
        Me.BtnAuto.UseVisualStyleBackColor = True
        '
        'BtnEnd
        '
        Me.BtnEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnEnd.Location = New System.Drawing.Point(1721, 891)
        Me.BtnEnd.Name = "BtnEnd"
        Me.BtnEnd.Size = New System.Drawing.Size(75, 27)
        Me.BtnEnd.TabIndex = 25
        Me.BtnEnd.Text = "Stop"
        Me.BtnEnd.UseVisualStyleBackColor = True
        '
        'LblIFile
        '
        Me.LblIFile.AutoSize = True
        Me.LblIFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIFile.Location = New System.Drawing.Point(1750, 50)
        Me.LblIFile.Name = "LblIFile"
        Me.LblIFile.Size = New System.Drawing.Size(0, 20)
        Me.LblIFile.TabIndex = 28
        Me.LblIFile.Visible = False
        '
        'BtnSeek
        '
        Me.BtnSeek.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSeek.Location = New System.Drawing.Point(1721, 649)
        Me.BtnSeek.Name = "BtnSeek"
        Me.BtnSeek.Size = New System.Drawing.Size(75, 23)
        Me.BtnSeek.TabIndex = 29
        Me.BtnSeek.Text = "Seek"
        Me.BtnSeek.UseVisualStyleBackColor = True
        Me.BtnSeek.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1924, 1061)
        Me.Controls.Add(Me.BtnSeek)
        Me.Controls.Add(Me.LblIFile)
        Me.Controls.Add(Me.BtnEnd)
        Me.Controls.Add(Me.BtnAuto)
        Me.Controls.Add(Me.BtnNext)
        Me.Controls.Add(Me.BtnRestart)
        Me.Controls.Add(Me.LblVert)
        Me.Controls.Add(Me.LblHoriz)
        Me.Controls.Add(Me.LblAspect)
        Me.Controls.Add(Me.LblSizeVert)
        Me.Controls.Add(Me.LblSizeHoriz)
        Me.Controls.Add(Me.BtnRight)
        Me.Controls.Add(Me.BtnLeft)
        Me.Controls.Add(Me.BtnDown)
        Me.Controls.Add(Me.BtnUp)
        Me.Controls.Add(Me.LblScale)
        Me.Controls.Add(Me.BtnShrink)
        Me.Controls.Add(Me.BtnExpand)
        Me.Controls.Add(Me.TxtTitle)
        Me.Controls.Add(Me.TxtFile)
        Me.Controls.Add(Me.LstAuto)
        Me.Controls.Add(Me.BtnPrev)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents BtnPrev As System.Windows.Forms.Button
    Friend WithEvents LstAuto As System.Windows.Forms.ListBox
    Friend WithEvents TxtFile As System.Windows.Forms.TextBox
    Friend WithEvents TxtTitle As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BtnExpand As System.Windows.Forms.Button
    Friend WithEvents BtnShrink As System.Windows.Forms.Button
    Friend WithEvents LblScale As System.Windows.Forms.Label
    Friend WithEvents BtnUp As System.Windows.Forms.Button
    Friend WithEvents BtnDown As System.Windows.Forms.Button
    Friend WithEvents BtnLeft As System.Windows.Forms.Button
    Friend WithEvents BtnRight As System.Windows.Forms.Button
    Friend WithEvents LblSizeHoriz As System.Windows.Forms.Label
    Friend WithEvents LblSizeVert As System.Windows.Forms.Label
    Friend WithEvents LblAspect As System.Windows.Forms.Label
    Friend WithEvents LblHoriz As System.Windows.Forms.Label
    Friend WithEvents LblVert As System.Windows.Forms.Label
    Friend WithEvents BtnRestart As System.Windows.Forms.Button
    Friend WithEvents BtnNext As System.Windows.Forms.Button
    Friend WithEvents BtnAuto As System.Windows.Forms.Button
    Friend WithEvents BtnEnd As System.Windows.Forms.Button
    Friend WithEvents LblIFile As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents BtnSeek As System.Windows.Forms.Button

End Class
