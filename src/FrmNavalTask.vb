Imports System.Globalization
Imports System.Text
Imports System.Threading

''' <summary>
''' The naval counterpart of the convoy planner, without the 3D preview: boats picked from the
''' simulator's Boats folders make a formation saved as Columns\Boat\&lt;name&gt;.col.
''' </summary>
Partial Public Class FrmNavalTask
    Dim i As Integer
    Dim defaultSpeed As String = "35"

    Public Sub New()
        MyBase.New()

        ' Angles and distances are written with "." as PlannerData.LoadFile reads them back.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        InitializeComponent()
        PlannerData.FindSimulator()
        If PlannerData.SimRoot = "" Then
            MessageBox.Show("Unable to find " & PlannerData.SimClientFound & " path directory", "Error")
            Exit Sub
        End If
        BrowseDir(PlannerData.SimRoot & "\Simobjects\Boats", treeView1.Nodes.Add("Boats"))
    End Sub

    Private Sub FrmNavalTask_Load(sender As Object, e As EventArgs)
        listViewEx1.Columns.Add("ID", 30)
        listViewEx1.Columns.Add("Boat", 280)
        listViewEx1.Columns.Add("Speed", 55)
        listViewEx1.Columns.Add("Angle", 55)
        listViewEx1.Columns.Add("Distance", 65)
        listViewEx1.FullRowEdit = True
        listViewEx1.AssignTextBoxType(-1, 2)
        listViewEx1.AssignTextBoxType(-1, 3)
        listViewEx1.AssignTextBoxType(-1, 4)
        txtdefspeed.Text = defaultSpeed
        txtdefangle.Text = "180"
        txtdefdist.Text = "200"
    End Sub

    Sub BrowseDir(ByVal sFullPath As String, tNode As System.Windows.Forms.TreeNode)
        Dim di As New System.IO.DirectoryInfo(sFullPath)
        Dim tNL As System.Windows.Forms.TreeNode

        For Each dir As System.IO.DirectoryInfo In di.GetDirectories()
            tNL = New System.Windows.Forms.TreeNode(dir.Name)
            tNL.Tag = System.IO.Path.GetFullPath(dir.FullName)
            tNode.Nodes.Add(tNL)
        Next dir
        treeView1.ExpandAll()
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs)
        ' The root "Boats" node has no folder.
        If treeView1.SelectedNode.Level > 0 Then
            Try
                comboBox1.Items.Clear()
                Dim simCfg As New IniFile(treeView1.SelectedNode.Tag.ToString & "\sim.cfg")
                For Each item As String In simCfg.GetSections()
                    ' One "fltsim." section is one variant of the boat.
                    If item.Contains("fltsim.") Then
                        comboBox1.Items.Add(simCfg.GetValue(item, "title").ToString)
                        defaultSpeed = simCfg.GetValue("DesignSpecs", "max_speed_mph").ToString
                    End If
                Next
                comboBox1.SelectedIndex = 0
            Catch ex As Exception
                MessageBox.Show("Error:  " & ex.ToString)
            End Try
        End If
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs)
        If comboBox1.Text <> "" Then
            Dim lvi() As String = New String(4) {}
            i = i + 1
            lvi(0) = i.ToString
            lvi(1) = comboBox1.Text
            ' An empty box takes the last chosen boat's max_speed_mph.
            If txtdefspeed.Text = "" Then
                lvi(2) = defaultSpeed
            Else
                lvi(2) = txtdefspeed.Text
            End If
            ' The first boat leads: PlannerData.WriteUnitsXml starts it at the start of the path but
            ' still moves its waypoints by its own angle and distance, so these stay at 0.
            If listViewEx1.Items.Count = 0 Then
                lvi(3) = "0"
                lvi(4) = "0"
            Else
                lvi(3) = txtdefangle.Text
                lvi(4) = txtdefdist.Text
            End If
            listViewEx1.Items.Add(New ListViewItem(lvi))
            ' While this button is enabled, FormClosing treats the formation as unsaved.
            btnSaveFormation.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' One BoatUnitCool a row. The angle (degrees from the formation's heading) and the distance
    ''' (metres) place each boat after the first from the start of the path.
    ''' </summary>
    Private Sub SavingFormation(path As String)
        Dim colBuilder As New StringBuilder

        colBuilder.Append("<?xml version=""1.0"" encoding=""utf-8""?>" & Environment.NewLine)
        colBuilder.Append("<boatUnits>" & Environment.NewLine)
        For z = 0 To listViewEx1.Items.Count - 1
            colBuilder.Append("<BoatUnitCool>" & Environment.NewLine)
            colBuilder.Append("<modelName>" & Security.SecurityElement.Escape(listViewEx1.Items(z).SubItems(1).Text) & "</modelName>" & Environment.NewLine)
            colBuilder.Append("<ktsSpeed>" & listViewEx1.Items(z).SubItems(2).Text & "</ktsSpeed>" & Environment.NewLine)
            colBuilder.Append("<angle>" & listViewEx1.Items(z).SubItems(3).Text & "</angle>" & Environment.NewLine)
            colBuilder.Append("<distance>" & listViewEx1.Items(z).SubItems(4).Text & "</distance>" & Environment.NewLine)
            colBuilder.Append("</BoatUnitCool>" & Environment.NewLine)
        Next
        colBuilder.Append("</boatUnits>" & Environment.NewLine)

        System.IO.File.WriteAllText(path, colBuilder.ToString)
    End Sub

    Private Sub btnSaveFormation_Click(sender As Object, e As EventArgs)
        If listViewEx1.Items.Count = 0 Then
            MessageBox.Show("You must select at least one boat before to save Formation.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim sfd As New SaveFileDialog With {
                .InitialDirectory = Application.StartupPath & "\Columns\Boat",
                .FileName = "",
                .Filter = "Col files (*.col)|*.col"
            }
        If sfd.ShowDialog() = DialogResult.OK Then
            SavingFormation(sfd.FileName)
            btnSaveFormation.Enabled = False
            Close()
        End If
    End Sub

    Private Sub FrmNavalTask_FormClosing(sender As Object, e As FormClosingEventArgs)
        If listViewEx1.Items.Count > 0 And btnSaveFormation.Enabled = True Then
            If MessageBox.Show("You havn't save this Formation. Do you really want to quit ?", "Confirm Quit", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                e.Cancel = False
            Else
                e.Cancel = True
                Activate()
            End If
        End If
    End Sub

    Private Sub FrmNavalTask_FormClosed(sender As Object, e As FormClosedEventArgs)
        Dispose(True)
        MemoryHelper.FlushMemory()
    End Sub

    Private Sub btnQuit_Click(sender As Object, e As EventArgs)
        Close()
    End Sub
End Class
