Partial Class Main
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.btnConvoyPlanner = New System.Windows.Forms.Button()
        Me.btnCarrierPlanner = New System.Windows.Forms.Button()
        Me.btnCredits = New System.Windows.Forms.Button()
        Me.btnAddConvoy = New System.Windows.Forms.Button()
        Me.btnCreateRoute = New System.Windows.Forms.Button()
        Me.btnCreateConvoy = New System.Windows.Forms.Button()
        Me.btnCreateCarrier = New System.Windows.Forms.Button()
        Me.btnPath = New System.Windows.Forms.Button()
        Me.btnNavalTask = New System.Windows.Forms.Button()
        Me.richTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.btnMonitor = New System.Windows.Forms.Button()
        Me.txtnotimplemented = New System.Windows.Forms.TextBox()
        Me.pictureBox3 = New System.Windows.Forms.PictureBox()
        Me.pictureBox2 = New System.Windows.Forms.PictureBox()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pictureBox4 = New System.Windows.Forms.PictureBox()
        Me.pictureBox5 = New System.Windows.Forms.PictureBox()
        Me.pictureBox6 = New System.Windows.Forms.PictureBox()
        Me.pictureBox7 = New System.Windows.Forms.PictureBox()
        Me.btnclosefrm = New System.Windows.Forms.Button()
        Me.btnMinimize = New System.Windows.Forms.Button()
        Me.btnAddFormation = New System.Windows.Forms.Button()
        Me.label1 = New System.Windows.Forms.Label()
        Me.tmrWaitFSXTitleExist = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnConvoyPlanner
        '
        Me.btnConvoyPlanner.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConvoyPlanner.Location = New System.Drawing.Point(228, 171)
        Me.btnConvoyPlanner.Name = "btnConvoyPlanner"
        Me.btnConvoyPlanner.Size = New System.Drawing.Size(223, 36)
        Me.btnConvoyPlanner.TabIndex = 9
        Me.btnConvoyPlanner.Text = "Convoy Planner"
        Me.btnConvoyPlanner.UseVisualStyleBackColor = True
        AddHandler Me.btnConvoyPlanner.Click, AddressOf Me.btnConvoyPlanner_Click
        '
        'btnCarrierPlanner
        '
        Me.btnCarrierPlanner.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarrierPlanner.Location = New System.Drawing.Point(7, 171)
        Me.btnCarrierPlanner.Name = "btnCarrierPlanner"
        Me.btnCarrierPlanner.Size = New System.Drawing.Size(223, 36)
        Me.btnCarrierPlanner.TabIndex = 10
        Me.btnCarrierPlanner.Text = "Carrier Planner"
        Me.btnCarrierPlanner.UseVisualStyleBackColor = True
        AddHandler Me.btnCarrierPlanner.Click, AddressOf Me.btnCarrierPlanner_Click
        '
        'btnCredits
        '
        Me.btnCredits.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCredits.Location = New System.Drawing.Point(670, 171)
        Me.btnCredits.Name = "btnCredits"
        Me.btnCredits.Size = New System.Drawing.Size(224, 36)
        Me.btnCredits.TabIndex = 11
        Me.btnCredits.Text = "Credits"
        Me.btnCredits.UseVisualStyleBackColor = True
        AddHandler Me.btnCredits.Click, AddressOf Me.btnCredits_Click
        '
        'btnAddConvoy
        '
        Me.btnAddConvoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddConvoy.Location = New System.Drawing.Point(7, 489)
        Me.btnAddConvoy.Name = "btnAddConvoy"
        Me.btnAddConvoy.Size = New System.Drawing.Size(136, 144)
        Me.btnAddConvoy.TabIndex = 15
        Me.btnAddConvoy.Text = "Add Convoy in "
        Me.btnAddConvoy.UseVisualStyleBackColor = True
        Me.btnAddConvoy.Visible = False
        AddHandler Me.btnAddConvoy.Click, AddressOf Me.btnAddConvoy_Click
        '
        'btnCreateRoute
        '
        Me.btnCreateRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateRoute.Location = New System.Drawing.Point(7, 348)
        Me.btnCreateRoute.Name = "btnCreateRoute"
        Me.btnCreateRoute.Size = New System.Drawing.Size(136, 144)
        Me.btnCreateRoute.TabIndex = 14
        Me.btnCreateRoute.Text = "Create New Route"
        Me.btnCreateRoute.UseVisualStyleBackColor = True
        Me.btnCreateRoute.Visible = False
        AddHandler Me.btnCreateRoute.Click, AddressOf Me.btnCreateRoute_Click
        '
        'btnCreateConvoy
        '
        Me.btnCreateConvoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateConvoy.Location = New System.Drawing.Point(7, 206)
        Me.btnCreateConvoy.Name = "btnCreateConvoy"
        Me.btnCreateConvoy.Size = New System.Drawing.Size(136, 144)
        Me.btnCreateConvoy.TabIndex = 13
        Me.btnCreateConvoy.Text = "Create New Convoy"
        Me.btnCreateConvoy.UseVisualStyleBackColor = True
        Me.btnCreateConvoy.Visible = False
        AddHandler Me.btnCreateConvoy.Click, AddressOf Me.btnCreateConvoy_Click
        '
        'btnCreateCarrier
        '
        Me.btnCreateCarrier.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateCarrier.Location = New System.Drawing.Point(759, 524)
        Me.btnCreateCarrier.Name = "btnCreateCarrier"
        Me.btnCreateCarrier.Size = New System.Drawing.Size(136, 108)
        Me.btnCreateCarrier.TabIndex = 19
        Me.btnCreateCarrier.Text = "Start on Carrier"
        Me.btnCreateCarrier.UseVisualStyleBackColor = True
        Me.btnCreateCarrier.Visible = False
        AddHandler Me.btnCreateCarrier.Click, AddressOf Me.btnCreateCarrier_Click
        '
        'btnPath
        '
        Me.btnPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPath.Location = New System.Drawing.Point(758, 312)
        Me.btnPath.Name = "btnPath"
        Me.btnPath.Size = New System.Drawing.Size(136, 108)
        Me.btnPath.TabIndex = 18
        Me.btnPath.Text = "Create Naval Path"
        Me.btnPath.UseVisualStyleBackColor = True
        Me.btnPath.Visible = False
        AddHandler Me.btnPath.Click, AddressOf Me.btnPath_Click
        '
        'btnNavalTask
        '
        Me.btnNavalTask.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNavalTask.Location = New System.Drawing.Point(758, 206)
        Me.btnNavalTask.Name = "btnNavalTask"
        Me.btnNavalTask.Size = New System.Drawing.Size(136, 108)
        Me.btnNavalTask.TabIndex = 17
        Me.btnNavalTask.Text = "Create Naval Task"
        Me.btnNavalTask.UseVisualStyleBackColor = True
        Me.btnNavalTask.Visible = False
        AddHandler Me.btnNavalTask.Click, AddressOf Me.btnNavalTask_Click
        '
        'richTextBox1
        '
        Me.richTextBox1.BackColor = System.Drawing.Color.Gainsboro
        Me.richTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.richTextBox1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.richTextBox1.ForeColor = System.Drawing.Color.Red
        Me.richTextBox1.Location = New System.Drawing.Point(149, 212)
        Me.richTextBox1.Name = "richTextBox1"
        Me.richTextBox1.Size = New System.Drawing.Size(603, 422)
        Me.richTextBox1.TabIndex = 21
        Me.richTextBox1.Text = resources.GetString("Gb")
        Me.richTextBox1.Visible = False
        '
        'btnMonitor
        '
        Me.btnMonitor.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMonitor.Location = New System.Drawing.Point(449, 171)
        Me.btnMonitor.Name = "btnMonitor"
        Me.btnMonitor.Size = New System.Drawing.Size(223, 36)
        Me.btnMonitor.TabIndex = 23
        Me.btnMonitor.Text = "Monitor"
        Me.btnMonitor.UseVisualStyleBackColor = True
        AddHandler Me.btnMonitor.Click, AddressOf Me.btnMonitor_Click
        '
        'txtnotimplemented
        '
        Me.txtnotimplemented.BackColor = System.Drawing.SystemColors.Control
        Me.txtnotimplemented.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtnotimplemented.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnotimplemented.Location = New System.Drawing.Point(247, 374)
        Me.txtnotimplemented.Name = "txtnotimplemented"
        Me.txtnotimplemented.Size = New System.Drawing.Size(533, 73)
        Me.txtnotimplemented.TabIndex = 28
        Me.txtnotimplemented.Text = "Not Implemented"
        Me.txtnotimplemented.Visible = False
        '
        'pictureBox3
        '
        Me.pictureBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pictureBox3.Image = Global.My.Resources.Resources.Convoy
        Me.pictureBox3.Location = New System.Drawing.Point(230, 23)
        Me.pictureBox3.Name = "pictureBox3"
        Me.pictureBox3.Size = New System.Drawing.Size(441, 149)
        Me.pictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBox3.TabIndex = 8
        Me.pictureBox3.TabStop = False
        '
        'pictureBox2
        '
        Me.pictureBox2.BackColor = System.Drawing.Color.Chartreuse
        Me.pictureBox2.Image = Global.My.Resources.Resources.StarsFsx
        Me.pictureBox2.Location = New System.Drawing.Point(671, 23)
        Me.pictureBox2.Name = "pictureBox2"
        Me.pictureBox2.Size = New System.Drawing.Size(223, 149)
        Me.pictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBox2.TabIndex = 7
        Me.pictureBox2.TabStop = False
        '
        'pictureBox1
        '
        Me.pictureBox1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pictureBox1.Image = Global.My.Resources.Resources.windows_logo
        Me.pictureBox1.Location = New System.Drawing.Point(7, 23)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(223, 149)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBox1.TabIndex = 6
        Me.pictureBox1.TabStop = False
        '
        'pictureBox4
        '
        Me.pictureBox4.Location = New System.Drawing.Point(0, 0)
        Me.pictureBox4.Name = "pictureBox4"
        Me.pictureBox4.Size = New System.Drawing.Size(902, 24)
        Me.pictureBox4.TabIndex = 30
        Me.pictureBox4.TabStop = False
        AddHandler Me.pictureBox4.MouseDown, AddressOf Me.Main_MouseDown
        AddHandler Me.pictureBox4.MouseMove, AddressOf Me.Main_MouseMove
        AddHandler Me.pictureBox4.MouseUp, AddressOf Me.Main_MouseUp
        '
        'pictureBox5
        '
        Me.pictureBox5.Location = New System.Drawing.Point(0, 23)
        Me.pictureBox5.Name = "pictureBox5"
        Me.pictureBox5.Size = New System.Drawing.Size(8, 677)
        Me.pictureBox5.TabIndex = 31
        Me.pictureBox5.TabStop = False
        '
        'pictureBox6
        '
        Me.pictureBox6.Location = New System.Drawing.Point(894, 23)
        Me.pictureBox6.Name = "pictureBox6"
        Me.pictureBox6.Size = New System.Drawing.Size(9, 677)
        Me.pictureBox6.TabIndex = 32
        Me.pictureBox6.TabStop = False
        '
        'pictureBox7
        '
        Me.pictureBox7.Location = New System.Drawing.Point(0, 691)
        Me.pictureBox7.Name = "pictureBox7"
        Me.pictureBox7.Size = New System.Drawing.Size(900, 10)
        Me.pictureBox7.TabIndex = 33
        Me.pictureBox7.TabStop = False
        '
        'btnclosefrm
        '
        Me.btnclosefrm.BackColor = System.Drawing.Color.Transparent
        Me.btnclosefrm.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnclosefrm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnclosefrm.Location = New System.Drawing.Point(872, 1)
        Me.btnclosefrm.Name = "btnclosefrm"
        Me.btnclosefrm.Size = New System.Drawing.Size(23, 23)
        Me.btnclosefrm.TabIndex = 34
        Me.btnclosefrm.Text = "X"
        Me.btnclosefrm.UseVisualStyleBackColor = False
        AddHandler Me.btnclosefrm.Click, AddressOf Me.btnclosefrm_Click
        '
        'btnMinimize
        '
        Me.btnMinimize.BackColor = System.Drawing.Color.Transparent
        Me.btnMinimize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMinimize.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMinimize.Location = New System.Drawing.Point(844, 1)
        Me.btnMinimize.Name = "btnMinimize"
        Me.btnMinimize.Size = New System.Drawing.Size(23, 23)
        Me.btnMinimize.TabIndex = 35
        Me.btnMinimize.Text = "-"
        Me.btnMinimize.UseVisualStyleBackColor = False
        AddHandler Me.btnMinimize.Click, AddressOf Me.btnMinimize_Click
        '
        'btnAddFormation
        '
        Me.btnAddFormation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddFormation.Location = New System.Drawing.Point(758, 418)
        Me.btnAddFormation.Name = "btnAddFormation"
        Me.btnAddFormation.Size = New System.Drawing.Size(136, 108)
        Me.btnAddFormation.TabIndex = 37
        Me.btnAddFormation.Text = "   Add bots and          naval path       in FSX"
        Me.btnAddFormation.UseVisualStyleBackColor = True
        Me.btnAddFormation.Visible = False
        AddHandler Me.btnAddFormation.Click, AddressOf Me.btnAddFormation_Click
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.BackColor = System.Drawing.Color.Transparent
        Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(10, 6)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(59, 13)
        Me.label1.TabIndex = 39
        Me.label1.Text = "CCP XXX"
        '
        'tmrWaitFSXTitleExist
        '
        Me.tmrWaitFSXTitleExist.Interval = 15000
        AddHandler Me.tmrWaitFSXTitleExist.Tick, AddressOf Me.tmrWaitFSXTitleExist_Tick
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.BackgroundImage = CType(resources.GetObject("XA"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(903, 698)
        Me.Controls.Add(Me.richTextBox1)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.btnAddFormation)
        Me.Controls.Add(Me.btnMinimize)
        Me.Controls.Add(Me.btnclosefrm)
        Me.Controls.Add(Me.pictureBox7)
        Me.Controls.Add(Me.pictureBox6)
        Me.Controls.Add(Me.pictureBox5)
        Me.Controls.Add(Me.pictureBox4)
        Me.Controls.Add(Me.txtnotimplemented)
        Me.Controls.Add(Me.btnMonitor)
        Me.Controls.Add(Me.btnCreateCarrier)
        Me.Controls.Add(Me.btnPath)
        Me.Controls.Add(Me.btnNavalTask)
        Me.Controls.Add(Me.btnAddConvoy)
        Me.Controls.Add(Me.btnCreateRoute)
        Me.Controls.Add(Me.btnCreateConvoy)
        Me.Controls.Add(Me.btnConvoyPlanner)
        Me.Controls.Add(Me.btnCarrierPlanner)
        Me.Controls.Add(Me.btnCredits)
        Me.Controls.Add(Me.pictureBox3)
        Me.Controls.Add(Me.pictureBox2)
        Me.Controls.Add(Me.pictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.IsMdiContainer = True
        Me.MaximizeBox = False
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FSX@War Convoy Planner"
        AddHandler Me.FormClosing, AddressOf Me.Main_FormClosing
        AddHandler Me.Load, AddressOf Me.Main_Load
        AddHandler Me.Resize, AddressOf Me.Main_Resize
        CType(Me.pictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private btnConvoyPlanner As System.Windows.Forms.Button
    Private btnCarrierPlanner As System.Windows.Forms.Button
    Private btnCredits As System.Windows.Forms.Button
    Private pictureBox3 As System.Windows.Forms.PictureBox
    Private pictureBox2 As System.Windows.Forms.PictureBox
    Private pictureBox1 As System.Windows.Forms.PictureBox
    Private btnAddConvoy As System.Windows.Forms.Button
    Private btnCreateRoute As System.Windows.Forms.Button
    Private btnCreateConvoy As System.Windows.Forms.Button
    Private btnCreateCarrier As System.Windows.Forms.Button
    Private btnPath As System.Windows.Forms.Button
    Private btnNavalTask As System.Windows.Forms.Button
    Private richTextBox1 As System.Windows.Forms.RichTextBox
    Private btnMonitor As System.Windows.Forms.Button
    Private txtnotimplemented As System.Windows.Forms.TextBox
    Private pictureBox4 As System.Windows.Forms.PictureBox
    Private pictureBox5 As System.Windows.Forms.PictureBox
    Private pictureBox6 As System.Windows.Forms.PictureBox
    Private pictureBox7 As System.Windows.Forms.PictureBox
    Private btnclosefrm As System.Windows.Forms.Button
    Private btnMinimize As System.Windows.Forms.Button
    Private btnAddFormation As System.Windows.Forms.Button
    Private label1 As System.Windows.Forms.Label
    Private tmrWaitFSXTitleExist As System.Windows.Forms.Timer
End Class
