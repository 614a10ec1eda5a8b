<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.groupBox9 = New System.Windows.Forms.GroupBox()
        Me.textBox_XA = New System.Windows.Forms.TextBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.textBox_XO = New System.Windows.Forms.TextBox()
        Me.groupBox10 = New System.Windows.Forms.GroupBox()
        Me.textBox_XS = New System.Windows.Forms.TextBox()
        Me.textBox_rate = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.button_save = New System.Windows.Forms.Button()
        Me.groupBox8 = New System.Windows.Forms.GroupBox()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.groupBox11 = New System.Windows.Forms.GroupBox()
        Me.textBox_YO = New System.Windows.Forms.TextBox()
        Me.groupBox12 = New System.Windows.Forms.GroupBox()
        Me.textBox_YS = New System.Windows.Forms.TextBox()
        Me.groupBox13 = New System.Windows.Forms.GroupBox()
        Me.textBox_YA = New System.Windows.Forms.TextBox()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.button_set = New System.Windows.Forms.Button()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.comboBox_port = New System.Windows.Forms.ComboBox()
        Me.groupBox4 = New System.Windows.Forms.GroupBox()
        Me.comboBox_channel = New System.Windows.Forms.ComboBox()
        Me.groupBox5 = New System.Windows.Forms.GroupBox()
        Me.comboBox_format = New System.Windows.Forms.ComboBox()
        Me.groupBox6 = New System.Windows.Forms.GroupBox()
        Me.comboBox_field = New System.Windows.Forms.ComboBox()
        Me.groupBox7 = New System.Windows.Forms.GroupBox()
        Me.radioButton_callback = New System.Windows.Forms.RadioButton()
        Me.label1 = New System.Windows.Forms.Label()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.textBox_C = New System.Windows.Forms.TextBox()
        Me.button_one = New System.Windows.Forms.Button()
        Me.button_auto = New System.Windows.Forms.Button()
        Me.button_continue = New System.Windows.Forms.Button()
        Me.button_stop = New System.Windows.Forms.Button()
        Me.textBox_interval = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.groupBox9.SuspendLayout()
        Me.groupBox10.SuspendLayout()
        Me.groupBox8.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox11.SuspendLayout()
        Me.groupBox12.SuspendLayout()
        Me.groupBox13.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox3.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        Me.groupBox5.SuspendLayout()
        Me.groupBox6.SuspendLayout()
        Me.groupBox7.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox9
        '
        Me.groupBox9.Controls.Add(Me.textBox_XA)
        Me.groupBox9.Location = New System.Drawing.Point(112, 32)
        Me.groupBox9.Name = "groupBox9"
        Me.groupBox9.Size = New System.Drawing.Size(96, 48)
        Me.groupBox9.TabIndex = 1
        Me.groupBox9.TabStop = False
        Me.groupBox9.Text = "X_Active"
        '
        'textBox_XA
        '
        Me.textBox_XA.Location = New System.Drawing.Point(8, 16)
        Me.textBox_XA.Name = "textBox_XA"
        Me.textBox_XA.Size = New System.Drawing.Size(80, 22)
        Me.textBox_XA.TabIndex = 3
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(8, 8)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(136, 16)
        Me.label4.TabIndex = 0
        Me.label4.Text = "X_Offset+X_Active<=640"
        '
        'textBox_XO
        '
        Me.textBox_XO.Location = New System.Drawing.Point(8, 16)
        Me.textBox_XO.Name = "textBox_XO"
        Me.textBox_XO.Size = New System.Drawing.Size(80, 22)
        Me.textBox_XO.TabIndex = 2
        '
        'groupBox10
        '
        Me.groupBox10.Controls.Add(Me.textBox_XS)
        Me.groupBox10.Location = New System.Drawing.Point(216, 32)
        Me.groupBox10.Name = "groupBox10"
        Me.groupBox10.Size = New System.Drawing.Size(96, 48)
        Me.groupBox10.TabIndex = 1
        Me.groupBox10.TabStop = False
        Me.groupBox10.Text = "X_Scale"
        '
        'textBox_XS
        '
        Me.textBox_XS.Location = New System.Drawing.Point(8, 16)
        Me.textBox_XS.Name = "textBox_XS"
        Me.textBox_XS.Size = New System.Drawing.Size(80, 22)
        Me.textBox_XS.TabIndex = 3
        '
        'textBox_rate
        '
        Me.textBox_rate.Location = New System.Drawing.Point(8, 600)
        Me.textBox_rate.Name = "textBox_rate"
        Me.textBox_rate.Size = New System.Drawing.Size(80, 22)
        Me.textBox_rate.TabIndex = 4
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(8, 584)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(80, 16)
        Me.label3.TabIndex = 3
        Me.label3.Text = "Frame Rate:"
        '
        'button_save
        '
        Me.button_save.Location = New System.Drawing.Point(8, 448)
        Me.button_save.Name = "button_save"
        Me.button_save.Size = New System.Drawing.Size(96, 24)
        Me.button_save.TabIndex = 2
        Me.button_save.Text = "Save"
        '
        'groupBox8
        '
        Me.groupBox8.Controls.Add(Me.textBox_XO)
        Me.groupBox8.Location = New System.Drawing.Point(8, 32)
        Me.groupBox8.Name = "groupBox8"
        Me.groupBox8.Size = New System.Drawing.Size(96, 48)
        Me.groupBox8.TabIndex = 1
        Me.groupBox8.TabStop = False
        Me.groupBox8.Text = "X_Offset"
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.groupBox8)
        Me.groupBox2.Controls.Add(Me.label4)
        Me.groupBox2.Controls.Add(Me.groupBox9)
        Me.groupBox2.Controls.Add(Me.groupBox10)
        Me.groupBox2.Controls.Add(Me.label5)
        Me.groupBox2.Controls.Add(Me.groupBox11)
        Me.groupBox2.Controls.Add(Me.groupBox12)
        Me.groupBox2.Controls.Add(Me.groupBox13)
        Me.groupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.groupBox2.Location = New System.Drawing.Point(0, 550)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(744, 88)
        Me.groupBox2.TabIndex = 4
        Me.groupBox2.TabStop = False
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(336, 8)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(136, 16)
        Me.label5.TabIndex = 0
        Me.label5.Text = "Y_Offset+Y_Active<=480"
        '
        'groupBox11
        '
        Me.groupBox11.Controls.Add(Me.textBox_YO)
        Me.groupBox11.Location = New System.Drawing.Point(336, 32)
        Me.groupBox11.Name = "groupBox11"
        Me.groupBox11.Size = New System.Drawing.Size(96, 48)
        Me.groupBox11.TabIndex = 1
        Me.groupBox11.TabStop = False
        Me.groupBox11.Text = "Y_Offset"
        '
        'textBox_YO
        '
        Me.textBox_YO.Location = New System.Drawing.Point(8, 16)
        Me.textBox_YO.Name = "textBox_YO"
        Me.textBox_YO.Size = New System.Drawing.Size(80, 22)
        Me.textBox_YO.TabIndex = 3
        '
        'groupBox12
        '
        Me.groupBox12.Controls.Add(Me.textBox_YS)
        Me.groupBox12.Location = New System.Drawing.Point(544, 32)
        Me.groupBox12.Name = "groupBox12"
        Me.groupBox12.Size = New System.Drawing.Size(96, 48)
        Me.groupBox12.TabIndex = 1
        Me.groupBox12.TabStop = False
        Me.groupBox12.Text = "Y_Scale"
        '
        'textBox_YS
        '
        Me.textBox_YS.Location = New System.Drawing.Point(8, 16)
        Me.textBox_YS.Name = "textBox_YS"
        Me.textBox_YS.Size = New System.Drawing.Size(80, 22)
        Me.textBox_YS.TabIndex = 3
        '
        'groupBox13
        '
        Me.groupBox13.Controls.Add(Me.textBox_YA)
        Me.groupBox13.Location = New System.Drawing.Point(440, 32)
        Me.groupBox13.Name = "groupBox13"
        Me.groupBox13.Size = New System.Drawing.Size(96, 48)
        Me.groupBox13.TabIndex = 1
        Me.groupBox13.TabStop = False
        Me.groupBox13.Text = "Y_Active"
        '
        'textBox_YA
        '
        Me.textBox_YA.Location = New System.Drawing.Point(8, 16)
        Me.textBox_YA.Name = "textBox_YA"
        Me.textBox_YA.Size = New System.Drawing.Size(80, 22)
        Me.textBox_YA.TabIndex = 3
        '
        'pictureBox1
        '
        Me.pictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(536, 312)
        Me.pictureBox1.TabIndex = 5
        Me.pictureBox1.TabStop = False
        '
        'timer1
        '
        '
        'button_set
        '
        Me.button_set.Location = New System.Drawing.Point(8, 288)
        Me.button_set.Name = "button_set"
        Me.button_set.Size = New System.Drawing.Size(96, 24)
        Me.button_set.TabIndex = 2
        Me.button_set.Text = "Set Config"
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.comboBox_port)
        Me.groupBox3.Location = New System.Drawing.Point(8, 16)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(96, 47)
        Me.groupBox3.TabIndex = 0
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Port"
        '
        'comboBox_port
        '
        Me.comboBox_port.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.comboBox_port.Location = New System.Drawing.Point(8, 16)
        Me.comboBox_port.Name = "comboBox_port"
        Me.comboBox_port.Size = New System.Drawing.Size(80, 20)
        Me.comboBox_port.TabIndex = 0
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.comboBox_channel)
        Me.groupBox4.Location = New System.Drawing.Point(8, 63)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Size = New System.Drawing.Size(96, 49)
        Me.groupBox4.TabIndex = 0
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "Channel"
        '
        'comboBox_channel
        '
        Me.comboBox_channel.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.comboBox_channel.Location = New System.Drawing.Point(8, 16)
        Me.comboBox_channel.Name = "comboBox_channel"
        Me.comboBox_channel.Size = New System.Drawing.Size(80, 20)
        Me.comboBox_channel.TabIndex = 0
        '
        'groupBox5
        '
        Me.groupBox5.Controls.Add(Me.comboBox_format)
        Me.groupBox5.Location = New System.Drawing.Point(8, 112)
        Me.groupBox5.Name = "groupBox5"
        Me.groupBox5.Size = New System.Drawing.Size(104, 48)
        Me.groupBox5.TabIndex = 0
        Me.groupBox5.TabStop = False
        Me.groupBox5.Text = "Format"
        '
        'comboBox_format
        '
        Me.comboBox_format.Items.AddRange(New Object() {"NTSC", "PAL"})
        Me.comboBox_format.Location = New System.Drawing.Point(8, 16)
        Me.comboBox_format.Name = "comboBox_format"
        Me.comboBox_format.Size = New System.Drawing.Size(88, 20)
        Me.comboBox_format.TabIndex = 0
        '
        'groupBox6
        '
        Me.groupBox6.Controls.Add(Me.comboBox_field)
        Me.groupBox6.Location = New System.Drawing.Point(8, 232)
        Me.groupBox6.Name = "groupBox6"
        Me.groupBox6.Size = New System.Drawing.Size(96, 48)
        Me.groupBox6.TabIndex = 0
        Me.groupBox6.TabStop = False
        Me.groupBox6.Text = "Start Field"
        '
        'comboBox_field
        '
        Me.comboBox_field.Items.AddRange(New Object() {"Odd", "Even ", "Any"})
        Me.comboBox_field.Location = New System.Drawing.Point(8, 16)
        Me.comboBox_field.Name = "comboBox_field"
        Me.comboBox_field.Size = New System.Drawing.Size(80, 20)
        Me.comboBox_field.TabIndex = 0
        '
        'groupBox7
        '
        Me.groupBox7.Controls.Add(Me.radioButton_callback)
        Me.groupBox7.Location = New System.Drawing.Point(8, 168)
        Me.groupBox7.Name = "groupBox7"
        Me.groupBox7.Size = New System.Drawing.Size(96, 56)
        Me.groupBox7.TabIndex = 1
        Me.groupBox7.TabStop = False
        Me.groupBox7.Text = "Interrupt"
        '
        'radioButton_callback
        '
        Me.radioButton_callback.Location = New System.Drawing.Point(14, 21)
        Me.radioButton_callback.Name = "radioButton_callback"
        Me.radioButton_callback.Size = New System.Drawing.Size(74, 16)
        Me.radioButton_callback.TabIndex = 0
        Me.radioButton_callback.Text = "Callback"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 488)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(80, 16)
        Me.label1.TabIndex = 3
        Me.label1.Text = "Interrupt Count:"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.textBox_C)
        Me.groupBox1.Controls.Add(Me.label1)
        Me.groupBox1.Controls.Add(Me.button_set)
        Me.groupBox1.Controls.Add(Me.groupBox3)
        Me.groupBox1.Controls.Add(Me.groupBox4)
        Me.groupBox1.Controls.Add(Me.groupBox5)
        Me.groupBox1.Controls.Add(Me.groupBox6)
        Me.groupBox1.Controls.Add(Me.groupBox7)
        Me.groupBox1.Controls.Add(Me.button_one)
        Me.groupBox1.Controls.Add(Me.button_auto)
        Me.groupBox1.Controls.Add(Me.button_continue)
        Me.groupBox1.Controls.Add(Me.button_stop)
        Me.groupBox1.Controls.Add(Me.textBox_interval)
        Me.groupBox1.Controls.Add(Me.label2)
        Me.groupBox1.Controls.Add(Me.textBox_rate)
        Me.groupBox1.Controls.Add(Me.label3)
        Me.groupBox1.Controls.Add(Me.button_save)
        Me.groupBox1.Dock = System.Windows.Forms.DockStyle.Right
        Me.groupBox1.Location = New System.Drawing.Point(744, 0)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(120, 638)
        Me.groupBox1.TabIndex = 3
        Me.groupBox1.TabStop = False
        '
        'textBox_C
        '
        Me.textBox_C.Location = New System.Drawing.Point(8, 504)
        Me.textBox_C.Name = "textBox_C"
        Me.textBox_C.Size = New System.Drawing.Size(80, 22)
        Me.textBox_C.TabIndex = 4
        '
        'button_one
        '
        Me.button_one.Location = New System.Drawing.Point(8, 320)
        Me.button_one.Name = "button_one"
        Me.button_one.Size = New System.Drawing.Size(96, 24)
        Me.button_one.TabIndex = 2
        Me.button_one.Text = "One Shot"
        '
        'button_auto
        '
        Me.button_auto.Location = New System.Drawing.Point(8, 352)
        Me.button_auto.Name = "button_auto"
        Me.button_auto.Size = New System.Drawing.Size(96, 24)
        Me.button_auto.TabIndex = 2
        Me.button_auto.Text = "Auto"
        '
        'button_continue
        '
        Me.button_continue.Location = New System.Drawing.Point(8, 384)
        Me.button_continue.Name = "button_continue"
        Me.button_continue.Size = New System.Drawing.Size(104, 24)
        Me.button_continue.TabIndex = 2
        Me.button_continue.Text = "Continuous Grab"
        '
        'button_stop
        '
        Me.button_stop.Location = New System.Drawing.Point(8, 417)
        Me.button_stop.Name = "button_stop"
        Me.button_stop.Size = New System.Drawing.Size(96, 23)
        Me.button_stop.TabIndex = 2
        Me.button_stop.Text = "Stop"
        '
        'textBox_interval
        '
        Me.textBox_interval.Location = New System.Drawing.Point(8, 552)
        Me.textBox_interval.Name = "textBox_interval"
        Me.textBox_interval.Size = New System.Drawing.Size(80, 22)
        Me.textBox_interval.TabIndex = 4
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(8, 537)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(80, 15)
        Me.label2.TabIndex = 3
        Me.label2.Text = "Interval:"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 638)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.pictureBox1)
        Me.Controls.Add(Me.groupBox1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.groupBox9.ResumeLayout(False)
        Me.groupBox9.PerformLayout()
        Me.groupBox10.ResumeLayout(False)
        Me.groupBox10.PerformLayout()
        Me.groupBox8.ResumeLayout(False)
        Me.groupBox8.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox11.ResumeLayout(False)
        Me.groupBox11.PerformLayout()
        Me.groupBox12.ResumeLayout(False)
        Me.groupBox12.PerformLayout()
        Me.groupBox13.ResumeLayout(False)
        Me.groupBox13.PerformLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox6.ResumeLayout(False)
        Me.groupBox7.ResumeLayout(False)
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents groupBox9 As System.Windows.Forms.GroupBox
    Private WithEvents textBox_XA As System.Windows.Forms.TextBox
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents textBox_XO As System.Windows.Forms.TextBox
    Private WithEvents groupBox10 As System.Windows.Forms.GroupBox
    Private WithEvents textBox_XS As System.Windows.Forms.TextBox
    Private WithEvents textBox_rate As System.Windows.Forms.TextBox
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents button_save As System.Windows.Forms.Button
    Private WithEvents groupBox8 As System.Windows.Forms.GroupBox
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents groupBox11 As System.Windows.Forms.GroupBox
    Private WithEvents textBox_YO As System.Windows.Forms.TextBox
    Private WithEvents groupBox12 As System.Windows.Forms.GroupBox
    Private WithEvents textBox_YS As System.Windows.Forms.TextBox
    Private WithEvents groupBox13 As System.Windows.Forms.GroupBox
    Private WithEvents textBox_YA As System.Windows.Forms.TextBox
    Private WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Private WithEvents timer1 As System.Windows.Forms.Timer
    Private WithEvents button_set As System.Windows.Forms.Button
    Private WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents comboBox_port As System.Windows.Forms.ComboBox
    Private WithEvents groupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents comboBox_channel As System.Windows.Forms.ComboBox
    Private WithEvents groupBox5 As System.Windows.Forms.GroupBox
    Private WithEvents comboBox_format As System.Windows.Forms.ComboBox
    Private WithEvents groupBox6 As System.Windows.Forms.GroupBox
    Private WithEvents comboBox_field As System.Windows.Forms.ComboBox
    Private WithEvents groupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents radioButton_callback As System.Windows.Forms.RadioButton
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents textBox_C As System.Windows.Forms.TextBox
    Private WithEvents button_one As System.Windows.Forms.Button
    Private WithEvents button_auto As System.Windows.Forms.Button
    Private WithEvents button_continue As System.Windows.Forms.Button
    Private WithEvents button_stop As System.Windows.Forms.Button
    Private WithEvents textBox_interval As System.Windows.Forms.TextBox
    Private WithEvents label2 As System.Windows.Forms.Label
End Class
