' Adds a ground convoy or boat formation to the plan, or loads a whole mission of them. A convoy
' comes either as a ready combined .oob.xml file copied into tmp, or as a .col column plus a .gpx
' route that PlannerData writes out under a typed name; both paths hand PlannerData the start time
' and name, then disable btnAdd, which doubles as the "add still pending" flag read by FormClosing
' and IsAddPending. A mission comes as a zip, downloaded over HTTP from the server in config.ini
' or imported from disk; it is unpacked into Missions, and its Start_Hours.txt list fills
' PlannerData.MissionConvoys. PlayMode decides which of the two tabs is shown.
Imports System.Net
Imports System.Threading
Imports System.IO
Imports System.IO.Directory
Imports System.IO.Compression

Public Class frmAddConvoy

    ''' <summary>
    ''' downloadUrl is only built by the connect handler, and the listing and download methods
    ''' append file names to it, so a connect must succeed before either of them is used.
    ''' </summary>
    Private serverIP, downloadUrl As String
    Private serverPort As Integer
    ''' <summary>
    ''' Only ShowServerMissions sets this, and only to True after list.txt was read; no code here
    ''' sets it back to False.
    ''' </summary>
    Private connected As Boolean
    ''' <summary>
    ''' Counts Timer2 ticks spent waiting for connected, capped at 20.
    ''' </summary>
    Private connectAttempts As Integer

    ''' <summary>
    ''' Holds the server address under section HTTPClient, keys IP and Port.
    ''' </summary>
    Dim iniFile As New IniFile(Application.StartupPath & "\config.ini")
    ''' <summary>
    ''' Used only as the starting folder of the zip import dialog.
    ''' </summary>
    Dim archivePath As String = Application.StartupPath & "\Files\Download\Archive\"
    ''' <summary>
    ''' missionsPath and extractPath name the same folder: downloads and imports land here, and
    ''' archives are unpacked here too.
    ''' </summary>
    Dim missionsPath As String = Application.StartupPath & "\Missions\"
    Dim extractPath As String = Application.StartupPath & "\Missions\"


    ''' <summary>
    ''' The culture is switched to en-US on the UI thread before the controls are built, so text
    ''' they format follows en-US rules.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US")
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each of the three PlayMode values removes the tab it does not use; any other value leaves
    ''' both tabs in place.
    ''' </summary>
    Private Sub FrmAddConvoy_Load(ByVal sender As Object, ByVal e As EventArgs)

        ' SetLabel runs first, but the VehicleType block below overwrites label8 and label4 again,
        ' so only label6 keeps SetLabel's text.
        SetLabel()

        If PlannerData.PlayMode = "Server" Then
            tabPage1.Text = "Server Files"
            btnImport.Visible = True

            If TabPageExtensions.IsInTabControl(tabPage2) Then
                TabPageExtensions.RemoveFromTabControl(tabPage2)
            End If
        End If


        If PlannerData.PlayMode = "Client" Then
            tabPage2.Text = "Get Sever Files"
            TabControl1.SelectedTab = tabPage2
            If TabPageExtensions.IsInTabControl(tabPage1) Then
                TabPageExtensions.RemoveFromTabControl(tabPage1)
            End If
        End If


        If PlannerData.PlayMode = "Single" Then
            tabPage1.Text = "Single User"
            If TabPageExtensions.IsInTabControl(tabPage2) Then
                TabPageExtensions.RemoveFromTabControl(tabPage2)
            End If
        End If

        ' Both pickers show a time only and start at midnight; Button4_Click reads the start time
        ' from dateTimePicker1 as "HH:mm:ss".
        dateTimePicker1.ShowUpDown = True
        dateTimePicker1.CustomFormat = "HH:mm:ss"
        dateTimePicker1.Format = DateTimePickerFormat.Custom
        dateTimePicker1.Text = "00:00:00"

        dateTimePicker2.ShowUpDown = True
        dateTimePicker2.CustomFormat = "HH:mm:ss"
        dateTimePicker2.Format = DateTimePickerFormat.Custom
        dateTimePicker2.Text = "00:00:00"


        ' Any VehicleType other than GroundVehicle gets the boat texts here.
        If PlannerData.VehicleType = "GroundVehicle" Then
            label8.Text = "Choose Ground Convoy (*.col) :"
            label1.Text = "Choose Ground Route (*.gpx) :"
            label4.Text = "Choose Convoi and Route (*.oob.xml) :"
        Else
            label8.Text = "Choose Boats Formation (*.col) :"
            label1.Text = "Choose Naval Path (*.gpx) :"
            label4.Text = "Choose existing Boats Formation and Path (*.oob.xml) :"
        End If

    End Sub


    ''' <summary>
    ''' Picking a column clears any chosen combined file, because Button4_Click takes the combined
    ''' file first whenever one is set.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs)

        OpenFileDialog1.FileName = ""
        ' The starting folder is set only for the two known vehicle types; otherwise the dialog
        ' keeps its previous one.
        If PlannerData.VehicleType = "BoatVehicle" Then
            OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Columns\Boat"
        End If
        If PlannerData.VehicleType = "GroundVehicle" Then
            OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Columns\Ground"
        End If
        OpenFileDialog1.Filter = "col files (*.col)|*.col"
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = DialogResult.OK Then

            Call PlannerData.LoadFile(OpenFileDialog1.FileName)

            txtConvoy.Text = OpenFileDialog1.FileName
            txtConvoyRoute.Text = ""

        End If

    End Sub


    ''' <summary>
    ''' Picking a route also clears the combined file, so the column, route and name path is the one
    ''' that gets used.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs)

        OpenFileDialog1.FileName = ""
        If PlannerData.VehicleType = "BoatVehicle" Then
            OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Routes\Boat"
        End If
        If PlannerData.VehicleType = "GroundVehicle" Then
            OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Routes\Ground"
        End If
        OpenFileDialog1.Filter = "GPX files (*.gpx)|*.gpx"
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = DialogResult.OK Then

            Call PlannerData.LoadFile(OpenFileDialog1.FileName)

            ' A route refused for having no track point leaves no route chosen.
            txtRoute.Text = If(PlannerData.Latitudes Is Nothing, "", OpenFileDialog1.FileName)
            txtConvoyRoute.Text = ""

        End If

    End Sub


    ''' <summary>
    ''' A combined file replaces both single picks, so the two ways of adding never mix.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs)

        OpenFileDialog1.FileName = ""
        If PlannerData.VehicleType = "BoatVehicle" Then
            OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Column_Route\Boat"
        End If
        If PlannerData.VehicleType = "GroundVehicle" Then
            OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Column_Route\Ground"
        End If
        OpenFileDialog1.Filter = "OOB.xml files (*oob.xml)|*.oob.xml"
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = DialogResult.OK Then

            Call PlannerData.LoadFile(OpenFileDialog1.FileName)

            txtConvoyRoute.Text = OpenFileDialog1.FileName
            txtRoute.Text = ""
            txtConvoy.Text = ""

        End If

    End Sub


    ''' <summary>
    ''' A combined file wins over a name. "Alpha.oob.xml" is copied to tmp\Alpha.oob.xml, since one
    ''' extension is stripped, while SelectedFileName strips two and becomes "Alpha". Otherwise the
    ''' name, column and route are all required, and tmp\&lt;name&gt;.oob.xml is written and then
    ''' copied into Column_Route.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim f As String = ""

        ' This only catches the case where both fields are empty; the branches below check what
        ' each path needs.
        If txtConvoyRoute.Text = "" And txtConvoyName.Text = "" Then
            MessageBox.Show("You must select a Convoy and Road !", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If PlannerData.PlayMode = "Server" Then
            PlannerData.AutoSpawn = True
            PlannerData.AutoStart = True
        End If


        If txtConvoyRoute.Text <> "" Then

            If File.Exists(txtConvoyRoute.Text) Then
                f = Application.StartupPath & "\tmp\" & Path.GetFileNameWithoutExtension(txtConvoyRoute.Text) & ".xml"
                If File.Exists(f) Then
                    ' Declining the replace leaves the form open with PlannerData untouched.
                    If MessageBox.Show("File " & f & "already exists. Do you want to replace it ?", "Confirm replace", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        File.Copy(txtConvoyRoute.Text, f, True)
                        PlannerData.StartTime = dateTimePicker1.Value.ToString("HH:mm:ss")
                        PlannerData.SelectedFileName = Path.GetFileNameWithoutExtension(Path.GetFileNameWithoutExtension(txtConvoyRoute.Text))

                        If PlannerData.VehicleType = "BoatVehicle" Then
                            ' Names are added to FormationNames only for boat formations.
                            PlannerData.FormationNames.Add(PlannerData.SelectedFileName)
                        End If

                        PlannerData.RouteSaved = True
                        PlannerData.RouteChanged = True
                        ' btnAdd is disabled just before the form closes, in the same handler, so
                        ' FormClosing sees the add as done and skips its prompt.
                        btnAdd.Enabled = False

                    Else
                        Exit Sub
                    End If
                Else
                    ' The target was just checked not to exist, so this copy runs without
                    ' overwrite.
                    File.Copy(txtConvoyRoute.Text, f)
                    PlannerData.StartTime = dateTimePicker1.Value.ToString("HH:mm:ss")
                    PlannerData.SelectedFileName = Path.GetFileNameWithoutExtension(Path.GetFileNameWithoutExtension(txtConvoyRoute.Text))

                    If PlannerData.VehicleType = "BoatVehicle" Then
                        PlannerData.FormationNames.Add(PlannerData.SelectedFileName)
                    End If

                    PlannerData.RouteSaved = True
                    PlannerData.RouteChanged = True
                    btnAdd.Enabled = False
                End If
            Else
                MessageBox.Show("File " & txtConvoyRoute.Text & " not exist !", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Me.Close()

        ElseIf txtConvoyName.Text <> "" And txtConvoy.Text <> "" And txtRoute.Text <> "" Then

            ' The typed name goes into the file name unchanged.
            f = Application.StartupPath & "\tmp\" & txtConvoyName.Text & ".oob.xml"
            If File.Exists(Application.StartupPath & "\tmp\" & txtConvoyName.Text & ".oob.xml") Then
                If MessageBox.Show("File " & f & "already exists. Do you want to replace it ?", "Confirm replace", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    ' The copies below read f, so they succeed only if f exists once PlannerData.WriteUnitsXml
                    ' returns.
                    PlannerData.WriteUnitsXml(f)
                    PlannerData.StartTime = dateTimePicker1.Value.ToString("HH:mm:ss")
                    PlannerData.SelectedFileName = txtConvoyName.Text

                    If PlannerData.VehicleType = "BoatVehicle" Then
                        ' The combined file is also kept under Column_Route with overwrite, so the
                        ' Button3 dialog can pick it later.
                        File.Copy(f, Application.StartupPath & "\Column_Route\Boat\" & txtConvoyName.Text & ".oob.xml", True)
                        PlannerData.FormationNames.Add(txtConvoyName.Text)
                    End If

                    If PlannerData.VehicleType = "GroundVehicle" Then
                        File.Copy(f, Application.StartupPath & "\Column_Route\Ground\" & txtConvoyName.Text & ".oob.xml", True)
                    End If

                    PlannerData.RouteSaved = True
                    PlannerData.RouteChanged = True
                    btnAdd.Enabled = False

                Else
                    Exit Sub
                End If
            Else

                PlannerData.WriteUnitsXml(f)
                PlannerData.StartTime = dateTimePicker1.Value.ToString("HH:mm:ss")
                PlannerData.SelectedFileName = txtConvoyName.Text

                If PlannerData.VehicleType = "BoatVehicle" Then
                    File.Copy(f, Application.StartupPath & "\Column_Route\Boat\" & txtConvoyName.Text & ".oob.xml", True)
                    PlannerData.FormationNames.Add(txtConvoyName.Text)
                End If

                If PlannerData.VehicleType = "GroundVehicle" Then
                    File.Copy(f, Application.StartupPath & "\Column_Route\Ground\" & txtConvoyName.Text & ".oob.xml", True)
                End If

                PlannerData.RouteSaved = True
                PlannerData.RouteChanged = True
                btnAdd.Enabled = False
            End If
        Else
            ' Reached when a name is typed but the column or the route is missing.
            MessageBox.Show("You must select a CONVOY and ROUTE and NAME !", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Me.Close()

    End Sub


    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub


    ''' <summary>
    ''' While btnAdd is enabled the add counts as pending: Yes lets the form close, No cancels the
    ''' close and brings the form back to the front.
    ''' </summary>
    Private Sub FrmAddConvoy_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If btnAdd.Enabled = True Then
            If MessageBox.Show("You havn't add this Convoy. Do you really want to quit ?", "Confirm Quit", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                e.Cancel = False
                Thread.Sleep(300)
                Exit Sub
            Else
                e.Cancel = True
                Me.Activate()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs after every close, whichever path closed the form.
    ''' </summary>
    Private Sub FrmAddConvoy_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Me.Dispose(True)
        MemoryHelper.FlushMemory()
    End Sub


    ''' <summary>
    ''' Gives callers the same pending flag that FormClosing checks.
    ''' </summary>
    Public Function IsAddPending() As Boolean

        IsAddPending = btnAdd.Enabled

    End Function


    ''' <summary>
    ''' btnAdd is enabled whenever a combined file or a name is present; a name alone is enough
    ''' here, and Button4_Click checks for the column and route.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs)

        If txtConvoyRoute.Text <> "" Or txtConvoyName.Text <> "" Then
            btnAdd.Enabled = True
        Else
            btnAdd.Enabled = False
        End If

    End Sub

    Private Sub SetLabel()

        If PlannerData.VehicleType = "BoatVehicle" Then
            label8.Text = "Choose Formation :"
            label6.Text = "Enter Formation Name :"
            label4.Text = "Choose Formation"
        End If
        If PlannerData.VehicleType = "GroundVehicle" Then
            label8.Text = "Choose Convoy :"
            label6.Text = "Enter Convoy Name :"
            label4.Text = "Choose Convoi"
        End If


    End Sub


    Private Sub btnQuitMulti_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub


    ''' <summary>
    ''' Each tab change reloads the IP and port from config.ini and overwrites whatever was typed in
    ''' those boxes.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs)
        txtServerIP.Text = iniFile.GetValue("HTTPClient", "IP").ToString
        txtPort.Text = iniFile.GetValue("HTTPClient", "Port").ToString

    End Sub


    ''' <summary>
    ''' Fetches downloadUrl + "list.txt" and lists each of its lines; blank lines become empty
    ''' items. On a WebException the button text goes back to "Connect" and connected keeps its
    ''' previous value.
    ''' </summary>
    Private Sub ShowServerMissions()

        listBox1.Items.Clear()
        ' Refresh paints the cleared list before the blocking request runs.
        Me.Refresh()

        Try
            Dim request As WebRequest = WebRequest.Create(downloadUrl + "list.txt")
            Using response As WebResponse = request.GetResponse()
                Using dataStream As Stream = response.GetResponseStream()
                    Using reader As New StreamReader(dataStream)
                        While reader.Peek() >= 0
                            listBox1.Items.Add(reader.ReadLine())
                        End While
                    End Using
                End Using
            End Using
            connected = True

        Catch e As WebException
            btnConnect.Text = "Connect"
            MessageBox.Show(e.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Reloads the mission list from the address set by the last connect.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs)

        ShowServerMissions()

    End Sub


    Private Sub Button6_Click(sender As Object, e As EventArgs)


        ' A port that is not a whole number counts as missing, so nothing is saved to config.ini.
        If txtServerIP.Text <> "" AndAlso Integer.TryParse(txtPort.Text, serverPort) Then
            iniFile.WriteValue("HTTPClient", "IP", txtServerIP.Text)
            iniFile.WriteValue("HTTPClient", "Port", txtPort.Text)
            serverIP = txtServerIP.Text

            downloadUrl = "http://" & serverIP & ":" & serverPort & "/Download/"

            btnConnect.Text = "Connecting..."

        Else
            MessageBox.Show("You must enter 'IP adress' and 'HTTP Port'.")
            Exit Sub
        End If

        ' ShowServerMissions runs synchronously on the UI thread, so connected is already settled
        ' when Timer2 starts.
        ShowServerMissions()
        ' The counter restarts on each connect, so a new attempt gets its full 20 ticks.
        connectAttempts = 0
        Timer2.Enabled = True

    End Sub


    ''' <summary>
    ''' Each tick either reports the connection, unlocking refresh and download, or counts one more
    ''' tick. After 20 ticks without success it shows one message and stops.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs)
        If connectAttempts < 20 Then
            If connected = True Then
                btnConnect.Text = "Connected"
                btnConnect.Enabled = False
                btnRefresh.Enabled = True
                btnGetConvoys.Enabled = True
                Timer2.Enabled = False
            Else
                connectAttempts += 1
            End If
        Else
            MessageBox.Show("Unable to connect server")
            Timer2.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Downloads the selected mission zip into Missions, empties the folder of every other file,
    ''' then unpacks it.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs)
        Dim zipName As String
        ' The button stays disabled on an early exit until another list selection enables it
        ' again.
        btnGetConvoys.Enabled = False

        If listBox1.SelectedItem IsNot Nothing Then
            ' A listed "Mission1" becomes "Mission1.zip", fetched from downloadUrl and saved as
            ' Missions\Mission1.zip.
            zipName = listBox1.SelectedItem.ToString.Replace(vbCrLf, String.Empty) + ".zip"
            ' The name is joined to a local path, so it is refused if that path would land outside
            ' Missions.
            If Not IsInsideMissionsFolder(zipName) Then
                MessageBox.Show("The selected file name is not valid.")
                Exit Sub
            End If
            Dim myWebClient As New WebClient
            Dim zipUrl As String = downloadUrl + zipName

            If Not (IO.Directory.Exists(missionsPath)) Then
                IO.Directory.CreateDirectory(missionsPath)
            End If
            Try
                myWebClient.DownloadFile(zipUrl, missionsPath + zipName)
            Catch ex As WebException
                MessageBox.Show(ex.Message)
                Exit Sub
            Finally
                myWebClient.Dispose()
            End Try
            ' The download replaces every other file directly in the Missions folder, but not its
            ' subfolders.
            System.IO.Directory.GetFiles(extractPath).Where(Function(p) Path.GetFileName(p) <> zipName).ToList().ForEach(AddressOf File.Delete)

            ExtractMission(zipName)

        Else
            MessageBox.Show("You must select one file in the list before to get it.")
        End If

    End Sub


    ''' <summary>
    ''' Resolves the name against Missions and checks that the result still starts with the Missions
    ''' path, ignoring case. Because missionsPath ends in "\", "..\a.zip" resolves to the parent
    ''' folder and fails, while "a.zip" passes.
    ''' </summary>
    Private Function IsInsideMissionsFolder(ByVal fileName As String) As Boolean
        Dim basePath As String = Path.GetFullPath(missionsPath)
        Dim fullPath As String = Path.GetFullPath(Path.Combine(basePath, fileName))
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function


    ''' <summary>
    ''' Clears the previous mission's convoy files, unpacks the archive, deletes it, then builds the
    ''' convoy list from Start_Hours.txt, which the archive must contain for the read to succeed.
    ''' </summary>
    Private Sub ExtractMission(ByVal archiveName As String)
        'DECOMPRESSION
        Dim convoyFiles As New ArrayList, startLines() As String, fields() As String
        Dim entry As String

        ' ZipFile.ExtractToDirectory throws when a file it would write already exists, so old
        ' .oob.xml files and Start_Hours.txt are removed first.
        Dim FilePaths() As String = Directory.GetFiles(missionsPath, "*.oob.xml")
        For Each fph As String In FilePaths
            File.Delete(fph)
        Next

        If File.Exists(missionsPath & "Start_Hours.txt") Then
            File.Delete(missionsPath & "Start_Hours.txt")
        End If
        ExtractArchive(missionsPath + archiveName, extractPath)
        File.Delete(missionsPath + archiveName)

        ' Each non-empty line adds the file named by its first field, so "Alpha;x" adds
        ' Missions\Alpha.oob.xml; the fields after the first are not read here.
        startLines = File.ReadAllLines(Application.StartupPath & "\Missions\Start_Hours.txt")
        For Each entry In startLines
            If entry <> "" Then
                fields = entry.Split(";"c)
                convoyFiles.Add(missionsPath & fields(0) & ".oob.xml")
            End If
        Next
        ' MissionConvoyCount counts only the non-empty lines of Start_Hours.txt, matching the
        ' entries added to MissionConvoys.
        PlannerData.MissionConvoyCount = convoyFiles.Count
        ' The list is replaced rather than extended, so only the last loaded mission's convoys
        ' remain.
        PlannerData.MissionConvoys = New ArrayList
        For Each col As String In convoyFiles
            PlannerData.MissionConvoys.Add(col)
        Next

    End Sub


    ''' <summary>
    ''' Unpacks every entry under destination, keeping the folder paths stored in the archive.
    ''' </summary>
    Private Sub ExtractArchive(archive As String, destination As String)

        ZipFile.ExtractToDirectory(archive, destination)
        ' ExtractMission keeps running after this Close and goes on to read Start_Hours.txt and
        ' fill PlannerData.
        Me.Close()

    End Sub


    ''' <summary>
    ''' Imports a zip from disk: it is copied into Missions with overwrite and unpacked the same
    ''' way. Unlike the download, this does not delete other files in Missions first.
    ''' </summary>
    Private Sub Button4_Click_1(sender As Object, e As EventArgs)
        Dim fileName As String
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = archivePath
        OpenFileDialog1.Filter = "zip files (*.zip)|*.zip"

        Dim result As DialogResult = OpenFileDialog1.ShowDialog
        If result = Windows.Forms.DialogResult.OK Then
            fileName = IO.Path.GetFileName(OpenFileDialog1.FileName)
            IO.File.Copy(OpenFileDialog1.FileName, missionsPath + fileName, True)

            ExtractMission(fileName)
        End If

    End Sub


    ''' <summary>
    ''' Choosing a list entry re-enables the download button after a failed or finished attempt.
    ''' </summary>
    Private Sub ListBox1_SelectedValueChanged(sender As Object, e As EventArgs)
        btnGetConvoys.Enabled = True
    End Sub

End Class
