Partial Class FrmFSXatWarConvoyPlanner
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
        Me.btnVehSelect = New System.Windows.Forms.Button()
        Me.objectRenderer = New ASToFra.ObjectRenderer.Renderer3DControl()
        Me.comboBox1 = New System.Windows.Forms.ComboBox()
        Me.treeView1 = New System.Windows.Forms.TreeView()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.listViewEx1 = New EditableListView()
        Me.btnImpCol = New System.Windows.Forms.Button()
        Me.btnSaveCol = New System.Windows.Forms.Button()
        Me.button2 = New System.Windows.Forms.Button()
        Me.button1 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.contextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.defineAsSourceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.defineAsTargetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.contextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.label8 = New System.Windows.Forms.Label()
        Me.txtdefspeed = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtDefVeh = New System.Windows.Forms.TextBox()
        Me.label11 = New System.Windows.Forms.Label()
        Me.label10 = New System.Windows.Forms.Label()
        Me.txtmax = New System.Windows.Forms.TextBox()
        Me.txtmin = New System.Windows.Forms.TextBox()
        Me.label9 = New System.Windows.Forms.Label()
        Me.groupBox2.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.contextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.btnVehSelect)
        Me.groupBox2.Controls.Add(Me.objectRenderer)
        Me.groupBox2.Controls.Add(Me.comboBox1)
        Me.groupBox2.Controls.Add(Me.treeView1)
        Me.groupBox2.Location = New System.Drawing.Point(7, 3)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(596, 221)
        Me.groupBox2.TabIndex = 4
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Vehicles"
        '
        'btnVehSelect
        '
        Me.btnVehSelect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnVehSelect.Location = New System.Drawing.Point(515, 189)
        Me.btnVehSelect.Name = "btnVehSelect"
        Me.btnVehSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnVehSelect.TabIndex = 0
        Me.btnVehSelect.Text = "Select"
        Me.btnVehSelect.UseVisualStyleBackColor = True
        AddHandler Me.btnVehSelect.Click, AddressOf Me.btnSelect_Click
        '
        'renderer3DControl1
        '
        Me.objectRenderer.Location = New System.Drawing.Point(306, 19)
        Me.objectRenderer.Name = "renderer3DControl1"
        Me.objectRenderer.ShowStatusBar = False
        Me.objectRenderer.ShowToolbar = False
        Me.objectRenderer.Size = New System.Drawing.Size(284, 193)
        Me.objectRenderer.TabIndex = 6
        '
        'comboBox1
        '
        Me.comboBox1.FormattingEnabled = True
        Me.comboBox1.Location = New System.Drawing.Point(10, 191)
        Me.comboBox1.Name = "comboBox1"
        Me.comboBox1.Size = New System.Drawing.Size(281, 21)
        Me.comboBox1.TabIndex = 5
        AddHandler Me.comboBox1.SelectedIndexChanged, AddressOf Me.ComboBox1_SelectedIndexChanged
        '
        'treeView1
        '
        Me.treeView1.Location = New System.Drawing.Point(9, 19)
        Me.treeView1.Name = "treeView1"
        Me.treeView1.Size = New System.Drawing.Size(282, 165)
        Me.treeView1.TabIndex = 4
        AddHandler Me.treeView1.AfterSelect, AddressOf Me.TreeView1_AfterSelect
        AddHandler Me.treeView1.MouseDown, AddressOf Me.TreeView1_MouseDown
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.listViewEx1)
        Me.groupBox3.Location = New System.Drawing.Point(7, 230)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(596, 188)
        Me.groupBox3.TabIndex = 5
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Columns"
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
        Me.listViewEx1.Size = New System.Drawing.Size(578, 163)
        Me.listViewEx1.TabIndex = 0
        Me.listViewEx1.UseCompatibleStateImageBehavior = False
        Me.listViewEx1.View = System.Windows.Forms.View.Details
        '
        'btnImpCol
        '
        Me.btnImpCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImpCol.Location = New System.Drawing.Point(621, 12)
        Me.btnImpCol.Name = "btnImpCol"
        Me.btnImpCol.Size = New System.Drawing.Size(80, 55)
        Me.btnImpCol.TabIndex = 35
        Me.btnImpCol.Text = "Import Column"
        Me.btnImpCol.UseVisualStyleBackColor = True
        AddHandler Me.btnImpCol.Click, AddressOf Me.btnimport_Click
        '
        'btnSaveCol
        '
        Me.btnSaveCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveCol.Location = New System.Drawing.Point(621, 98)
        Me.btnSaveCol.Name = "btnSaveCol"
        Me.btnSaveCol.Size = New System.Drawing.Size(80, 55)
        Me.btnSaveCol.TabIndex = 34
        Me.btnSaveCol.Text = "Save Column"
        Me.btnSaveCol.UseVisualStyleBackColor = True
        AddHandler Me.btnSaveCol.Click, AddressOf Me.btnSaveCol_Click_1
        '
        'button2
        '
        Me.button2.Location = New System.Drawing.Point(632, 73)
        Me.button2.Name = "button2"
        Me.button2.Size = New System.Drawing.Size(57, 19)
        Me.button2.TabIndex = 33
        Me.button2.Text = "..."
        Me.button2.UseVisualStyleBackColor = True
        Me.button2.Visible = False
        AddHandler Me.button2.Click, AddressOf Me.button2_Click
        '
        'button1
        '
        Me.button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.button1.Location = New System.Drawing.Point(603, 68)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(117, 29)
        Me.button1.TabIndex = 31
        Me.button1.Text = "Save Column + Route"
        Me.button1.UseVisualStyleBackColor = True
        Me.button1.Visible = False
        AddHandler Me.button1.Click, AddressOf Me.button1_Click
        '
        'openFileDialog1
        '
        Me.OpenFileDialog1.FileName = "openFileDialog1"
        '
        'contextMenuStrip1
        '
        Me.contextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.defineAsSourceToolStripMenuItem, Me.defineAsTargetToolStripMenuItem})
        Me.contextMenuStrip1.Name = "contextMenuStrip1"
        Me.contextMenuStrip1.Size = New System.Drawing.Size(181, 48)
        '
        'defineAsSourceToolStripMenuItem
        '
        Me.defineAsSourceToolStripMenuItem.Name = "defineAsSourceToolStripMenuItem"
        Me.defineAsSourceToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.defineAsSourceToolStripMenuItem.Text = "Define as Start Point"
        '
        'defineAsTargetToolStripMenuItem
        '
        Me.defineAsTargetToolStripMenuItem.Name = "defineAsTargetToolStripMenuItem"
        Me.defineAsTargetToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.defineAsTargetToolStripMenuItem.Text = "Define as End Pointt"
        '
        'timer2
        '
        Me.Timer2.Interval = 1000
        '
        'contextMenuStrip2
        '
        Me.contextMenuStrip2.Name = "contextMenuStrip2"
        Me.contextMenuStrip2.Size = New System.Drawing.Size(61, 4)
        '
        'btnQuit
        '
        Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(621, 169)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(80, 55)
        Me.btnQuit.TabIndex = 36
        Me.btnQuit.Text = "Quit"
        Me.btnQuit.UseVisualStyleBackColor = True
        AddHandler Me.btnQuit.Click, AddressOf Me.btnQuit_Click
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label8.Location = New System.Drawing.Point(622, 326)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(96, 13)
        Me.label8.TabIndex = 29
        Me.label8.Text = "Default Speed :"
        '
        'txtdefspeed
        '
        Me.txtdefspeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdefspeed.Location = New System.Drawing.Point(645, 340)
        Me.txtdefspeed.Name = "txtdefspeed"
        Me.txtdefspeed.Size = New System.Drawing.Size(35, 20)
        Me.txtdefspeed.TabIndex = 28
        '
        'label1
        '
        Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(621, 368)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(103, 29)
        Me.label1.TabIndex = 38
        Me.label1.Text = "Default Vehicle Number :"
        '
        'txtDefVeh
        '
        Me.txtDefVeh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDefVeh.Location = New System.Drawing.Point(645, 397)
        Me.txtDefVeh.Name = "txtDefVeh"
        Me.txtDefVeh.Size = New System.Drawing.Size(35, 20)
        Me.txtDefVeh.TabIndex = 37
        '
        'label11
        '
        Me.label11.AutoSize = True
        Me.label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label11.Location = New System.Drawing.Point(630, 265)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(35, 13)
        Me.label11.TabIndex = 43
        Me.label11.Text = "Min :"
        '
        'label10
        '
        Me.label10.AutoSize = True
        Me.label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label10.Location = New System.Drawing.Point(630, 291)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(38, 13)
        Me.label10.TabIndex = 42
        Me.label10.Text = "Max :"
        '
        'txtmax
        '
        Me.txtmax.AcceptsReturn = True
        Me.txtmax.Location = New System.Drawing.Point(671, 288)
        Me.txtmax.Name = "txtmax"
        Me.txtmax.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtmax.Size = New System.Drawing.Size(30, 20)
        Me.txtmax.TabIndex = 41
        Me.txtmax.Text = "20"
        '
        'txtmin
        '
        Me.txtmin.AcceptsReturn = True
        Me.txtmin.Location = New System.Drawing.Point(671, 262)
        Me.txtmin.Name = "txtmin"
        Me.txtmin.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtmin.Size = New System.Drawing.Size(30, 20)
        Me.txtmin.TabIndex = 40
        Me.txtmin.Text = "5"
        '
        'label9
        '
        Me.label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label9.Location = New System.Drawing.Point(617, 235)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(115, 26)
        Me.label9.TabIndex = 39
        Me.label9.Text = "    Default delay between Vehicles : "
        '
        'FrmFSXatWarConvoyPlanner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(729, 420)
        Me.Controls.Add(Me.label11)
        Me.Controls.Add(Me.label9)
        Me.Controls.Add(Me.label10)
        Me.Controls.Add(Me.txtmax)
        Me.Controls.Add(Me.txtmin)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.txtDefVeh)
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.txtdefspeed)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnSaveCol)
        Me.Controls.Add(Me.btnImpCol)
        Me.Controls.Add(Me.button2)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(155, 210)
        Me.Name = "frmFSXatWarConvoyPlanner"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Create Vehicles Route"
        AddHandler Me.FormClosing, AddressOf Me.FrmFSXatWarConvoyPlanner_FormClosing
        AddHandler Me.FormClosed, AddressOf Me.FrmFSXatWarConvoyPlanner_FormClosed
        AddHandler Me.Load, AddressOf Me.FrmFSXatWarConvoyPlanner_Load
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        Me.contextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private groupBox2 As System.Windows.Forms.GroupBox
    Private treeView1 As System.Windows.Forms.TreeView
    Private btnVehSelect As System.Windows.Forms.Button
    Private comboBox1 As System.Windows.Forms.ComboBox
    Private groupBox3 As System.Windows.Forms.GroupBox
    Private listViewEx1 As EditableListView
    Private objectRenderer As ASToFra.ObjectRenderer.Renderer3DControl
    Private OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Private Timer1 As System.Windows.Forms.Timer
    Private contextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Private defineAsSourceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private defineAsTargetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private button1 As System.Windows.Forms.Button
    Private Timer2 As System.Windows.Forms.Timer
    Private button2 As System.Windows.Forms.Button
    Private SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Private btnSaveCol As System.Windows.Forms.Button
    Private btnImpCol As System.Windows.Forms.Button
    Private contextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Private btnQuit As System.Windows.Forms.Button
    Private label8 As System.Windows.Forms.Label
    Private txtdefspeed As System.Windows.Forms.TextBox
    Private label1 As System.Windows.Forms.Label
    Private txtDefVeh As System.Windows.Forms.TextBox
    Private label11 As System.Windows.Forms.Label
    Private label10 As System.Windows.Forms.Label
    Private txtmax As System.Windows.Forms.TextBox
    Private txtmin As System.Windows.Forms.TextBox
    Private label9 As System.Windows.Forms.Label
End Class
