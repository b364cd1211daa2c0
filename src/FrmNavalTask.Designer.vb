Partial Class FrmNavalTask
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnBoatSelect = New System.Windows.Forms.Button()
        Me.comboBox1 = New System.Windows.Forms.ComboBox()
        Me.treeView1 = New System.Windows.Forms.TreeView()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.listViewEx1 = New EditableListView()
        Me.btnSaveFormation = New System.Windows.Forms.Button()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.label8 = New System.Windows.Forms.Label()
        Me.txtdefspeed = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtdefangle = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtdefdist = New System.Windows.Forms.TextBox()
        Me.groupBox2.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.btnBoatSelect)
        Me.groupBox2.Controls.Add(Me.comboBox1)
        Me.groupBox2.Controls.Add(Me.treeView1)
        Me.groupBox2.Location = New System.Drawing.Point(7, 3)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(596, 182)
        Me.groupBox2.TabIndex = 4
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Boats"
        '
        'btnBoatSelect
        '
        Me.btnBoatSelect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBoatSelect.Location = New System.Drawing.Point(515, 150)
        Me.btnBoatSelect.Name = "btnBoatSelect"
        Me.btnBoatSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnBoatSelect.TabIndex = 0
        Me.btnBoatSelect.Text = "Select"
        Me.btnBoatSelect.UseVisualStyleBackColor = True
        AddHandler Me.btnBoatSelect.Click, AddressOf Me.btnSelect_Click
        '
        'comboBox1
        '
        Me.comboBox1.FormattingEnabled = True
        Me.comboBox1.Location = New System.Drawing.Point(306, 19)
        Me.comboBox1.Name = "comboBox1"
        Me.comboBox1.Size = New System.Drawing.Size(284, 21)
        Me.comboBox1.TabIndex = 5
        '
        'treeView1
        '
        Me.treeView1.Location = New System.Drawing.Point(9, 19)
        Me.treeView1.Name = "treeView1"
        Me.treeView1.Size = New System.Drawing.Size(282, 154)
        Me.treeView1.TabIndex = 4
        AddHandler Me.treeView1.AfterSelect, AddressOf Me.TreeView1_AfterSelect
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.listViewEx1)
        Me.groupBox3.Location = New System.Drawing.Point(7, 191)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(596, 200)
        Me.groupBox3.TabIndex = 5
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Formation"
        '
        'listViewEx1
        '
        Me.listViewEx1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.listViewEx1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listViewEx1.FullRowSelect = True
        Me.listViewEx1.GridLines = True
        Me.listViewEx1.Location = New System.Drawing.Point(12, 19)
        Me.listViewEx1.MultiSelect = False
        Me.listViewEx1.Name = "listViewEx1"
        Me.listViewEx1.Size = New System.Drawing.Size(578, 175)
        Me.listViewEx1.TabIndex = 0
        Me.listViewEx1.UseCompatibleStateImageBehavior = False
        Me.listViewEx1.View = System.Windows.Forms.View.Details
        '
        'btnSaveFormation
        '
        Me.btnSaveFormation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveFormation.Location = New System.Drawing.Point(621, 12)
        Me.btnSaveFormation.Name = "btnSaveFormation"
        Me.btnSaveFormation.Size = New System.Drawing.Size(90, 55)
        Me.btnSaveFormation.TabIndex = 34
        Me.btnSaveFormation.Text = "Save Formation"
        Me.btnSaveFormation.UseVisualStyleBackColor = True
        AddHandler Me.btnSaveFormation.Click, AddressOf Me.btnSaveFormation_Click
        '
        'btnQuit
        '
        Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(621, 83)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(90, 55)
        Me.btnQuit.TabIndex = 36
        Me.btnQuit.Text = "Quit"
        Me.btnQuit.UseVisualStyleBackColor = True
        AddHandler Me.btnQuit.Click, AddressOf Me.btnQuit_Click
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label8.Location = New System.Drawing.Point(618, 200)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(96, 13)
        Me.label8.TabIndex = 29
        Me.label8.Text = "Default Speed :"
        '
        'txtdefspeed
        '
        Me.txtdefspeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdefspeed.Location = New System.Drawing.Point(645, 216)
        Me.txtdefspeed.Name = "txtdefspeed"
        Me.txtdefspeed.Size = New System.Drawing.Size(35, 20)
        Me.txtdefspeed.TabIndex = 28
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(618, 250)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(94, 13)
        Me.label1.TabIndex = 38
        Me.label1.Text = "Default Angle :"
        '
        'txtdefangle
        '
        Me.txtdefangle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdefangle.Location = New System.Drawing.Point(645, 266)
        Me.txtdefangle.Name = "txtdefangle"
        Me.txtdefangle.Size = New System.Drawing.Size(35, 20)
        Me.txtdefangle.TabIndex = 37
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(618, 300)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(110, 13)
        Me.label2.TabIndex = 40
        Me.label2.Text = "Default Distance :"
        '
        'txtdefdist
        '
        Me.txtdefdist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdefdist.Location = New System.Drawing.Point(645, 316)
        Me.txtdefdist.Name = "txtdefdist"
        Me.txtdefdist.Size = New System.Drawing.Size(35, 20)
        Me.txtdefdist.TabIndex = 39
        '
        'FrmNavalTask
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(729, 396)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.txtdefdist)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.txtdefangle)
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.txtdefspeed)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnSaveFormation)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(155, 210)
        Me.Name = "FrmNavalTask"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Create Naval Task"
        AddHandler Me.FormClosing, AddressOf Me.FrmNavalTask_FormClosing
        AddHandler Me.FormClosed, AddressOf Me.FrmNavalTask_FormClosed
        AddHandler Me.Load, AddressOf Me.FrmNavalTask_Load
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private groupBox2 As System.Windows.Forms.GroupBox
    Private treeView1 As System.Windows.Forms.TreeView
    Private btnBoatSelect As System.Windows.Forms.Button
    Private comboBox1 As System.Windows.Forms.ComboBox
    Private groupBox3 As System.Windows.Forms.GroupBox
    Private listViewEx1 As EditableListView
    Private btnSaveFormation As System.Windows.Forms.Button
    Private btnQuit As System.Windows.Forms.Button
    Private label8 As System.Windows.Forms.Label
    Private txtdefspeed As System.Windows.Forms.TextBox
    Private label1 As System.Windows.Forms.Label
    Private txtdefangle As System.Windows.Forms.TextBox
    Private label2 As System.Windows.Forms.Label
    Private txtdefdist As System.Windows.Forms.TextBox
End Class
