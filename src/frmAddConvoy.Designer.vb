Partial Class frmAddConvoy
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If

        MyBase.Dispose(disposing)

    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabPage1 = New System.Windows.Forms.TabPage()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.dateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtConvoyRoute = New System.Windows.Forms.TextBox()
        Me.btnConvoyRoute = New System.Windows.Forms.Button()
        Me.label4 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtConvoyName = New System.Windows.Forms.TextBox()
        Me.label6 = New System.Windows.Forms.Label()
        Me.txtConvoy = New System.Windows.Forms.TextBox()
        Me.btnSelectConvoy = New System.Windows.Forms.Button()
        Me.label8 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtRoute = New System.Windows.Forms.TextBox()
        Me.btnSelectRoute = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.label2 = New System.Windows.Forms.Label()
        Me.tabPage2 = New System.Windows.Forms.TabPage()
        Me.btnQuitMulti = New System.Windows.Forms.Button()
        Me.label9 = New System.Windows.Forms.Label()
        Me.label10 = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.label12 = New System.Windows.Forms.Label()
        Me.txtServerIP = New System.Windows.Forms.TextBox()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.listBox1 = New System.Windows.Forms.ListBox()
        Me.btnGetConvoys = New System.Windows.Forms.Button()
        Me.dateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.label7 = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tabPage1.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.tabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "openFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        AddHandler Me.Timer1.Tick, AddressOf Me.Timer1_Tick
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabPage1)
        Me.TabControl1.Controls.Add(Me.tabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "tabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(757, 427)
        Me.TabControl1.TabIndex = 0
        AddHandler Me.TabControl1.SelectedIndexChanged, AddressOf Me.TabControl1_SelectedIndexChanged
        '
        'tabPage1
        '
        Me.tabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabPage1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tabPage1.Controls.Add(Me.btnImport)
        Me.tabPage1.Controls.Add(Me.btnQuit)
        Me.tabPage1.Controls.Add(Me.dateTimePicker1)
        Me.tabPage1.Controls.Add(Me.groupBox2)
        Me.tabPage1.Controls.Add(Me.label3)
        Me.tabPage1.Controls.Add(Me.groupBox1)
        Me.tabPage1.Controls.Add(Me.btnAdd)
        Me.tabPage1.Controls.Add(Me.label2)
        Me.tabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPage1.Location = New System.Drawing.Point(4, 22)
        Me.tabPage1.Name = "tabPage1"
        Me.tabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage1.Size = New System.Drawing.Size(749, 401)
        Me.tabPage1.TabIndex = 0
        Me.tabPage1.Text = "Single Player"
        '
        'btnImport
        '
        Me.btnImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImport.Location = New System.Drawing.Point(656, 64)
        Me.btnImport.Name = "button1"
        Me.btnImport.Size = New System.Drawing.Size(80, 55)
        Me.btnImport.TabIndex = 47
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        Me.btnImport.Visible = False
        AddHandler Me.btnImport.Click, AddressOf Me.Button4_Click_1
        '
        'btnQuit
        '
        Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(659, 331)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(80, 55)
        Me.btnQuit.TabIndex = 46
        Me.btnQuit.Text = "Quit"
        Me.btnQuit.UseVisualStyleBackColor = True
        AddHandler Me.btnQuit.Click, AddressOf Me.Button5_Click
        '
        'dateTimePicker1
        '
        Me.dateTimePicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dateTimePicker1.Location = New System.Drawing.Point(276, 341)
        Me.dateTimePicker1.Name = "dateTimePicker1"
        Me.dateTimePicker1.Size = New System.Drawing.Size(115, 26)
        Me.dateTimePicker1.TabIndex = 45
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.txtConvoyRoute)
        Me.groupBox2.Controls.Add(Me.btnConvoyRoute)
        Me.groupBox2.Controls.Add(Me.label4)
        Me.groupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupBox2.Location = New System.Drawing.Point(11, 227)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(626, 87)
        Me.groupBox2.TabIndex = 43
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Select file  "
        '
        'txtConvoyRoute
        '
        Me.txtConvoyRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConvoyRoute.Location = New System.Drawing.Point(9, 52)
        Me.txtConvoyRoute.Name = "txtConvoyRoute"
        Me.txtConvoyRoute.Size = New System.Drawing.Size(564, 21)
        Me.txtConvoyRoute.TabIndex = 28
        '
        'btnConvoyRoute
        '
        Me.btnConvoyRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConvoyRoute.Location = New System.Drawing.Point(579, 52)
        Me.btnConvoyRoute.Name = "btnConvoyRoute"
        Me.btnConvoyRoute.Size = New System.Drawing.Size(37, 21)
        Me.btnConvoyRoute.TabIndex = 29
        Me.btnConvoyRoute.Text = "..."
        Me.btnConvoyRoute.UseVisualStyleBackColor = True
        AddHandler Me.btnConvoyRoute.Click, AddressOf Me.Button3_Click
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label4.Location = New System.Drawing.Point(6, 34)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(180, 15)
        Me.label4.TabIndex = 30
        Me.label4.Text = "Choose Convoi and Route :"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label3.Location = New System.Drawing.Point(303, 198)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(40, 24)
        Me.label3.TabIndex = 44
        Me.label3.Text = "OR"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.txtConvoyName)
        Me.groupBox1.Controls.Add(Me.label6)
        Me.groupBox1.Controls.Add(Me.txtConvoy)
        Me.groupBox1.Controls.Add(Me.btnSelectConvoy)
        Me.groupBox1.Controls.Add(Me.label8)
        Me.groupBox1.Controls.Add(Me.label1)
        Me.groupBox1.Controls.Add(Me.txtRoute)
        Me.groupBox1.Controls.Add(Me.btnSelectRoute)
        Me.groupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupBox1.Location = New System.Drawing.Point(11, 11)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(626, 171)
        Me.groupBox1.TabIndex = 42
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Select files  "
        '
        'txtConvoyName
        '
        Me.txtConvoyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConvoyName.Location = New System.Drawing.Point(152, 142)
        Me.txtConvoyName.Name = "txtConvoyName"
        Me.txtConvoyName.Size = New System.Drawing.Size(311, 21)
        Me.txtConvoyName.TabIndex = 39
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label6.Location = New System.Drawing.Point(236, 124)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(140, 15)
        Me.label6.TabIndex = 40
        Me.label6.Text = "Enter Convoy Name :"
        '
        'txtConvoy
        '
        Me.txtConvoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConvoy.Location = New System.Drawing.Point(9, 47)
        Me.txtConvoy.Name = "txtConvoy"
        Me.txtConvoy.Size = New System.Drawing.Size(564, 21)
        Me.txtConvoy.TabIndex = 28
        '
        'btnSelectConvoy
        '
        Me.btnSelectConvoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectConvoy.Location = New System.Drawing.Point(580, 47)
        Me.btnSelectConvoy.Name = "btnSelectConvoy"
        Me.btnSelectConvoy.Size = New System.Drawing.Size(37, 21)
        Me.btnSelectConvoy.TabIndex = 29
        Me.btnSelectConvoy.Text = "..."
        Me.btnSelectConvoy.UseVisualStyleBackColor = True
        AddHandler Me.btnSelectConvoy.Click, AddressOf Me.Button1_Click
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label8.Location = New System.Drawing.Point(6, 32)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(112, 15)
        Me.label8.TabIndex = 30
        Me.label8.Text = "Choose Convoy :"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(6, 71)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(105, 15)
        Me.label1.TabIndex = 33
        Me.label1.Text = "Choose Route :"
        '
        'txtRoute
        '
        Me.txtRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRoute.Location = New System.Drawing.Point(9, 87)
        Me.txtRoute.Name = "txtRoute"
        Me.txtRoute.Size = New System.Drawing.Size(564, 21)
        Me.txtRoute.TabIndex = 31
        '
        'btnSelectRoute
        '
        Me.btnSelectRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectRoute.Location = New System.Drawing.Point(580, 87)
        Me.btnSelectRoute.Name = "btnSelectRoute"
        Me.btnSelectRoute.Size = New System.Drawing.Size(37, 21)
        Me.btnSelectRoute.TabIndex = 32
        Me.btnSelectRoute.Text = "..."
        Me.btnSelectRoute.UseVisualStyleBackColor = True
        AddHandler Me.btnSelectRoute.Click, AddressOf Me.Button2_Click
        '
        'btnAdd
        '
        Me.btnAdd.Enabled = False
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(656, 181)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(80, 55)
        Me.btnAdd.TabIndex = 41
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        AddHandler Me.btnAdd.Click, AddressOf Me.Button4_Click
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(163, 346)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(107, 20)
        Me.label2.TabIndex = 40
        Me.label2.Text = "Start Time  :"
        '
        'tabPage2
        '
        Me.tabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabPage2.Controls.Add(Me.btnQuitMulti)
        Me.tabPage2.Controls.Add(Me.label9)
        Me.tabPage2.Controls.Add(Me.label10)
        Me.tabPage2.Controls.Add(Me.txtPort)
        Me.tabPage2.Controls.Add(Me.label12)
        Me.tabPage2.Controls.Add(Me.txtServerIP)
        Me.tabPage2.Controls.Add(Me.btnConnect)
        Me.tabPage2.Controls.Add(Me.btnRefresh)
        Me.tabPage2.Controls.Add(Me.listBox1)
        Me.tabPage2.Controls.Add(Me.btnGetConvoys)
        Me.tabPage2.Controls.Add(Me.dateTimePicker2)
        Me.tabPage2.Controls.Add(Me.label7)
        Me.tabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPage2.Location = New System.Drawing.Point(4, 22)
        Me.tabPage2.Name = "tabPage2"
        Me.tabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage2.Size = New System.Drawing.Size(749, 401)
        Me.tabPage2.TabIndex = 1
        Me.tabPage2.Text = "Multi Player"
        '
        'btnQuitMulti
        '
        Me.btnQuitMulti.Location = New System.Drawing.Point(103, 351)
        Me.btnQuitMulti.Name = "btnQuitMulti"
        Me.btnQuitMulti.Size = New System.Drawing.Size(108, 44)
        Me.btnQuitMulti.TabIndex = 61
        Me.btnQuitMulti.Text = "Quit"
        Me.btnQuitMulti.UseVisualStyleBackColor = True
        AddHandler Me.btnQuitMulti.Click, AddressOf Me.btnQuitMulti_Click
        '
        'label9
        '
        Me.label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label9.Location = New System.Drawing.Point(240, 402)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(268, 37)
        Me.label9.TabIndex = 60
        Me.label9.Text = "Comments"
        '
        'label10
        '
        Me.label10.AutoSize = True
        Me.label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label10.Location = New System.Drawing.Point(17, 44)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(75, 13)
        Me.label10.TabIndex = 59
        Me.label10.Text = "HTTP Port :"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(92, 41)
        Me.txtPort.Name = "textBox2"
        Me.txtPort.Size = New System.Drawing.Size(64, 21)
        Me.txtPort.TabIndex = 58
        '
        'label12
        '
        Me.label12.AutoSize = True
        Me.label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label12.Location = New System.Drawing.Point(18, 12)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(72, 13)
        Me.label12.TabIndex = 56
        Me.label12.Text = "IP Server : "
        '
        'txtServerIP
        '
        Me.txtServerIP.Location = New System.Drawing.Point(93, 9)
        Me.txtServerIP.Name = "textBox4"
        Me.txtServerIP.Size = New System.Drawing.Size(118, 21)
        Me.txtServerIP.TabIndex = 54
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(327, 126)
        Me.btnConnect.Name = "button6"
        Me.btnConnect.Size = New System.Drawing.Size(264, 30)
        Me.btnConnect.TabIndex = 52
        Me.btnConnect.Text = "Connect"
        Me.btnConnect.UseVisualStyleBackColor = True
        AddHandler Me.btnConnect.Click, AddressOf Me.Button6_Click
        '
        'btnRefresh
        '
        Me.btnRefresh.Enabled = False
        Me.btnRefresh.Location = New System.Drawing.Point(21, 293)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(264, 30)
        Me.btnRefresh.TabIndex = 51
        Me.btnRefresh.Text = "Refresh Available Files"
        Me.btnRefresh.UseVisualStyleBackColor = True
        AddHandler Me.btnRefresh.Click, AddressOf Me.Button1_Click_1
        '
        'listBox1
        '
        Me.listBox1.FormattingEnabled = True
        Me.listBox1.ItemHeight = 15
        Me.listBox1.Location = New System.Drawing.Point(20, 88)
        Me.listBox1.Name = "listBox1"
        Me.listBox1.Size = New System.Drawing.Size(265, 199)
        Me.listBox1.TabIndex = 50
        AddHandler Me.listBox1.SelectedValueChanged, AddressOf Me.ListBox1_SelectedValueChanged
        '
        'btnGetConvoys
        '
        Me.btnGetConvoys.Enabled = False
        Me.btnGetConvoys.Location = New System.Drawing.Point(327, 207)
        Me.btnGetConvoys.Name = "btnGetConcoys"
        Me.btnGetConvoys.Size = New System.Drawing.Size(264, 30)
        Me.btnGetConvoys.TabIndex = 49
        Me.btnGetConvoys.Text = "Get Selected Convoys File"
        Me.btnGetConvoys.UseVisualStyleBackColor = True
        AddHandler Me.btnGetConvoys.Click, AddressOf Me.Button2_Click_1
        '
        'dateTimePicker2
        '
        Me.dateTimePicker2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dateTimePicker2.Location = New System.Drawing.Point(379, 351)
        Me.dateTimePicker2.Name = "dateTimePicker2"
        Me.dateTimePicker2.Size = New System.Drawing.Size(115, 26)
        Me.dateTimePicker2.TabIndex = 48
        Me.dateTimePicker2.Visible = False
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label7.Location = New System.Drawing.Point(266, 356)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(107, 20)
        Me.label7.TabIndex = 46
        Me.label7.Text = "Start Time  :"
        Me.label7.Visible = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        AddHandler Me.Timer2.Tick, AddressOf Me.Timer2_Tick
        '
        'frmAddConvoy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(757, 427)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(137, 205)
        Me.Name = "frmAddConvoy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "AddConvoy"
        AddHandler Me.FormClosing, AddressOf Me.FrmAddConvoy_FormClosing
        AddHandler Me.FormClosed, AddressOf Me.FrmAddConvoy_FormClosed
        AddHandler Me.Load, AddressOf Me.FrmAddConvoy_Load
        Me.TabControl1.ResumeLayout(False)
        Me.tabPage1.ResumeLayout(False)
        Me.tabPage1.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.tabPage2.ResumeLayout(False)
        Me.tabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Private Timer1 As System.Windows.Forms.Timer
    Private TabControl1 As System.Windows.Forms.TabControl
    Private tabPage1 As System.Windows.Forms.TabPage
    Private btnImport As System.Windows.Forms.Button
    Private btnQuit As System.Windows.Forms.Button
    Private dateTimePicker1 As System.Windows.Forms.DateTimePicker
    Private groupBox2 As System.Windows.Forms.GroupBox
    Private txtConvoyRoute As System.Windows.Forms.TextBox
    Private btnConvoyRoute As System.Windows.Forms.Button
    Private label4 As System.Windows.Forms.Label
    Private label3 As System.Windows.Forms.Label
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private txtConvoyName As System.Windows.Forms.TextBox
    Private label6 As System.Windows.Forms.Label
    Private txtConvoy As System.Windows.Forms.TextBox
    Private btnSelectConvoy As System.Windows.Forms.Button
    Private label8 As System.Windows.Forms.Label
    Private label1 As System.Windows.Forms.Label
    Private txtRoute As System.Windows.Forms.TextBox
    Private btnSelectRoute As System.Windows.Forms.Button
    Private btnAdd As System.Windows.Forms.Button
    Private label2 As System.Windows.Forms.Label
    Private tabPage2 As System.Windows.Forms.TabPage
    Private btnQuitMulti As System.Windows.Forms.Button
    Private label9 As System.Windows.Forms.Label
    Private label10 As System.Windows.Forms.Label
    Private txtPort As System.Windows.Forms.TextBox
    Private label12 As System.Windows.Forms.Label
    Private txtServerIP As System.Windows.Forms.TextBox
    Private btnConnect As System.Windows.Forms.Button
    Private btnRefresh As System.Windows.Forms.Button
    Private listBox1 As System.Windows.Forms.ListBox
    Private btnGetConvoys As System.Windows.Forms.Button
    Private dateTimePicker2 As System.Windows.Forms.DateTimePicker
    Private label7 As System.Windows.Forms.Label
    Private Timer2 As System.Windows.Forms.Timer

End Class
