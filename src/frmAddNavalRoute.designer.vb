Partial Class frmAddNavalRoute
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Required designer variable.
  ''' </summary>
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Clean up any resources being used.
  ''' </summary>
  ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso (Not components Is Nothing) Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.openFileDialog1 = New System.Windows.Forms.OpenFileDialog()
    Me.timer2 = New System.Windows.Forms.Timer(Me.components)
    Me.groupBox1 = New System.Windows.Forms.GroupBox()
    Me.lablatlon = New System.Windows.Forms.Label()
    Me.gMapControl1 = New GMap.NET.WindowsForms.GMapControl()
    Me.label3 = New System.Windows.Forms.Label()
    Me.listViewEx2 = New EditableListView()
    Me.btnItiDelete = New System.Windows.Forms.Button()
    Me.btnImpRoute = New System.Windows.Forms.Button()
    Me.btnSaveRoute = New System.Windows.Forms.Button()
    Me.timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
    Me.btnQuit = New System.Windows.Forms.Button()
    Me.button1 = New System.Windows.Forms.Button()
    Me.label8 = New System.Windows.Forms.Label()
    Me.txtdist = New System.Windows.Forms.TextBox()
    Me.groupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'openFileDialog1
    '
    Me.openFileDialog1.FileName = "openFileDialog1"
    '
    'groupBox1
    '
    Me.groupBox1.Controls.Add(Me.lablatlon)
    Me.groupBox1.Controls.Add(Me.gMapControl1)
    Me.groupBox1.Controls.Add(Me.label3)
    Me.groupBox1.Controls.Add(Me.listViewEx2)
    Me.groupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.groupBox1.Location = New System.Drawing.Point(12, 12)
    Me.groupBox1.Name = "groupBox1"
    Me.groupBox1.Size = New System.Drawing.Size(660, 420)
    Me.groupBox1.TabIndex = 8
    Me.groupBox1.TabStop = False
    '
    'lablatlon
    '
    Me.lablatlon.AutoSize = True
    Me.lablatlon.BackColor = System.Drawing.Color.Transparent
    Me.lablatlon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lablatlon.Location = New System.Drawing.Point(295, 32)
    Me.lablatlon.Name = "lablatlon"
    Me.lablatlon.Size = New System.Drawing.Size(40, 15)
    Me.lablatlon.TabIndex = 36
    Me.lablatlon.Text = "lat/lon"
    '
    'gMapControl1
    '
    Me.gMapControl1.Bearing = 0!
    Me.gMapControl1.CanDragMap = True
    Me.gMapControl1.EmptyTileColor = System.Drawing.Color.Navy
    Me.gMapControl1.GrayScaleMode = False
    Me.gMapControl1.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShow
    Me.gMapControl1.LevelsKeepInMemmory = 5
    Me.gMapControl1.Location = New System.Drawing.Point(5, 16)
    Me.gMapControl1.MarkersEnabled = True
    Me.gMapControl1.MaxZoom = 2
    Me.gMapControl1.MinZoom = 2
    Me.gMapControl1.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionAndCenter
    Me.gMapControl1.Name = "gMapControl1"
    Me.gMapControl1.NegativeMode = False
    Me.gMapControl1.PolygonsEnabled = True
    Me.gMapControl1.RetryLoadTile = 0
    Me.gMapControl1.RoutesEnabled = True
    Me.gMapControl1.ScaleMode = GMap.NET.WindowsForms.ScaleModes.[Integer]
    Me.gMapControl1.SelectedAreaFillColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer))
    Me.gMapControl1.ShowTileGridLines = False
    Me.gMapControl1.Size = New System.Drawing.Size(649, 329)
    Me.gMapControl1.TabIndex = 35
    Me.gMapControl1.Zoom = 0R
    '
    'label3
    '
    Me.label3.AutoSize = True
    Me.label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.label3.Location = New System.Drawing.Point(9, 348)
    Me.label3.Name = "label3"
    Me.label3.Size = New System.Drawing.Size(145, 16)
    Me.label3.TabIndex = 34
    Me.label3.Text = "Route Informations :"
    '
    'listViewEx2
    '
    Me.listViewEx2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.listViewEx2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.listViewEx2.Location = New System.Drawing.Point(12, 367)
    Me.listViewEx2.Name = "listViewEx2"
    Me.listViewEx2.Size = New System.Drawing.Size(626, 45)
    Me.listViewEx2.TabIndex = 32
    Me.listViewEx2.UseCompatibleStateImageBehavior = False
    '
    'btnItiDelete
    '
    Me.btnItiDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnItiDelete.Location = New System.Drawing.Point(678, 97)
    Me.btnItiDelete.Name = "btnItiDelete"
    Me.btnItiDelete.Size = New System.Drawing.Size(74, 63)
    Me.btnItiDelete.TabIndex = 2
    Me.btnItiDelete.Text = "Clear Points"
    Me.btnItiDelete.UseVisualStyleBackColor = True
    '
    'btnImpRoute
    '
    Me.btnImpRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnImpRoute.Location = New System.Drawing.Point(678, 28)
    Me.btnImpRoute.Name = "btnImpRoute"
    Me.btnImpRoute.Size = New System.Drawing.Size(74, 63)
    Me.btnImpRoute.TabIndex = 1
    Me.btnImpRoute.Text = "Import"
    Me.btnImpRoute.UseVisualStyleBackColor = True
    '
    'btnSaveRoute
    '
    Me.btnSaveRoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnSaveRoute.Location = New System.Drawing.Point(678, 166)
    Me.btnSaveRoute.Name = "btnSaveRoute"
    Me.btnSaveRoute.Size = New System.Drawing.Size(74, 63)
    Me.btnSaveRoute.TabIndex = 34
    Me.btnSaveRoute.Text = "Save Naval Path"
    Me.btnSaveRoute.UseVisualStyleBackColor = True
    '
    'timer1
    '
    Me.timer1.Interval = 1000
    '
    'btnQuit
    '
    Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnQuit.Location = New System.Drawing.Point(678, 379)
    Me.btnQuit.Name = "btnQuit"
    Me.btnQuit.Size = New System.Drawing.Size(74, 50)
    Me.btnQuit.TabIndex = 37
    Me.btnQuit.Text = "Quit"
    Me.btnQuit.UseVisualStyleBackColor = True
    '
    'button1
    '
    Me.button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.button1.Location = New System.Drawing.Point(678, 235)
    Me.button1.Name = "button1"
    Me.button1.Size = New System.Drawing.Size(74, 50)
    Me.button1.TabIndex = 38
    Me.button1.Text = "Show vehicles"
    Me.button1.UseVisualStyleBackColor = True
    Me.button1.Visible = False
    '
    'label8
    '
    Me.label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.label8.Location = New System.Drawing.Point(678, 295)
    Me.label8.Name = "label8"
    Me.label8.Size = New System.Drawing.Size(77, 58)
    Me.label8.TabIndex = 40
    Me.label8.Text = "Default Distance between 2 Waypoints"
    Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.label8.Visible = False
    '
    'txtdist
    '
    Me.txtdist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtdist.Location = New System.Drawing.Point(702, 353)
    Me.txtdist.Name = "txtdist"
    Me.txtdist.Size = New System.Drawing.Size(28, 20)
    Me.txtdist.TabIndex = 39
    Me.txtdist.Text = "9"
    Me.txtdist.Visible = False
    '
    'frmAddNavalRoute
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(760, 435)
    Me.Controls.Add(Me.label8)
    Me.Controls.Add(Me.txtdist)
    Me.Controls.Add(Me.button1)
    Me.Controls.Add(Me.btnQuit)
    Me.Controls.Add(Me.btnSaveRoute)
    Me.Controls.Add(Me.btnImpRoute)
    Me.Controls.Add(Me.btnItiDelete)
    Me.Controls.Add(Me.groupBox1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Location = New System.Drawing.Point(133, 190)
    Me.Name = "frmAddNavalRoute"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Create New Route"
    Me.groupBox1.ResumeLayout(False)
    Me.groupBox1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents openFileDialog1 As System.Windows.Forms.OpenFileDialog
  Friend WithEvents timer2 As System.Windows.Forms.Timer
  Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents lablatlon As System.Windows.Forms.Label
  Friend WithEvents gMapControl1 As GMap.NET.WindowsForms.GMapControl
  Friend WithEvents label3 As System.Windows.Forms.Label
  Friend WithEvents listViewEx2 As EditableListView
  Friend WithEvents btnItiDelete As System.Windows.Forms.Button
  Friend WithEvents btnImpRoute As System.Windows.Forms.Button
  Friend WithEvents btnSaveRoute As System.Windows.Forms.Button
  Friend WithEvents timer1 As System.Windows.Forms.Timer
  Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
  Friend WithEvents btnQuit As System.Windows.Forms.Button
  Friend WithEvents button1 As System.Windows.Forms.Button
  Friend WithEvents label8 As System.Windows.Forms.Label
  Friend WithEvents txtdist As System.Windows.Forms.TextBox
End Class
