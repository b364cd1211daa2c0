Partial Public Class frmMode
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer = Nothing

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    ''' 
    Private Sub InitializeComponent()
        Me.radioButton1 = New System.Windows.Forms.RadioButton()
        Me.radioButton2 = New System.Windows.Forms.RadioButton()
        Me.radioButton3 = New System.Windows.Forms.RadioButton()
        Me.label10 = New System.Windows.Forms.Label()
        Me.textBox2 = New System.Windows.Forms.TextBox()
        Me.label12 = New System.Windows.Forms.Label()
        Me.textBox4 = New System.Windows.Forms.TextBox()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.textBox1 = New System.Windows.Forms.TextBox()
        Me.btnValidate = New System.Windows.Forms.Button()
        Me.checkBox1 = New System.Windows.Forms.CheckBox()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        ' 
        ' radioButton1
        ' 
        Me.radioButton1.AutoSize = True
        Me.radioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.radioButton1.Location = New System.Drawing.Point(10, 12)
        Me.radioButton1.Name = "radioButton1"
        Me.radioButton1.Size = New System.Drawing.Size(148, 28)
        Me.radioButton1.TabIndex = 0
        Me.radioButton1.TabStop = True
        Me.radioButton1.Text = "Server Mode"
        Me.radioButton1.UseVisualStyleBackColor = True
        AddHandler Me.radioButton1.Click, New System.EventHandler(AddressOf Me.radioButton1_Click)
        ' 
        ' radioButton2
        ' 
        Me.radioButton2.AutoSize = True
        Me.radioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.radioButton2.Location = New System.Drawing.Point(10, 71)
        Me.radioButton2.Name = "radioButton2"
        Me.radioButton2.Size = New System.Drawing.Size(140, 28)
        Me.radioButton2.TabIndex = 1
        Me.radioButton2.TabStop = True
        Me.radioButton2.Text = "Client Mode"
        Me.radioButton2.UseVisualStyleBackColor = True
        AddHandler Me.radioButton2.Click, New System.EventHandler(AddressOf Me.radioButton2_Click)
        ' 
        ' radioButton3
        ' 
        Me.radioButton3.AutoSize = True
        Me.radioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.radioButton3.Location = New System.Drawing.Point(10, 131)
        Me.radioButton3.Name = "radioButton3"
        Me.radioButton3.Size = New System.Drawing.Size(152, 28)
        Me.radioButton3.TabIndex = 2
        Me.radioButton3.TabStop = True
        Me.radioButton3.Text = "Single  Mode"
        Me.radioButton3.UseVisualStyleBackColor = True
        AddHandler Me.radioButton3.Click, New System.EventHandler(AddressOf Me.radioButton3_Click)
        ' 
        ' label10
        ' 
        Me.label10.AutoSize = True
        Me.label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.label10.Location = New System.Drawing.Point(26, 72)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(89, 16)
        Me.label10.TabIndex = 63
        Me.label10.Text = "HTTP Port :"
        ' 
        ' textBox2
        ' 
        Me.textBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.textBox2.Location = New System.Drawing.Point(117, 69)
        Me.textBox2.Name = "textBox2"
        Me.textBox2.Size = New System.Drawing.Size(64, 22)
        Me.textBox2.TabIndex = 62
        ' 
        ' label12
        ' 
        Me.label12.AutoSize = True
        Me.label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.label12.Location = New System.Drawing.Point(26, 32)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(84, 16)
        Me.label12.TabIndex = 61
        Me.label12.Text = "Server IP : "
        ' 
        ' textBox4
        ' 
        Me.textBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.textBox4.Location = New System.Drawing.Point(116, 29)
        Me.textBox4.Name = "textBox4"
        Me.textBox4.Size = New System.Drawing.Size(149, 22)
        Me.textBox4.TabIndex = 60
        ' 
        ' groupBox1
        ' 
        Me.groupBox1.Controls.Add(Me.label1)
        Me.groupBox1.Controls.Add(Me.textBox1)
        Me.groupBox1.Controls.Add(Me.textBox4)
        Me.groupBox1.Controls.Add(Me.label10)
        Me.groupBox1.Controls.Add(Me.label12)
        Me.groupBox1.Controls.Add(Me.textBox2)
        Me.groupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.groupBox1.Location = New System.Drawing.Point(181, 9)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(304, 150)
        Me.groupBox1.TabIndex = 64
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Configuration"
        ' 
        ' label1
        ' 
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.label1.Location = New System.Drawing.Point(26, 110)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(78, 16)
        Me.label1.TabIndex = 65
        Me.label1.Text = "CCP Port :"
        ' 
        ' textBox1
        ' 
        Me.textBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.textBox1.Location = New System.Drawing.Point(117, 107)
        Me.textBox1.Name = "textBox1"
        Me.textBox1.Size = New System.Drawing.Size(64, 22)
        Me.textBox1.TabIndex = 64
        ' 
        ' btnValidate
        ' 
        Me.btnValidate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Me.btnValidate.Location = New System.Drawing.Point(210, 175)
        Me.btnValidate.Name = "btnValidate"
        Me.btnValidate.Size = New System.Drawing.Size(236, 35)
        Me.btnValidate.TabIndex = 65
        Me.btnValidate.Text = "Validate this choice"
        Me.btnValidate.UseVisualStyleBackColor = True
        AddHandler Me.btnValidate.Click, New System.EventHandler(AddressOf Me.btnValidate_Click)
        ' 
        ' checkBox1
        ' 
        Me.checkBox1.AutoSize = True
        Me.checkBox1.Location = New System.Drawing.Point(12, 188)
        Me.checkBox1.Name = "checkBox1"
        Me.checkBox1.Size = New System.Drawing.Size(126, 17)
        Me.checkBox1.TabIndex = 66
        Me.checkBox1.Text = "Don't adm me again !"
        Me.checkBox1.UseVisualStyleBackColor = True
        ' 
        ' frmMode
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ClientSize = New System.Drawing.Size(493, 220)
        Me.Controls.Add(Me.checkBox1)
        Me.Controls.Add(Me.btnValidate)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.radioButton3)
        Me.Controls.Add(Me.radioButton2)
        Me.Controls.Add(Me.radioButton1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.TopMost = True
        AddHandler Me.Load, New System.EventHandler(AddressOf Me.frmMode_Load)
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    Private radioButton1 As System.Windows.Forms.RadioButton
    Private radioButton2 As System.Windows.Forms.RadioButton
    Private radioButton3 As System.Windows.Forms.RadioButton
    Private label10 As System.Windows.Forms.Label
    Private textBox2 As System.Windows.Forms.TextBox
    Private label12 As System.Windows.Forms.Label
    Private textBox4 As System.Windows.Forms.TextBox
    Private groupBox1 As System.Windows.Forms.GroupBox
    Private label1 As System.Windows.Forms.Label
    Private textBox1 As System.Windows.Forms.TextBox
    Private btnValidate As System.Windows.Forms.Button
    Private checkBox1 As System.Windows.Forms.CheckBox
End Class
