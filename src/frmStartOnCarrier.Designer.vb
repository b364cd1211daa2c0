Partial Public Class frmStartOnCarrier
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

  Private pictBackImage As System.Windows.Forms.PictureBox
  Private btnStartOnCarrier As System.Windows.Forms.Button
  Private btnConnect As System.Windows.Forms.Button
  Private cmbCarrier As System.Windows.Forms.ComboBox
  Private cmbPosition As System.Windows.Forms.ComboBox
  Private gMapControl1 As GMap.NET.WindowsForms.GMapControl
  Private txtlat As System.Windows.Forms.TextBox
  Private txtlon As System.Windows.Forms.TextBox
  Private btnDisconnect As System.Windows.Forms.Button
  Private cmbModel As System.Windows.Forms.ComboBox
  Private Label1 As System.Windows.Forms.Label
  Private Label2 As System.Windows.Forms.Label
  Private Label3 As System.Windows.Forms.Label
  Private Label4 As System.Windows.Forms.Label
  Private Label5 As System.Windows.Forms.Label
  Private lblNotConnectedTo As System.Windows.Forms.Label
  Private lblQuoted As System.Windows.Forms.Label
  Private lablatlon As System.Windows.Forms.Label
  Private Timer3 As System.Windows.Forms.Timer
  Private Timer2 As System.Windows.Forms.Timer
  Private btnValidChoice As System.Windows.Forms.Button
  Private lblformation As System.Windows.Forms.Label
  Private cmbformation As System.Windows.Forms.ComboBox
  Private btnQuit As System.Windows.Forms.Button
  Private pictPosAircrafts As System.Windows.Forms.PictureBox

  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.btnStartOnCarrier = New System.Windows.Forms.Button()
    Me.btnConnect = New System.Windows.Forms.Button()
    Me.cmbCarrier = New System.Windows.Forms.ComboBox()
    Me.cmbPosition = New System.Windows.Forms.ComboBox()
    Me.gMapControl1 = New GMap.NET.WindowsForms.GMapControl()
    Me.txtlat = New System.Windows.Forms.TextBox()
    Me.txtlon = New System.Windows.Forms.TextBox()
    Me.btnDisconnect = New System.Windows.Forms.Button()
    Me.cmbModel = New System.Windows.Forms.ComboBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.lblNotConnectedTo = New System.Windows.Forms.Label()
    Me.lblQuoted = New System.Windows.Forms.Label()
    Me.lablatlon = New System.Windows.Forms.Label()
    Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
    Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
    Me.btnValidChoice = New System.Windows.Forms.Button()
    Me.lblformation = New System.Windows.Forms.Label()
    Me.cmbformation = New System.Windows.Forms.ComboBox()
    Me.btnQuit = New System.Windows.Forms.Button()
    Me.pictPosAircrafts = New System.Windows.Forms.PictureBox()
    Me.pictBackImage = New System.Windows.Forms.PictureBox()
    CType(Me.pictPosAircrafts, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pictBackImage, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'btnStartOnCarrier
    '
    Me.btnStartOnCarrier.Enabled = False
    Me.btnStartOnCarrier.Location = New System.Drawing.Point(630, 322)
    Me.btnStartOnCarrier.Name = "btnSetData"
    Me.btnStartOnCarrier.Size = New System.Drawing.Size(111, 25)
    Me.btnStartOnCarrier.TabIndex = 1
    Me.btnStartOnCarrier.Text = "Start on Carrier now"
    Me.btnStartOnCarrier.UseVisualStyleBackColor = True
    Me.btnStartOnCarrier.Visible = False
    AddHandler Me.btnStartOnCarrier.Click, AddressOf Me.btnStartOnCarrier_Click
    '
    'btnConnect
    '
    Me.btnConnect.Location = New System.Drawing.Point(211, 389)
    Me.btnConnect.Name = "btnConnect"
    Me.btnConnect.Size = New System.Drawing.Size(71, 26)
    Me.btnConnect.TabIndex = 2
    Me.btnConnect.Text = "Connect"
    Me.btnConnect.UseVisualStyleBackColor = True
    Me.btnConnect.Visible = False
    AddHandler Me.btnConnect.Click, AddressOf Me.btnConnect_Click
    '
    'cmbCarrier
    '
    Me.cmbCarrier.FormattingEnabled = True
    Me.cmbCarrier.Location = New System.Drawing.Point(447, 322)
    Me.cmbCarrier.Name = "comboBox1"
    Me.cmbCarrier.Size = New System.Drawing.Size(177, 21)
    Me.cmbCarrier.TabIndex = 3
    AddHandler Me.cmbCarrier.SelectedIndexChanged, AddressOf Me.cmbCarrier_SelectedIndexChanged
    '
    'cmbPosition
    '
    Me.cmbPosition.FormattingEnabled = True
    Me.cmbPosition.Location = New System.Drawing.Point(447, 390)
    Me.cmbPosition.Name = "comboBox2"
    Me.cmbPosition.Size = New System.Drawing.Size(177, 21)
    Me.cmbPosition.TabIndex = 4
    AddHandler Me.cmbPosition.SelectedIndexChanged, AddressOf Me.cmbPosition_SelectedIndexChanged
    AddHandler Me.cmbPosition.Click, AddressOf Me.cmbPosition_Click
    AddHandler Me.cmbPosition.Validated, AddressOf Me.cmbPosition_Validated
    '
    'gMapControl1
    '
    Me.gMapControl1.Bearing = 0.0!
    Me.gMapControl1.CanDragMap = True
    Me.gMapControl1.EmptyTileColor = System.Drawing.Color.Navy
    Me.gMapControl1.GrayScaleMode = False
    Me.gMapControl1.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShow
    Me.gMapControl1.LevelsKeepInMemmory = 5
    Me.gMapControl1.Location = New System.Drawing.Point(0, 0)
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
    Me.gMapControl1.SelectedAreaFillColor = System.Drawing.Color.FromArgb(33, 65, 105, 225)
    Me.gMapControl1.ShowTileGridLines = False
    Me.gMapControl1.Size = New System.Drawing.Size(741, 317)
    Me.gMapControl1.TabIndex = 36
    Me.gMapControl1.Zoom = 0.0R
    AddHandler Me.gMapControl1.Load, AddressOf Me.gMapControl1_Load
    AddHandler Me.gMapControl1.MouseDown, AddressOf Me.gMapControl1_MouseDown
    AddHandler Me.gMapControl1.MouseMove, AddressOf Me.gMapControl1_MouseMove
    AddHandler Me.gMapControl1.MouseUp, AddressOf Me.gMapControl1_MouseUp
    '
    'txtlat
    '
    Me.txtlat.Location = New System.Drawing.Point(82, 357)
    Me.txtlat.Name = "txtlat"
    Me.txtlat.Size = New System.Drawing.Size(100, 20)
    Me.txtlat.TabIndex = 38
    AddHandler Me.txtlat.KeyDown, AddressOf Me.txtlat_KeyDown
    AddHandler Me.txtlat.KeyPress, AddressOf Me.txtlat_KeyPress
    AddHandler Me.txtlat.Validated, AddressOf Me.txtlat_Validated
    '
    'txtlon
    '
    Me.txtlon.Location = New System.Drawing.Point(280, 359)
    Me.txtlon.Name = "txtlon"
    Me.txtlon.Size = New System.Drawing.Size(100, 20)
    Me.txtlon.TabIndex = 39
    AddHandler Me.txtlon.KeyDown, AddressOf Me.txtlon_KeyDown
    AddHandler Me.txtlon.KeyPress, AddressOf Me.txtlon_KeyPress
    AddHandler Me.txtlon.Validated, AddressOf Me.txtlon_Validated
    '
    'btnDisconnect
    '
    Me.btnDisconnect.Enabled = False
    Me.btnDisconnect.Location = New System.Drawing.Point(309, 389)
    Me.btnDisconnect.Name = "btnDisconnect"
    Me.btnDisconnect.Size = New System.Drawing.Size(71, 26)
    Me.btnDisconnect.TabIndex = 40
    Me.btnDisconnect.Text = "Disconnect"
    Me.btnDisconnect.UseVisualStyleBackColor = True
    Me.btnDisconnect.Visible = False
    AddHandler Me.btnDisconnect.Click, AddressOf Me.btnDisconnect_Click
    '
    'cmbModel
    '
    Me.cmbModel.FormattingEnabled = True
    Me.cmbModel.Location = New System.Drawing.Point(447, 356)
    Me.cmbModel.Name = "cmbModel"
    Me.cmbModel.Size = New System.Drawing.Size(177, 21)
    Me.cmbModel.TabIndex = 41
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(13, 359)
    Me.Label1.Name = "label1"
    Me.Label1.Size = New System.Drawing.Size(59, 15)
    Me.Label1.TabIndex = 42
    Me.Label1.Text = "Latitude"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(208, 362)
    Me.Label2.Name = "label2"
    Me.Label2.Size = New System.Drawing.Size(71, 15)
    Me.Label2.TabIndex = 43
    Me.Label2.Text = "Longitude"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(387, 325)
    Me.Label3.Name = "label3"
    Me.Label3.Size = New System.Drawing.Size(51, 15)
    Me.Label3.TabIndex = 44
    Me.Label3.Text = "Carrier"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.Location = New System.Drawing.Point(387, 360)
    Me.Label4.Name = "label4"
    Me.Label4.Size = New System.Drawing.Size(47, 15)
    Me.Label4.TabIndex = 45
    Me.Label4.Text = "Model"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.Location = New System.Drawing.Point(387, 393)
    Me.Label5.Name = "label5"
    Me.Label5.Size = New System.Drawing.Size(59, 15)
    Me.Label5.TabIndex = 46
    Me.Label5.Text = "Position"
    '
    'lblNotConnectedTo
    '
    Me.lblNotConnectedTo.AutoSize = True
    Me.lblNotConnectedTo.Location = New System.Drawing.Point(23, 401)
    Me.lblNotConnectedTo.Name = "label6"
    Me.lblNotConnectedTo.Size = New System.Drawing.Size(93, 13)
    Me.lblNotConnectedTo.TabIndex = 47
    Me.lblNotConnectedTo.Text = "Not connected to "
    Me.lblNotConnectedTo.Visible = False
    '
    'lblQuoted
    '
    Me.lblQuoted.BackColor = System.Drawing.Color.Red
    Me.lblQuoted.Location = New System.Drawing.Point(4, 400)
    Me.lblQuoted.Name = "label7"
    Me.lblQuoted.Size = New System.Drawing.Size(15, 15)
    Me.lblQuoted.TabIndex = 48
    Me.lblQuoted.Visible = False
    '
    'lablatlon
    '
    Me.lablatlon.AutoSize = True
    Me.lablatlon.BackColor = System.Drawing.Color.Transparent
    Me.lablatlon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lablatlon.Location = New System.Drawing.Point(250, -1)
    Me.lablatlon.Name = "lablatlon"
    Me.lablatlon.Size = New System.Drawing.Size(40, 15)
    Me.lablatlon.TabIndex = 49
    Me.lablatlon.Text = "lat/lon"
    '
    'Timer3
    '
    Me.Timer3.Interval = 1500
    AddHandler Me.Timer3.Tick, AddressOf Me.Timer3_Tick
    '
    'Timer2
    '
    Me.Timer2.Interval = 5000
    AddHandler Me.Timer2.Tick, AddressOf Me.Timer2_Tick
    '
    'btnValidChoice
    '
    Me.btnValidChoice.Enabled = False
    Me.btnValidChoice.Location = New System.Drawing.Point(630, 356)
    Me.btnValidChoice.Name = "btnValid"
    Me.btnValidChoice.Size = New System.Drawing.Size(111, 26)
    Me.btnValidChoice.TabIndex = 50
    Me.btnValidChoice.Text = "Validate choice"
    Me.btnValidChoice.UseVisualStyleBackColor = True
    AddHandler Me.btnValidChoice.Click, AddressOf Me.btnValidChoice_Click
    '
    'lblformation
    '
    Me.lblformation.AutoSize = True
    Me.lblformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblformation.Location = New System.Drawing.Point(9, 328)
    Me.lblformation.Name = "label8"
    Me.lblformation.Size = New System.Drawing.Size(67, 15)
    Me.lblformation.TabIndex = 52
    Me.lblformation.Text = "Fomation"
    '
    'cmbformation
    '
    Me.cmbformation.FormattingEnabled = True
    Me.cmbformation.Location = New System.Drawing.Point(82, 326)
    Me.cmbformation.Name = "cmbformation"
    Me.cmbformation.Size = New System.Drawing.Size(298, 21)
    Me.cmbformation.TabIndex = 51
    AddHandler Me.cmbformation.SelectedIndexChanged, AddressOf Me.cmbformation_SelectedIndexChanged
    '
    'btnQuit
    '
    Me.btnQuit.Location = New System.Drawing.Point(630, 390)
    Me.btnQuit.Name = "btnQuit"
    Me.btnQuit.Size = New System.Drawing.Size(111, 26)
    Me.btnQuit.TabIndex = 53
    Me.btnQuit.Text = "Quit"
    Me.btnQuit.UseVisualStyleBackColor = True
    AddHandler Me.btnQuit.Click, AddressOf Me.btnQuit_Click
    '
    'pictPosAircrafts
    '
    Me.pictPosAircrafts.Location = New System.Drawing.Point(0, 0)
    Me.pictPosAircrafts.Name = "pictPosAircrafts"
    Me.pictPosAircrafts.Size = New System.Drawing.Size(741, 320)
    Me.pictPosAircrafts.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.pictPosAircrafts.TabIndex = 54
    Me.pictPosAircrafts.TabStop = False
    Me.pictPosAircrafts.Visible = False
    '
    'pictBackImage
    '
    Me.pictBackImage.BackColor = System.Drawing.Color.White
    Me.pictBackImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.pictBackImage.Location = New System.Drawing.Point(0, 0)
    Me.pictBackImage.Name = "pictureBox1"
    Me.pictBackImage.Size = New System.Drawing.Size(741, 217)
    Me.pictBackImage.TabIndex = 0
    Me.pictBackImage.TabStop = False
    '
    'frmStartOnCarrier
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSize = True
    Me.ClientSize = New System.Drawing.Size(741, 418)
    Me.Controls.Add(Me.pictPosAircrafts)
    Me.Controls.Add(Me.btnQuit)
    Me.Controls.Add(Me.lblformation)
    Me.Controls.Add(Me.cmbformation)
    Me.Controls.Add(Me.btnValidChoice)
    Me.Controls.Add(Me.lablatlon)
    Me.Controls.Add(Me.lblQuoted)
    Me.Controls.Add(Me.lblNotConnectedTo)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.cmbModel)
    Me.Controls.Add(Me.btnDisconnect)
    Me.Controls.Add(Me.txtlon)
    Me.Controls.Add(Me.txtlat)
    Me.Controls.Add(Me.gMapControl1)
    Me.Controls.Add(Me.cmbPosition)
    Me.Controls.Add(Me.cmbCarrier)
    Me.Controls.Add(Me.btnConnect)
    Me.Controls.Add(Me.btnStartOnCarrier)
    Me.Controls.Add(Me.pictBackImage)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Location = New System.Drawing.Point(145, 210)
    Me.Name = "frmStartOnCarrier"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Start On Carrier"
    AddHandler Me.FormClosing, AddressOf Me.frmStartOnCarrier_FormClosing
    CType(Me.pictPosAircrafts, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pictBackImage, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
