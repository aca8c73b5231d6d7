<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class btInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(btInfo))
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lbname = New System.Windows.Forms.Label()
        Me.lbmanufacturer = New System.Windows.Forms.Label()
        Me.lbserial = New System.Windows.Forms.Label()
        Me.lbchemistry = New System.Windows.Forms.Label()
        Me.lbdesigncapacity = New System.Windows.Forms.Label()
        Me.lbfullcharge = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbpower = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbchargingrate = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbdischargingrate = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lbpercent = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        DirectCast(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'lbname
        '
        Me.lbname.BackColor = System.Drawing.SystemColors.Info
        Me.lbname.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbname.Location = New System.Drawing.Point(162, 53)
        Me.lbname.Name = "lbname"
        Me.lbname.Size = New System.Drawing.Size(168, 24)
        Me.lbname.TabIndex = 5
        Me.lbname.Text = "N/A"
        Me.lbname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbmanufacturer
        '
        Me.lbmanufacturer.BackColor = System.Drawing.SystemColors.Info
        Me.lbmanufacturer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbmanufacturer.Location = New System.Drawing.Point(162, 77)
        Me.lbmanufacturer.Name = "lbmanufacturer"
        Me.lbmanufacturer.Size = New System.Drawing.Size(168, 24)
        Me.lbmanufacturer.TabIndex = 6
        Me.lbmanufacturer.Text = "N/A"
        Me.lbmanufacturer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbserial
        '
        Me.lbserial.BackColor = System.Drawing.SystemColors.Info
        Me.lbserial.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbserial.Location = New System.Drawing.Point(162, 101)
        Me.lbserial.Name = "lbserial"
        Me.lbserial.Size = New System.Drawing.Size(168, 24)
        Me.lbserial.TabIndex = 7
        Me.lbserial.Text = "N/A"
        Me.lbserial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbchemistry
        '
        Me.lbchemistry.BackColor = System.Drawing.SystemColors.Info
        Me.lbchemistry.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbchemistry.Location = New System.Drawing.Point(162, 125)
        Me.lbchemistry.Name = "lbchemistry"
        Me.lbchemistry.Size = New System.Drawing.Size(168, 24)
        Me.lbchemistry.TabIndex = 8
        Me.lbchemistry.Text = "N/A"
        Me.lbchemistry.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbdesigncapacity
        '
        Me.lbdesigncapacity.BackColor = System.Drawing.SystemColors.Info
        Me.lbdesigncapacity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbdesigncapacity.Location = New System.Drawing.Point(162, 149)
        Me.lbdesigncapacity.Name = "lbdesigncapacity"
        Me.lbdesigncapacity.Size = New System.Drawing.Size(168, 24)
        Me.lbdesigncapacity.TabIndex = 9
        Me.lbdesigncapacity.Text = "N/A"
        Me.lbdesigncapacity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbfullcharge
        '
        Me.lbfullcharge.BackColor = System.Drawing.SystemColors.Info
        Me.lbfullcharge.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbfullcharge.Location = New System.Drawing.Point(162, 173)
        Me.lbfullcharge.Name = "lbfullcharge"
        Me.lbfullcharge.Size = New System.Drawing.Size(168, 24)
        Me.lbfullcharge.TabIndex = 10
        Me.lbfullcharge.Text = "N/A"
        Me.lbfullcharge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(12, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 24)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Name"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(12, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 24)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Manufacturer"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(12, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 24)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Serial"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(12, 125)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 24)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Chemistry"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(12, 149)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 24)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Capacity"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Location = New System.Drawing.Point(12, 173)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 24)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Full Charge Capacity"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(12, 197)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(144, 24)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Power"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbpower
        '
        Me.lbpower.BackColor = System.Drawing.SystemColors.Info
        Me.lbpower.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbpower.Location = New System.Drawing.Point(162, 197)
        Me.lbpower.Name = "lbpower"
        Me.lbpower.Size = New System.Drawing.Size(168, 24)
        Me.lbpower.TabIndex = 19
        Me.lbpower.Text = "N/A"
        Me.lbpower.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(12, 272)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(318, 85)
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.icons8_check_24
        Me.PictureBox2.Location = New System.Drawing.Point(12, 414)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 22
        Me.PictureBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(40, 420)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Info"
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(12, 221)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 24)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Charge Rate"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbchargingrate
        '
        Me.lbchargingrate.BackColor = System.Drawing.SystemColors.Info
        Me.lbchargingrate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbchargingrate.Location = New System.Drawing.Point(162, 221)
        Me.lbchargingrate.Name = "lbchargingrate"
        Me.lbchargingrate.Size = New System.Drawing.Size(168, 24)
        Me.lbchargingrate.TabIndex = 24
        Me.lbchargingrate.Text = "N/A"
        Me.lbchargingrate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Location = New System.Drawing.Point(12, 245)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(144, 24)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Drop Rate"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbdischargingrate
        '
        Me.lbdischargingrate.BackColor = System.Drawing.SystemColors.Info
        Me.lbdischargingrate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbdischargingrate.Location = New System.Drawing.Point(162, 245)
        Me.lbdischargingrate.Name = "lbdischargingrate"
        Me.lbdischargingrate.Size = New System.Drawing.Size(168, 24)
        Me.lbdischargingrate.TabIndex = 26
        Me.lbdischargingrate.Text = "N/A"
        Me.lbdischargingrate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Desktop
        Me.ProgressBar1.ForeColor = System.Drawing.Color.Lime
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 363)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(318, 23)
        Me.ProgressBar1.TabIndex = 28
        '
        'lbpercent
        '
        Me.lbpercent.Location = New System.Drawing.Point(254, 389)
        Me.lbpercent.Name = "lbpercent"
        Me.lbpercent.Size = New System.Drawing.Size(77, 13)
        Me.lbpercent.TabIndex = 29
        Me.lbpercent.Text = "100%"
        Me.lbpercent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = My.Resources.Resources.bat
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(12, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 38)
        Me.Button1.TabIndex = 30
        Me.Button1.TabStop = False
        Me.Button1.Text = "Slot #1"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.Enabled = False
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(93, 9)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 38)
        Me.Button2.TabIndex = 31
        Me.Button2.TabStop = False
        Me.Button2.Text = "Slot #2"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.Enabled = False
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(174, 9)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 38)
        Me.Button3.TabIndex = 32
        Me.Button3.TabStop = False
        Me.Button3.Text = "Slot #3"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.BackgroundImage"), System.Drawing.Image)
        Me.Button4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.Enabled = False
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(255, 9)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 38)
        Me.Button4.TabIndex = 33
        Me.Button4.TabStop = False
        Me.Button4.Text = "Slot #4"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'btInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 445)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lbpercent)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lbdischargingrate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbchargingrate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lbpower)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbfullcharge)
        Me.Controls.Add(Me.lbdesigncapacity)
        Me.Controls.Add(Me.lbchemistry)
        Me.Controls.Add(Me.lbserial)
        Me.Controls.Add(Me.lbmanufacturer)
        Me.Controls.Add(Me.lbname)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "btInfo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Battery Info"
        Me.TopMost = True
        DirectCast(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lbname As System.Windows.Forms.Label
    Friend WithEvents lbmanufacturer As System.Windows.Forms.Label
    Friend WithEvents lbserial As System.Windows.Forms.Label
    Friend WithEvents lbchemistry As System.Windows.Forms.Label
    Friend WithEvents lbdesigncapacity As System.Windows.Forms.Label
    Friend WithEvents lbfullcharge As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbpower As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbchargingrate As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbdischargingrate As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbpercent As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class
