' Lets the user choose Server, Client or Single play mode, shows the saved address and ports, and
' writes the choice back to config.ini beside the executable. On load it reads the saved mode and
' fills the controls through the matching Set…Mode routine, hides itself and shows the splash form
' modally. The validate button stores the mode and sets PlannerData.PlayMode. It then sets the
' Active flags of the HTTP and CCP server and client sections to match and closes both forms.
Partial Public Class frmMode
    Private config As New IniFile(Application.StartupPath & "\config.ini")
    ''' <summary>
    ''' Holds the chosen mode name. Each Set…Mode routine updates it, and the validate handler
    ''' writes it as it stands to the Mode section.
    ''' </summary>
    Private mode As String = ""
    ''' <summary>
    ''' Created with the form so that Load can show it modally and validate can close it.
    ''' </summary>
    Private splash As New frmSplash()

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub radioButton1_Click(ByVal sender As Object, ByVal e As EventArgs)
        SetServerMode()
    End Sub

    Private Sub radioButton2_Click(ByVal sender As Object, ByVal e As EventArgs)
        SetClientMode()
    End Sub

    Private Sub radioButton3_Click(ByVal sender As Object, ByVal e As EventArgs)
        SetSingleMode()
    End Sub

    Private Sub btnValidate_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The mode is saved on every validate. AskAgain is written only when the box is ticked, so
        ' leaving it unticked never sets AskAgain back to true.
        config.WriteValue("Mode", "Current", mode)
        If checkBox1.Checked Then
            config.WriteValue("Mode", "AskAgain", "false")
        End If

        If mode = "Server" Then
            PlannerData.PlayMode = "Server"
            config.WriteValue("HTTPServer", "Active", "true")
            ' Server and Client share the same three text boxes: textBox4 is the IP, written to
            ' both sections; textBox2 is the HTTP port; textBox1 is the CCP port.
            config.WriteValue("HTTPServer", "IP", textBox4.Text)
            config.WriteValue("HTTPServer", "Port", textBox2.Text)
            config.WriteValue("CCPServer", "Active", "true")
            config.WriteValue("CCPServer", "IP", textBox4.Text)
            config.WriteValue("CCPServer", "Port", textBox1.Text)
            config.WriteValue("HTTPClient", "Active", "false")
            config.WriteValue("CCPClient", "Active", "false")
        End If

        If mode = "Client" Then
            PlannerData.PlayMode = "Client"
            config.WriteValue("HTTPServer", "Active", "false")
            config.WriteValue("CCPServer", "Active", "false")
            config.WriteValue("HTTPClient", "Active", "true")
            config.WriteValue("HTTPClient", "IP", textBox4.Text)
            config.WriteValue("HTTPClient", "Port", textBox2.Text)
            config.WriteValue("CCPClient", "Active", "true")
            config.WriteValue("CCPClient", "IP", textBox4.Text)
            config.WriteValue("CCPClient", "Port", textBox1.Text)
        End If

        ' Single only turns off all four Active flags and leaves the saved addresses and ports as
        ' they are.
        If mode = "Single" Then
            PlannerData.PlayMode = "Single"
            config.WriteValue("HTTPServer", "Active", "false")
            config.WriteValue("CCPServer", "Active", "false")
            config.WriteValue("HTTPClient", "Active", "false")
            config.WriteValue("CCPClient", "Active", "false")
        End If

        Me.Hide()
        Me.Show()
        splash.Close()
        Close()
    End Sub

    Private Sub frmMode_Load(ByVal sender As Object, ByVal e As EventArgs)
        mode = config.GetValue("Mode", "Current").ToString()
        If mode = "Server" Then
            SetServerMode()
        End If
        If mode = "Client" Then
            SetClientMode()
        End If
        If mode = "Single" Then
            SetSingleMode()
        End If
        If mode = "" Then
            ' An empty saved mode is treated as Single.
            SetSingleMode()
        End If
        Me.Hide()
        ' ShowDialog keeps Load waiting until the splash form has closed.
        splash.ShowDialog()
    End Sub

    ''' <summary>
    ''' Ticks the matching button and clears the other two, so that the button shown ticked is the
    ''' mode saved.
    ''' </summary>
    Private Sub SetServerMode()
        ' Server fields come from the HTTPServer section, except the CCP port, which is read from
        ' CCPServer.
        textBox4.Text = config.GetValue("HTTPServer", "IP").ToString()
        textBox2.Text = config.GetValue("HTTPServer", "Port").ToString()
        textBox1.Text = config.GetValue("CCPServer", "Port").ToString()
        radioButton1.Checked = True
        radioButton2.Checked = False
        radioButton3.Checked = False
        mode = "Server"
        ' The group is visible in Server and Client modes and hidden in Single.
        groupBox1.Visible = True
    End Sub

    Private Sub SetClientMode()
        textBox4.Text = config.GetValue("HTTPClient", "IP").ToString()
        textBox2.Text = config.GetValue("HTTPClient", "Port").ToString()
        textBox1.Text = config.GetValue("CCPClient", "Port").ToString()
        radioButton2.Checked = True
        radioButton1.Checked = False
        radioButton3.Checked = False
        mode = "Client"
        groupBox1.Visible = True
    End Sub

    Private Sub SetSingleMode()
        radioButton3.Checked = True
        radioButton1.Checked = False
        radioButton2.Checked = False
        mode = "Single"
        groupBox1.Visible = False
    End Sub
End Class
