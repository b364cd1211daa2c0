Partial Class frmAddRoute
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
        Me.OfdItinerary = New System.Windows.Forms.OpenFileDialog()
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.toolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.listViewItinerary = New EditableListView()
        Me.listViewLocation = New System.Windows.Forms.ListView()
        Me.label1 = New System.Windows.Forms.Label()
        Me.btnFindLoc = New System.Windows.Forms.Button()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.label8 = New System.Windows.Forms.Label()
        Me.buttonSelectFile = New System.Windows.Forms.Button()
        Me.textBox6 = New System.Windows.Forms.TextBox()
        Me.btnItiDelete = New System.Windows.Forms.Button()
        Me.btnImpRoute = New System.Windows.Forms.Button()
        Me.btnItiCreate = New System.Windows.Forms.Button()
        Me.btnSaveRoute = New System.Windows.Forms.Button()
        Me.contextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.defineAsSourceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.defineAsTargetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.contextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.toolStrip1.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.contextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OfdItinerary
        '
        Me.OfdItinerary.FileName = "openFileDialog1"
        '
        'toolStrip1
        '
        Me.toolStrip1.BackColor = System.Drawing.Color.Transparent
        Me.toolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripLabel1})
        Me.toolStrip1.Location = New System.Drawing.Point(0, 396)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.Size = New System.Drawing.Size(744, 25)
        Me.toolStrip1.TabIndex = 7
        Me.toolStrip1.Text = "toolStrip1"
        '
        'toolStripLabel1
        '
        Me.toolStripLabel1.Name = "toolStripLabel1"
        Me.toolStripLabel1.Size = New System.Drawing.Size(0, 22)
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.label3)
        Me.groupBox1.Controls.Add(Me.listViewItinerary)
        Me.groupBox1.Controls.Add(Me.listViewLocation)
        Me.groupBox1.Controls.Add(Me.label1)
        Me.groupBox1.Controls.Add(Me.btnFindLoc)
        Me.groupBox1.Controls.Add(Me.txtLocation)
        Me.groupBox1.Controls.Add(Me.label8)
        Me.groupBox1.Controls.Add(Me.buttonSelectFile)
        Me.groupBox1.Controls.Add(Me.textBox6)
        Me.groupBox1.Controls.Add(Me.btnItiDelete)
        Me.groupBox1.Controls.Add(Me.btnImpRoute)
        Me.groupBox1.Controls.Add(Me.btnItiCreate)
        Me.groupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupBox1.Location = New System.Drawing.Point(7, 12)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(631, 371)
        Me.groupBox1.TabIndex = 8
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Route"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label3.Location = New System.Drawing.Point(9, 229)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(145, 16)
        Me.label3.TabIndex = 34
        Me.label3.Text = "Route Informations :"
        '
        'listViewItinerary
        '
        Me.listViewItinerary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.listViewItinerary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listViewItinerary.Location = New System.Drawing.Point(12, 248)
        Me.listViewItinerary.Name = "listViewEx2"
        Me.listViewItinerary.Size = New System.Drawing.Size(610, 45)
        Me.listViewItinerary.TabIndex = 32
        Me.listViewItinerary.UseCompatibleStateImageBehavior = False
        '
        'listViewLocation
        '
        Me.listViewLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listViewLocation.Location = New System.Drawing.Point(118, 137)
        Me.listViewLocation.Name = "listViewLocation"
        Me.listViewLocation.Size = New System.Drawing.Size(504, 47)
        Me.listViewLocation.TabIndex = 31
        Me.listViewLocation.UseCompatibleStateImageBehavior = False
        AddHandler Me.listViewLocation.MouseDown, AddressOf Me.listViewLocation_MouseDown
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(9, 97)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(75, 16)
        Me.label1.TabIndex = 30
        Me.label1.Text = "Location :"
        '
        'btnFindLoc
        '
        Me.btnFindLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFindLoc.Location = New System.Drawing.Point(565, 95)
        Me.btnFindLoc.Name = "btnFindLoc"
        Me.btnFindLoc.Size = New System.Drawing.Size(57, 23)
        Me.btnFindLoc.TabIndex = 29
        Me.btnFindLoc.Text = "Find"
        Me.btnFindLoc.UseVisualStyleBackColor = True
        AddHandler Me.btnFindLoc.Click, AddressOf Me.btnFindLoc_Click
        '
        'txtLocation
        '
        Me.txtLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocation.Location = New System.Drawing.Point(118, 96)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(441, 22)
        Me.txtLocation.TabIndex = 28
        AddHandler Me.txtLocation.KeyDown, AddressOf Me.txtLocation_KeyDown
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label8.Location = New System.Drawing.Point(9, 28)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(103, 16)
        Me.label8.TabIndex = 27
        Me.label8.Text = "Choose Map :"
        '
        'buttonSelectFile
        '
        Me.buttonSelectFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonSelectFile.Location = New System.Drawing.Point(565, 27)
        Me.buttonSelectFile.Name = "buttonSelectFile"
        Me.buttonSelectFile.Size = New System.Drawing.Size(57, 23)
        Me.buttonSelectFile.TabIndex = 26
        Me.buttonSelectFile.Text = "..."
        Me.buttonSelectFile.UseVisualStyleBackColor = True
        AddHandler Me.buttonSelectFile.Click, AddressOf Me.buttonSelectFile_Click
        '
        'textBox6
        '
        Me.textBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textBox6.Location = New System.Drawing.Point(118, 27)
        Me.textBox6.Name = "textBox6"
        Me.textBox6.Size = New System.Drawing.Size(441, 22)
        Me.textBox6.TabIndex = 25
        AddHandler Me.textBox6.TextChanged, AddressOf Me.textBox6_TextChanged
        '
        'btnItiDelete
        '
        Me.btnItiDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnItiDelete.Location = New System.Drawing.Point(512, 323)
        Me.btnItiDelete.Name = "btnItiDelete"
        Me.btnItiDelete.Size = New System.Drawing.Size(75, 29)
        Me.btnItiDelete.TabIndex = 2
        Me.btnItiDelete.Text = "Remove"
        Me.btnItiDelete.UseVisualStyleBackColor = True
        AddHandler Me.btnItiDelete.Click, AddressOf Me.btnItiDelete_Click
        '
        'btnImpRoute
        '
        Me.btnImpRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImpRoute.Location = New System.Drawing.Point(309, 323)
        Me.btnImpRoute.Name = "btnImpRoute"
        Me.btnImpRoute.Size = New System.Drawing.Size(75, 29)
        Me.btnImpRoute.TabIndex = 1
        Me.btnImpRoute.Text = "Import"
        Me.btnImpRoute.UseVisualStyleBackColor = True
        AddHandler Me.btnImpRoute.Click, AddressOf Me.btnImport_Click
        '
        'btnItiCreate
        '
        Me.btnItiCreate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnItiCreate.Location = New System.Drawing.Point(94, 323)
        Me.btnItiCreate.Name = "btnItiCreate"
        Me.btnItiCreate.Size = New System.Drawing.Size(75, 29)
        Me.btnItiCreate.TabIndex = 0
        Me.btnItiCreate.Text = "Create"
        Me.btnItiCreate.UseVisualStyleBackColor = True
        AddHandler Me.btnItiCreate.Click, AddressOf Me.btnItiCreate_Click
        '
        'btnSaveRoute
        '
        Me.btnSaveRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveRoute.Location = New System.Drawing.Point(651, 147)
        Me.btnSaveRoute.Name = "btnSaveRoute"
        Me.btnSaveRoute.Size = New System.Drawing.Size(80, 55)
        Me.btnSaveRoute.TabIndex = 34
        Me.btnSaveRoute.Text = "Save Route"
        Me.btnSaveRoute.UseVisualStyleBackColor = True
        AddHandler Me.btnSaveRoute.Click, AddressOf Me.btnSaveRoute_Click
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
        AddHandler Me.defineAsSourceToolStripMenuItem.Click, AddressOf Me.defineAsSourceToolStripMenuItem_Click
        '
        'defineAsTargetToolStripMenuItem
        '
        Me.defineAsTargetToolStripMenuItem.Name = "defineAsTargetToolStripMenuItem"
        Me.defineAsTargetToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.defineAsTargetToolStripMenuItem.Text = "Define as End Pointt"
        AddHandler Me.defineAsTargetToolStripMenuItem.Click, AddressOf Me.defineAsTargetToolStripMenuItem_Click
        '
        'timer1
        '
        Me.timer1.Interval = 500
        AddHandler Me.timer1.Tick, AddressOf Me.timer1_Tick
        '
        'contextMenuStrip2
        '
        Me.contextMenuStrip2.Name = "contextMenuStrip2"
        Me.contextMenuStrip2.Size = New System.Drawing.Size(61, 4)
        '
        'btnQuit
        '
        Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(653, 259)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(80, 55)
        Me.btnQuit.TabIndex = 37
        Me.btnQuit.Text = "Quit"
        Me.btnQuit.UseVisualStyleBackColor = True
        AddHandler Me.btnQuit.Click, AddressOf Me.btnQuit_Click
        '
        'frmAddRoute
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 421)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnSaveRoute)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.toolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(145, 210)
        Me.Name = "frmAddRoute"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Create New Route"
        AddHandler Me.FormClosing, AddressOf Me.frmAddRoute_FormClosing
        AddHandler Me.FormClosed, AddressOf Me.frmAddRoute_FormClosed
        AddHandler Me.Load, AddressOf Me.frmAddRoute_Load
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.contextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private OfdItinerary As System.Windows.Forms.OpenFileDialog
    Private toolStrip1 As System.Windows.Forms.ToolStrip
    Private toolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private label8 As System.Windows.Forms.Label
    Private buttonSelectFile As System.Windows.Forms.Button
    Private textBox6 As System.Windows.Forms.TextBox
    Private btnItiDelete As System.Windows.Forms.Button
    Private btnImpRoute As System.Windows.Forms.Button
    Private btnItiCreate As System.Windows.Forms.Button
    Private btnFindLoc As System.Windows.Forms.Button
    Private txtLocation As System.Windows.Forms.TextBox
    Private label1 As System.Windows.Forms.Label
    Private listViewLocation As System.Windows.Forms.ListView
    Private contextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Private defineAsSourceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private defineAsTargetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private listViewItinerary As EditableListView
    Private timer1 As System.Windows.Forms.Timer
    Private btnSaveRoute As System.Windows.Forms.Button
    Private SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Private contextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Private label3 As System.Windows.Forms.Label
    Private btnQuit As System.Windows.Forms.Button

End Class
