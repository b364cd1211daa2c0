Partial Public Class FrmFSXatWarMonitoring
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
        Me.listViewConvoys = New EditableListView()
        Me.columnConvoy = New System.Windows.Forms.ColumnHeader()
        Me.columnStartTime = New System.Windows.Forms.ColumnHeader()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'listViewConvoys
        '
        Me.listViewConvoys.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnConvoy, Me.columnStartTime})
        Me.listViewConvoys.FullRowSelect = True
        Me.listViewConvoys.GridLines = True
        Me.listViewConvoys.Location = New System.Drawing.Point(12, 12)
        Me.listViewConvoys.Name = "listViewConvoys"
        Me.listViewConvoys.Size = New System.Drawing.Size(560, 400)
        Me.listViewConvoys.TabIndex = 0
        Me.listViewConvoys.UseCompatibleStateImageBehavior = False
        Me.listViewConvoys.View = System.Windows.Forms.View.Details
        '
        'columnConvoy
        '
        Me.columnConvoy.Text = "Convoy"
        Me.columnConvoy.Width = 380
        '
        'columnStartTime
        '
        Me.columnStartTime.Text = "Start Time"
        Me.columnStartTime.Width = 150
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        AddHandler Me.Timer1.Tick, AddressOf Me.Timer1_Tick
        '
        'FrmFSXatWarMonitoring
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 424)
        Me.ControlBox = False
        Me.Controls.Add(Me.listViewConvoys)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(160, 215)
        Me.Name = "FrmFSXatWarMonitoring"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Monitoring"
        AddHandler Me.FormClosing, AddressOf Me.FrmFSXatWarMonitoring_FormClosing
        AddHandler Me.VisibleChanged, AddressOf Me.FrmFSXatWarMonitoring_VisibleChanged
        Me.ResumeLayout(False)

    End Sub

    Private listViewConvoys As EditableListView
    Private columnConvoy As System.Windows.Forms.ColumnHeader
    Private columnStartTime As System.Windows.Forms.ColumnHeader
    Private Timer1 As System.Windows.Forms.Timer
End Class
