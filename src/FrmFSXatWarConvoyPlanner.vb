' Builds a ground-vehicle convoy in a Windows Forms window. Subfolders of the simulator's
' GroundVehicles directory are listed in a tree, and selecting one reads its sim.cfg to fill the
' combo with variants. It also fills two parallel lists, modelPaths and textures, and asks the
' object reader to load the chosen .mdl. OnSceneryChanged then receives the active model, applies
' the matching texture and clears the wait cursor that was set before each Read. Variants added to
' the list view become rows of name, speed and quantity. Saving either writes a .col XML file
' directly, or writes an OOB file through PlannerData and then copies the waypoint file and writes
' the .col.
Imports ASToFra.Interfaces
Imports ASToFra.ObjectModel3D
Imports System.Threading
Imports System.Globalization
Imports ASToFra.ObjectRenderer
Imports ASToFra.ObjectReader
Imports System.Xml
Imports System.IO
Imports System.Text
Imports System.Collections.Specialized

Partial Public Class FrmFSXatWarConvoyPlanner
    Implements ReceiveSceneryChanged
    ''' <summary>
    ''' Running counter for the ID column. It only ever increases, so btnSelect IDs never repeat,
    ''' but import numbers its rows from 1 without changing it.
    ''' </summary>
    Dim i As Integer
    Dim selectedVehicles As StringCollection = New StringCollection()
    Dim objectReader As AllObjectReader
    ''' <summary>
    ''' Entry n of modelPaths and entry n of textures belong to combo item n. All three are cleared
    ''' and refilled together in TreeView1_AfterSelect, so indexing them by comboBox1.SelectedIndex
    ''' stays aligned.
    ''' </summary>
    Dim modelPaths, textures As New ArrayList
    ''' <summary>
    ''' Shown in txtdefspeed at load and used when that box is empty. AfterSelect overwrites it with
    ''' the browsed vehicle's max_speed_mph, so the fallback follows the last vehicle selected in
    ''' the tree.
    ''' </summary>
    Dim defaultSpeed As String = "35"
    Private objectModel3D As ObjectModel
    Dim textBuilder1 As StringBuilder = New StringBuilder
    Dim textBuilder2 As StringBuilder = New StringBuilder

    Public Sub New()
        MyBase.New()

        ' Fixes the thread culture before the controls are created, so number parsing and
        ' formatting in this form do not depend on the machine's regional settings.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Text = "FSXWarConvoyPlanner " & Application.ProductVersion.ToString
        objectReader = New AllObjectReader
        ' Registering routes OnSceneryChanged to this form; FormClosed removes it.
        EventDistributor.Instance.RegisterComponent(Me)
        Dim renderSettings As New Renderer3DSettings
        renderSettings.ShowGrid = False
        ' FindSimulator is expected to fill SimRoot. If it stays empty, construction stops after
        ' the message and the tree is never filled.
        PlannerData.FindSimulator()
        If PlannerData.SimRoot = "" Then
            MessageBox.Show("Unable to find " & PlannerData.SimClientFound & " path directory", "Error")
            Exit Sub
        End If
        ' Lists only the first level of subfolders. Each child node's Tag holds the folder's full
        ' path, which AfterSelect uses to locate sim.cfg.
        BrowseDir(PlannerData.SimRoot & "\Simobjects\GroundVehicles", treeView1.Nodes.Add("GroundVehicles"))
    End Sub

    Private Sub FrmFSXatWarConvoyPlanner_Load(sender As Object, e As EventArgs)
        listViewEx1.Columns.Add("ID", 30)
        listViewEx1.Columns.Add("Vehicle", 280)
        listViewEx1.Columns.Add("Speed", 55)
        listViewEx1.Columns.Add("Quantity", 65)
        listViewEx1.FullRowEdit = True
        ' Makes the Speed and Quantity cells editable. SaveColumn and SavingColumn later convert
        ' these texts to integers, so the edited text must stay numeric.
        listViewEx1.AssignTextBoxType(-1, 2)
        listViewEx1.AssignTextBoxType(-1, 3)
        contextMenuStrip2.Items.Add("Filter FSX@War Simobjects", Nothing, AddressOf filteredFSXATWAR)
        contextMenuStrip2.Items.Add("Remove filter", Nothing, AddressOf allFSXObjects)
        txtdefspeed.Text = defaultSpeed
        txtDefVeh.Text = "1"
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs)
        ' A variant of the combo's list must be chosen: its index picks the .mdl path.
        If comboBox1.SelectedIndex < 0 Then
            MessageBox.Show("You must select a vehicle before to add it.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If treeView1.SelectedNode IsNot Nothing Then
            ' Holds six cells: ID, name, speed and quantity for the four visible columns, plus two
            ' further values kept on the item beyond those columns.
            Dim lvi() As String = New String(5) {}
            i = i + 1
            lvi(0) = i.ToString
            lvi(1) = comboBox1.Text
            If txtdefspeed.Text = "" Then
                lvi(2) = defaultSpeed
            Else
                lvi(2) = txtdefspeed.Text
            End If
            If txtDefVeh.Text = "" Then
                lvi(3) = "1"
            Else
                lvi(3) = txtDefVeh.Text
            End If
            ' Relies on modelPaths being parallel to the combo items, so the combo's index picks
            ' this variant's .mdl path.
            lvi(4) = modelPaths(comboBox1.SelectedIndex).ToString
            lvi(5) = comboBox1.SelectedText.ToString
            Dim item As New ListViewItem(lvi)
            listViewEx1.Items.Add(item)
            selectedVehicles.Add(comboBox1.Text)
            btnSaveCol.Enabled = True
        End If
    End Sub


    Sub BrowseDir(ByVal sFullPath As String, tNode As System.Windows.Forms.TreeNode)
        Dim di As New System.IO.DirectoryInfo(sFullPath)
        Dim dirs As System.IO.DirectoryInfo()
        Dim dir As System.IO.DirectoryInfo
        Dim tNL As System.Windows.Forms.TreeNode

        dirs = di.GetDirectories()
        For Each dir In dirs
            tNL = New System.Windows.Forms.TreeNode(dir.Name)
            tNL.Tag = System.IO.Path.GetFullPath(dir.FullName)
            tNode.Nodes.Add(tNL)
        Next dir
        treeView1.ExpandAll()
    End Sub
    ''' <summary>
    ''' Clears the whole tree, then adds only the subfolders whose name contains "fsxatwar" in any
    ''' letter case.
    ''' </summary>
    Sub BrowseDir2(ByVal sFullPath As String, tNode As System.Windows.Forms.TreeNode)
        treeView1.Nodes.Clear()
        Dim di As New System.IO.DirectoryInfo(sFullPath)
        Dim dirs As System.IO.DirectoryInfo()
        Dim dir As System.IO.DirectoryInfo
        Dim tNL As System.Windows.Forms.TreeNode

        dirs = di.GetDirectories()
        For Each dir In dirs
            tNL = New System.Windows.Forms.TreeNode(dir.Name)
            tNL.Tag = System.IO.Path.GetFullPath(dir.FullName)
            If tNL.ToString.ToLower.Contains("fsxatwar") Then
                tNode.Nodes.Add(tNL)
            End If

        Next dir
    End Sub

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs)
        ' Level 0 is the GroundVehicles root node, which has no Tag, so only its folder children
        ' are handled.
        If treeView1.SelectedNode.Level > 0 Then
            Try
                'on selectionne un camion du treeview
                comboBox1.Items.Clear()
                Dim renderDetailCfg As New IniFile(treeView1.SelectedNode.Tag.ToString & "\sim.cfg")
                Dim modelFile As String = ""
                Dim modelcoll As New ArrayList
                If Not objectModel3D Is Nothing Then
                    objectModel3D = Nothing
                End If
                modelPaths.Clear()
                textures.Clear()
                Dim arr As String() = renderDetailCfg.GetSections()
                If Not arr Is Nothing Then
                    Dim item As String
                    For Each item In arr   'Show all vehicules path item
                        ' Each section whose name contains "fltsim." is one variant. For example,
                        ' sections fltsim.0 and fltsim.1 become combo items 0 and 1, with entries
                        ' 0 and 1 in modelPaths and textures.
                        If item.Contains("fltsim.") Then
                            Dim name As String

                            defaultSpeed = "0"
                            Dim model As String
                            name = renderDetailCfg.GetValue(item, "title").ToString
                            model = renderDetailCfg.GetValue(item, "model").ToString
                            Dim texture As String = renderDetailCfg.GetValue(item, "texture").ToString
                            textures.Add(renderDetailCfg.GetValue(item, "texture").ToString)
                            ' Reads the speed from the DesignSpecs section rather than from the
                            ' variant's own section, so every variant of a folder leaves the same
                            ' value in defaultSpeed.
                            defaultSpeed = renderDetailCfg.GetValue("DesignSpecs", "max_speed_mph").ToString  'Show the vehicules Max_speed 
                            ' A non-empty model value names the folder "model.<value>", while an
                            ' empty one means the plain "model" folder. For example, model=tan
                            ' reads <folder>\model.tan\model.cfg, and its [models] normal= entry
                            ' gives the .mdl file name.
                            If model <> "" Then

                                Dim modelCfg As New IniFile(treeView1.SelectedNode.Tag.ToString & "\model." & model & "\model.cfg")
                                modelFile = modelCfg.GetValue("models", "normal").ToString()
                                modelcoll.Add(modelFile)
                                comboBox1.Items.Add(name)
                                modelPaths.Add(treeView1.SelectedNode.Tag.ToString & "\model." & model & "\" & modelFile & ".mdl")
                            Else
                                Dim modelCfg As New IniFile(treeView1.SelectedNode.Tag.ToString & "\model\model.cfg")
                                modelFile = modelCfg.GetValue("models", "normal").ToString()
                                modelcoll.Add(modelFile)
                                comboBox1.Items.Add(name)
                                modelPaths.Add(treeView1.SelectedNode.Tag.ToString & "\model\" & modelFile & ".mdl")
                            End If
                        End If
                    Next
                End If
                ' Setting the index raises SelectedIndexChanged, but that handler skips loading
                ' while the tree has focus, so the first model is read explicitly here. If there
                ' are no fltsim sections, the combo is empty, index 0 throws and the Catch shows
                ' the error.
                comboBox1.SelectedIndex = 0
                UseWaitCursor = True
                objectReader.Read(modelPaths(0).ToString)

            Catch ex As Exception
                MessageBox.Show("Error:  " & ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Takes the scenery's active model. When that model offers more than one livery, it applies
    ''' the texture that matches the current combo item, then clears the wait cursor set before
    ''' Read.
    ''' </summary>
    Public Sub OnSceneryChanged(level As SceneryChangeLevel, scenery As Scenery) Implements ReceiveSceneryChanged.OnSceneryChanged
        Try
            objectModel3D = scenery.ActiveObjectModel
            If Not objectModel3D Is Nothing Then
                If objectModel3D.Liveries.Count > 1 AndAlso textures.Count > 0 Then
                    objectModel3D.SetLivery(textures(comboBox1.SelectedIndex).ToString)
                End If
                UseWaitCursor = False
            End If
        Catch ex As Exception
            MessageBox.Show("Error:  " & ex.ToString)
        End Try
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            ' Skipped while the tree has focus, so the index change made inside AfterSelect does
            ' not start a second load of the same model.
            If treeView1.Focused = False Then
                UseWaitCursor = True
                objectReader.Read(modelPaths(comboBox1.SelectedIndex).ToString)

            End If
        Catch ex As Exception
            MessageBox.Show("Error : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds VehicleCount and ModelNames from the rows, adding each name as many times as its
    ''' quantity. For example, rows (A, 3) and (B, 2) give VehicleCount 5 and ModelNames A,A,A,B,B.
    ''' </summary>
    Public Sub SaveColumn(ByVal strFilePath As String)
        PlannerData.VehicleCount = 0
        PlannerData.ModelNames = New ArrayList

        For z = 0 To listViewEx1.Items.Count - 1
            Dim quant As String = listViewEx1.Items(z).SubItems(3).Text

            PlannerData.VehicleCount = PlannerData.VehicleCount + Convert.ToInt16(quant)
            For kh = 0 To Convert.ToInt32(quant) - 1
                PlannerData.ModelNames.Add(listViewEx1.Items(z).SubItems(1).Text)
            Next
        Next
        ' Takes the smallest integer in the Speed column, so speeds 35, 20 and 40 give "20". The
        ' caller only reaches this method with at least one row, so Min has input.
        Dim minSpeed As Integer? = (From lvItem As ListViewItem In listViewEx1.Items Select Integer.Parse(lvItem.SubItems(2).Text)).Min()
        PlannerData.SpeedKts = minSpeed.ToString
        PlannerData.WriteUnitsXml(strFilePath)
    End Sub

    Private Sub button1_Click(sender As Object, e As EventArgs)
        ' A Nothing Latitudes means PlannerData holds no route yet, so there is nothing to pair
        ' with the column.
        If PlannerData.Latitudes Is Nothing Then

            MessageBox.Show("You must create a route before to save it.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If listViewEx1.Items.Count > 0 Then
            Dim sfd As New SaveFileDialog With {
                .InitialDirectory = Application.StartupPath & "\Column_Route\Ground",
                .FileName = "",
                .Filter = "OOB.XML Col files (*.oob.xml)|*.oob.xml"
            }
            If sfd.ShowDialog() = DialogResult.OK Then
                SaveColumn(sfd.FileName)
                PlannerData.RouteSaved = True
                ' Strips both extensions. "Convoy1.oob.xml" loses ".xml" to
                ' GetFileNameWithoutExtension and ".oob" to Replace, giving
                ' Routes\Ground\Convoy1.gpx and Columns\Ground\Convoy1.col.
                Dim filename As String = Path.GetFileNameWithoutExtension(sfd.FileName).Replace(".oob", "")
                Dim gpxPath As String = Application.StartupPath & "\Routes\Ground\" & filename & ".gpx"
                Dim colPath As String = Application.StartupPath & "\Columns\Ground\" & filename & ".col"

                ' SaveColumn has already written the OOB file before these checks, so declining
                ' either replacement leaves that file and RouteSaved in place.
                If File.Exists(gpxPath) Then
                    If MessageBox.Show("File " & gpxPath & "already exists. Do you want to replace it ?", "Confirm replace", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        File.Copy(PlannerData.WaypointFile, gpxPath, True)
                    Else
                        Exit Sub
                    End If
                Else
                    File.Copy(PlannerData.WaypointFile, gpxPath)
                End If
                If File.Exists(colPath) Then
                    If MessageBox.Show("File " & colPath & "already exists. Do you want to replace it ?", "Confirm replace", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        SavingColumn(colPath)
                        ' Closing here goes through FormClosing, which prompts only while
                        ' btnSaveCol is still enabled.
                        Close()

                    Else : Exit Sub
                    End If
                Else
                    SavingColumn(colPath)
                    Close()
                End If


            End If
        Else
            MessageBox.Show("You must select at least one vehicle before to save route.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Writes one GroundUnitCool element per vehicle unit, so a row of quantity 3 produces three
    ''' identical elements. Every element carries the same delay values from txtmin and txtmax.
    ''' SecurityElement.Escape turns characters such as &amp; and &lt; into entities so the XML
    ''' stays well formed.
    ''' </summary>
    Private Sub SavingColumn(path As String)
        Dim colBuilder As New StringBuilder

        colBuilder.Append("<?xml version=""1.0"" encoding=""utf-8""?>" & Environment.NewLine)
        colBuilder.Append("<groundUnits>" & Environment.NewLine)
        For z = 0 To listViewEx1.Items.Count - 1
            Dim quant As String = listViewEx1.Items(z).SubItems(3).Text

            PlannerData.VehicleCount = PlannerData.VehicleCount + Convert.ToInt16(quant)
            For kh = 0 To Convert.ToInt32(quant) - 1
                colBuilder.Append("<GroundUnitCool>" & Environment.NewLine)
                colBuilder.Append("<modelName>" & Security.SecurityElement.Escape(listViewEx1.Items(z).SubItems(1).Text) & "</modelName>" & Environment.NewLine)
                colBuilder.Append("<ktsSpeed>" & Security.SecurityElement.Escape(listViewEx1.Items(z).SubItems(2).Text) & "</ktsSpeed>" & Environment.NewLine)
                colBuilder.Append("<delaymin>" & Security.SecurityElement.Escape(txtmin.Text) & "</delaymin>" & Environment.NewLine)
                colBuilder.Append("<delaymax>" & Security.SecurityElement.Escape(txtmax.Text) & "</delaymax>" & Environment.NewLine)
                colBuilder.Append("</GroundUnitCool>" & Environment.NewLine)
            Next
        Next
        colBuilder.Append("</groundUnits>" & Environment.NewLine)

        System.IO.File.WriteAllText(path, colBuilder.ToString)
    End Sub

    ''' <summary>
    ''' Fills ModelNames the same way SaveColumn does, then shows the shuffled order one value at a
    ''' time. A Nothing result shows no message.
    ''' </summary>
    Private Sub button2_Click(sender As Object, e As EventArgs)
        PlannerData.VehicleCount = 0
        PlannerData.ModelNames = New ArrayList

        For z = 0 To listViewEx1.Items.Count - 1
            Dim quant As String = listViewEx1.Items(z).SubItems(3).Text

            PlannerData.VehicleCount = PlannerData.VehicleCount + Convert.ToInt16(quant)
            For kh = 0 To Convert.ToInt32(quant) - 1
                PlannerData.ModelNames.Add(listViewEx1.Items(z).SubItems(1).Text)
            Next
        Next
        ' ModelNames is filled exactly as SaveColumn fills it before ShuffledVehicleOrder is called.
        ' Each returned value is shown in its own box.
        Dim order As List(Of Integer) = PlannerData.ShuffledVehicleOrder()
        If order IsNot Nothing Then
            For Each vehicleIndex In order
                MessageBox.Show(vehicleIndex.ToString)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Unregistering stops further OnSceneryChanged calls to this form before its resources are
    ''' disposed.
    ''' </summary>
    Private Sub FrmFSXatWarConvoyPlanner_FormClosed(sender As Object, e As FormClosedEventArgs)
        EventDistributor.Instance.UnRegisterComponent(Me)
        objectRenderer.Dispose()
        Dispose(True)
        MemoryHelper.FlushMemory()
    End Sub

    Private Sub FrmFSXatWarConvoyPlanner_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' Prompts only when rows exist and btnSaveCol is enabled. btnSelect enables the button and
        ' btnSaveCol_Click disables it before closing, so saving through that button closes
        ' without a prompt.
        If listViewEx1.Items.Count > 0 And btnSaveCol.Enabled = True Then
            If MessageBox.Show("You havn't save this Convoy. Do you really want to quit ?", "Confirm Quit", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                e.Cancel = False
            Else
                e.Cancel = True

                ' Brings the window back to the front after the close is cancelled.
                Activate()
            End If
        End If
    End Sub

    Private Sub btnSaveCol_Click_1(sender As Object, e As EventArgs)
        If listViewEx1.Items.Count = 0 Then
            MessageBox.Show("You must select at least one vehicle before to save Column.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim sfd As New SaveFileDialog With {
                .InitialDirectory = Application.StartupPath & "\Columns\Ground",
                .FileName = "",
                .Filter = "Col files (*.col)|*.col"
            }
        If sfd.ShowDialog() = DialogResult.OK Then
            btnSaveCol.Enabled = False
            ' Empty delay boxes default to 5 and 30 before writing, so the file and
            ' PlannerData.DelayMin and DelayMax get the same values.
            If txtmin.Text = "" Then
                txtmin.Text = "5"
            End If
            If txtmax.Text = "" Then
                txtmax.Text = "30"
            End If
            SavingColumn(sfd.FileName)
            PlannerData.DelayMin = txtmin.Text
            PlannerData.DelayMax = txtmax.Text
            Close()
        End If
    End Sub

    Private Sub btnimport_Click(sender As Object, e As EventArgs)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Columns\Ground"
        OpenFileDialog1.Filter = "col files (*.col)|*.col"
        Dim result As DialogResult = OpenFileDialog1.ShowDialog() ' Show the dialog.
        ' The extension comparison is case-sensitive, so a file ending in ".COL" is ignored.
        If (result = DialogResult.OK) AndAlso (Path.GetExtension(OpenFileDialog1.FileName) = ".col") Then 'Test result.
            listViewEx1.Items.Clear()
            Dim doc As XmlDocument = New XmlDocument()
            doc.Load(OpenFileDialog1.FileName)
            Dim index As Integer = 1
            ' Each GroundUnitCool element becomes its own row with quantity 1. Because
            ' SavingColumn writes one element per unit, a saved row of quantity 3 comes back as
            ' three rows. Only the name and speed are read back; the delays and the extra cells
            ' are not.
            For Each node As XmlNode In doc.SelectNodes("/groundUnits/GroundUnitCool")
                Dim modelName As String = node("modelName").InnerText
                Dim speed As String = node("ktsSpeed").InnerText


                Dim row = New ListViewItem(index.ToString, 0)
                row.SubItems.Add(modelName)
                row.SubItems.Add(speed)
                row.SubItems.Add("1")
                listViewEx1.Items.Add(row)
                index = index + 1
            Next
        End If
    End Sub

    Private Sub TreeView1_MouseDown(sender As Object, e As MouseEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The menu appears at a fixed offset from the form's top-left corner in screen
            ' coordinates, not at the mouse position.
            contextMenuStrip2.Show(Me.Location.X + 112, Me.Location.Y + 122)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the tree the way the constructor does, keeping only the folders whose name contains
    ''' "fsxatwar" in any letter case.
    ''' </summary>
    Private Sub filteredFSXATWAR(sender As Object, e As EventArgs)
        treeView1.Nodes.Clear()
        Dim GameVehicleNode = treeView1.Nodes.Add("GroundVehicles")
        Dim di As New System.IO.DirectoryInfo(PlannerData.SimRoot & "\Simobjects\GroundVehicles")
        Dim dirs As System.IO.DirectoryInfo()
        Dim dir As System.IO.DirectoryInfo
        Dim tNL As System.Windows.Forms.TreeNode
        dirs = di.GetDirectories()
        For Each dir In dirs
            tNL = New System.Windows.Forms.TreeNode(dir.Name)
            tNL.Tag = System.IO.Path.GetFullPath(dir.FullName)
            If tNL.ToString.ToLower.Contains("fsxatwar") Then
                GameVehicleNode.Nodes.Add(tNL)
            End If

        Next dir
        treeView1.ExpandAll()
    End Sub
    ''' <summary>
    ''' Rebuilds the full folder list, which undoes the filter.
    ''' </summary>
    Private Sub allFSXObjects(sender As Object, e As EventArgs)
        treeView1.Nodes.Clear()
        Dim GameVehicleNode = treeView1.Nodes.Add("GroundVehicles")
        Dim di As New System.IO.DirectoryInfo(PlannerData.SimRoot & "\Simobjects\GroundVehicles")
        Dim dirs As System.IO.DirectoryInfo()
        Dim dir As System.IO.DirectoryInfo
        Dim tNL As System.Windows.Forms.TreeNode
        dirs = di.GetDirectories()
        For Each dir In dirs
            tNL = New System.Windows.Forms.TreeNode(dir.Name)
            tNL.Tag = System.IO.Path.GetFullPath(dir.FullName)

            GameVehicleNode.Nodes.Add(tNL)

        Next dir
        treeView1.ExpandAll()
    End Sub

    Private Sub btnQuit_Click(sender As Object, e As EventArgs)
        Close()
    End Sub
End Class
