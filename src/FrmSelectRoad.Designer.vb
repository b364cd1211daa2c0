Partial Class FrmSelectRoad
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private WithEvents btnValidate As System.Windows.Forms.Button
    Private WithEvents timer1 As System.Windows.Forms.Timer
    Private PleaseSelectLabel As System.Windows.Forms.Label
    Private WithEvents btnClear As System.Windows.Forms.Button
    Private WithEvents mapControl1 As OsmSharp.WinForms.UI.MapControl
    Private WithEvents btnQuit As System.Windows.Forms.Button
    Private WithEvents radioBtnAuto As System.Windows.Forms.RadioButton
    Private WithEvents radioBtnManu As System.Windows.Forms.RadioButton
    Private labelCoord As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnValidate = New System.Windows.Forms.Button()
        Me.timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PleaseSelectLabel = New System.Windows.Forms.Label()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.mapControl1 = New OsmSharp.WinForms.UI.MapControl()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.radioBtnAuto = New System.Windows.Forms.RadioButton()
        Me.radioBtnManu = New System.Windows.Forms.RadioButton()
        Me.labelCoord = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnValidate
        '
        Me.btnValidate.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnValidate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnValidate.Location = New System.Drawing.Point(0, 387)
        Me.btnValidate.Name = "button1"
        Me.btnValidate.Size = New System.Drawing.Size(750, 28)
        Me.btnValidate.TabIndex = 1
        Me.btnValidate.Text = "Valid this choice"
        Me.btnValidate.UseVisualStyleBackColor = True
        '
        'timer1
        '
        Me.timer1.Interval = 3000
        '
        'PleaseSelectLabel
        '
        Me.PleaseSelectLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PleaseSelectLabel.AutoSize = True
        Me.PleaseSelectLabel.BackColor = System.Drawing.Color.Transparent
        Me.PleaseSelectLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PleaseSelectLabel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.PleaseSelectLabel.Location = New System.Drawing.Point(187, 182)
        Me.PleaseSelectLabel.Name = "label1"
        Me.PleaseSelectLabel.Size = New System.Drawing.Size(201, 24)
        Me.PleaseSelectLabel.TabIndex = 2
        Me.PleaseSelectLabel.Text = "Routing Completed !"
        Me.PleaseSelectLabel.Visible = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.Transparent
        Me.btnClear.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnClear.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke
        Me.btnClear.FlatAppearance.BorderSize = 0
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.ForeColor = System.Drawing.Color.Black
        Me.btnClear.Location = New System.Drawing.Point(0, 0)
        Me.btnClear.Name = "button2"
        Me.btnClear.Size = New System.Drawing.Size(750, 26)
        Me.btnClear.TabIndex = 3
        Me.btnClear.Text = "Clear Points"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'mapControl1
        '
        Me.mapControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mapControl1.Location = New System.Drawing.Point(0, 26)
        Me.mapControl1.Map = Nothing
        Me.mapControl1.MapAllowPan = True
        Me.mapControl1.MapAllowTilt = False
        Me.mapControl1.MapAllowZoom = True
        Me.mapControl1.MapBoundingBox = Nothing
        Me.mapControl1.MapCenter = Nothing
        Me.mapControl1.MapMaxZoomLevel = 0!
        Me.mapControl1.MapMinZoomLevel = 0!
        Me.mapControl1.MapTilt = Nothing
        Me.mapControl1.MapZoom = 0!
        Me.mapControl1.Name = "mapControl1"
        Me.mapControl1.Size = New System.Drawing.Size(750, 361)
        Me.mapControl1.TabIndex = 4
        '
        'btnQuit
        '
        Me.btnQuit.BackColor = System.Drawing.Color.Transparent
        Me.btnQuit.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btnQuit.FlatAppearance.BorderSize = 0
        Me.btnQuit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(720, -8)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(35, 38)
        Me.btnQuit.TabIndex = 5
        Me.btnQuit.Text = "X"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'radioBtnAuto
        '
        Me.radioBtnAuto.AutoSize = True
        Me.radioBtnAuto.BackColor = System.Drawing.Color.Transparent
        Me.radioBtnAuto.Checked = True
        Me.radioBtnAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioBtnAuto.Location = New System.Drawing.Point(657, 36)
        Me.radioBtnAuto.Name = "radioBtnAuto"
        Me.radioBtnAuto.Size = New System.Drawing.Size(81, 17)
        Me.radioBtnAuto.TabIndex = 6
        Me.radioBtnAuto.TabStop = True
        Me.radioBtnAuto.Text = "Automatic"
        Me.radioBtnAuto.UseVisualStyleBackColor = False
        '
        'radioBtnManu
        '
        Me.radioBtnManu.AutoSize = True
        Me.radioBtnManu.BackColor = System.Drawing.Color.Transparent
        Me.radioBtnManu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioBtnManu.Location = New System.Drawing.Point(657, 59)
        Me.radioBtnManu.Name = "radioBtnManu"
        Me.radioBtnManu.Size = New System.Drawing.Size(66, 17)
        Me.radioBtnManu.TabIndex = 7
        Me.radioBtnManu.TabStop = True
        Me.radioBtnManu.Text = "Manual"
        Me.radioBtnManu.UseVisualStyleBackColor = False
        '
        'labelCoord
        '
        Me.labelCoord.AutoSize = True
        Me.labelCoord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCoord.Location = New System.Drawing.Point(1, 8)
        Me.labelCoord.Name = "label2"
        Me.labelCoord.Size = New System.Drawing.Size(41, 13)
        Me.labelCoord.TabIndex = 8
        Me.labelCoord.Text = "label2"
        '
        'FrmSelectRoad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(750, 415)
        Me.Controls.Add(Me.labelCoord)
        Me.Controls.Add(Me.radioBtnManu)
        Me.Controls.Add(Me.radioBtnAuto)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.mapControl1)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.PleaseSelectLabel)
        Me.Controls.Add(Me.btnValidate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(140, 210)
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Select Road"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
