''' <summary>
''' Serves as the borderless MDI main window that prepares the application folders, reads the
''' configuration, offers to start the simulator and then opens the planner, monitoring and naval
''' screens as child forms. The constructor archives the previous downloads and creates the working
''' directories before any screen runs. The load handler then fills the shared PlannerData settings,
''' chooses the play mode and starts the update check, whose callback sets isUpdating so that
''' closing skips the quit prompt. A single monitoring form instance is reused across clicks, and
''' _OkMonitor records whether it has already been attached as a child. HideChilds keeps the convoy
''' planner open while other screens replace each other.
''' </summary>
Public Class Main
    ''' <summary>
    ''' Stays zero until the tick handler finds the simulator's main window by its title.
    ''' </summary>
    Dim MainFSXHandle As Integer
    Dim clickDown As Boolean
    ''' <summary>
    ''' Cursor position in client coordinates at the left press, used as the drag offset while
    ''' moving the window.
    ''' </summary>
    Dim mouseorginalPosition As Point
    ''' <summary>
    ''' True while an update download is running, so that closing does not ask for confirmation.
    ''' </summary>
    Dim isUpdating As Boolean
    Private pbx_bg As Bitmap
    Dim PlayerFSXHandle As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Created once with Main and reused, so its state survives being hidden and shown again.
    ''' </summary>
    Private _FrmFSXatWarMonitoring As New FrmFSXatWarMonitoring

    Public Sub New()
        InitializeComponent()
        PlannerData.FrozenList()
        ' Creating Archive also creates Download, so the GetFiles call below finds the folder on a
        ' first run.
        If (Not System.IO.Directory.Exists(Application.StartupPath & "\Files\Download\Archive")) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Files\Download\Archive")
        End If

        ' GetFiles lists only the top level, so files already in Archive are not moved again.
        Dim downloads As String() = System.IO.Directory.GetFiles(Application.StartupPath & "\Files\Download")
        For Each elem In downloads
            Dim fileName As String = System.IO.Path.GetFileName(elem)
            Dim archivedFile As String = System.IO.Path.Combine(Application.StartupPath & "\Files\Download\Archive", fileName)
            ' Copying with overwrite replaces an archived file of the same name before the
            ' original is deleted.
            System.IO.File.Copy(elem, archivedFile, True)
            System.IO.File.Delete(elem)
        Next
        If System.IO.File.Exists(Application.StartupPath & "\Files\Download\positions.txt") Then
            System.IO.File.Delete(Application.StartupPath & "\Files\Download\positions.txt")
        End If

        If (Not System.IO.Directory.Exists(Application.StartupPath & "\Routes\Boat")) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Routes\Boat")
        End If
        If (Not System.IO.Directory.Exists(Application.StartupPath & "\Routes\Ground")) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Routes\Ground")
        End If
        If (Not System.IO.Directory.Exists(Application.StartupPath & "\Columns\Boat")) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Columns\Boat")
        End If
        If (Not System.IO.Directory.Exists(Application.StartupPath & "\Columns\Ground")) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Columns\Ground")
        End If

        If (Not System.IO.Directory.Exists(Application.StartupPath & "\Column_Route\Boat")) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Column_Route\Boat")
        End If
        If (Not System.IO.Directory.Exists(Application.StartupPath & "\Column_Route\Ground")) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Column_Route\Ground")
        End If

        If (Not System.IO.Directory.Exists(Application.StartupPath & "\tmp")) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\tmp")
        End If

        If (Not System.IO.Directory.Exists(Application.StartupPath & "\Missions")) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Missions")
        End If


        If (Not System.IO.Directory.Exists(Application.StartupPath & "\Files\Download")) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Files\Download")
        End If

        pbx_bg = New Bitmap(My.Resources.bgypicture)
        ' The object list is read only when the simulator root folder exists.
        If (System.IO.Directory.Exists(PlannerData.SimRoot)) Then
            ClsListObj.ReadFile(Application.StartupPath & "\listobj.txt")
        End If


    End Sub


    Private Sub Main_Load(sender As Object, e As EventArgs)
        PlannerData.NavigatorSimDirectory = Application.StartupPath
        ' config.ini holds the web server and mode settings; the planner settings are kept
        ' separately in PA.cfg below.
        Dim ccpconfig As New IniFile(Application.StartupPath & "\config.ini")
        btnAddConvoy.Text = "Add Convoy in " + PlannerData.SimClientFoundSmall
        btnAddFormation.Text = "Add Formation in " + PlannerData.SimClientFoundSmall
        SubChildMdiClient()
        label1.BackColor = SystemColors.ControlDarkDark
        label1.Text = "CCP : " + Application.ProductVersion.ToString()

        pictureBox4.BackColor = SystemColors.ControlDarkDark
        pictureBox5.BackColor = SystemColors.ControlDarkDark
        pictureBox6.BackColor = SystemColors.ControlDarkDark
        pictureBox7.BackColor = SystemColors.ControlDarkDark

        ' The shared Ini is set here, and the sections are read right after it.
        PlannerData.Ini = New IniFile(Application.StartupPath & "\PA.cfg")

        PlannerData.ReadIniSections()
        ' Lowercasing makes "True" or "TRUE" also turn the web server on.
        If (ccpconfig.GetValue("HTTPServer", "Active").ToString().ToLower() = "true") Then
            PlannerData.WebServer = True
            PlannerData.ShowWebServerWarning = True
        End If

        ' The launch prompt appears only when a client was detected but is not running.
        If (PlannerData.IsSimRunning() = False AndAlso PlannerData.SimClientFound IsNot Nothing) Then
            If (MessageBox.Show(PlannerData.SimClientFound + " seems not running. Do you want to launch it ?", "Launch " + PlannerData.SimClientFound, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes) Then

                PlannerData.StartSimProgram(PlannerData.SimClientFound + ".exe")
                Me.Refresh()
                ' Blocks the UI thread for 15 seconds before the timer starts polling for the
                ' simulator windows.
                System.Threading.Thread.Sleep(15000)
                tmrWaitFSXTitleExist.Enabled = True

            End If
        End If


        ' The comparison is case-sensitive, so any value other than exactly "false" (including
        ' "False") shows the mode dialog instead of reading Mode/Current.
        If (ccpconfig.GetValue("Mode", "AskAgain").ToString() <> "false") Then
            Me.Hide()
            Dim modeDialog As New frmMode
            modeDialog.ShowDialog()
            modeDialog = Nothing
            Me.Show()
        Else
            PlannerData.PlayMode = ccpconfig.GetValue("Mode", "Current").ToString()
        End If

        ' Because of AndAlso, time is synchronized only in multiplayer modes, and a return value
        ' of 1 is taken as failure.
        If (PlannerData.PlayMode <> "Single" AndAlso TimeAdjuster.SyncWithNtpServer() = 1) Then
            MessageBox.Show("Unable to synchronize time of your PC with NTP Server. You can have synchro problem in multiplayer", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        AddHandler AutoUpdate.AutoUpdate.CheckForUpdateEvent, AddressOf AutoUpdate_CheckForUpdateEvent
        AutoUpdate.AutoUpdate.Start("http://update.example/CCP/update.xml")
    End Sub
    ''' <summary>
    ''' Runs when the update check reports back; a Nothing argument or no available update does
    ''' nothing.
    ''' </summary>
    Private Sub AutoUpdate_CheckForUpdateEvent(args As AutoUpdate.UpdateInfoEventArgs)
        If Not args Is Nothing Then
            If args.IsUpdateAvailable Then
                Dim dr As DialogResult
                ' The hidden TopMost owner keeps the question above other windows, and Using
                ' disposes it after the answer.
                Dim topForm As New Form With {.TopMost = True}
                Using topForm
                    dr = MessageBox.Show(topForm, String.Format("There is new version {0} avilable. You are using version {1}. Do you want to update the application now?", args.CurrentVersion, args.InstalledVersion), "Update Available", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    If dr.Equals(DialogResult.Yes) Then
                        ' Set before the download so a close it triggers skips the quit prompt;
                        ' reset if the download throws.
                        isUpdating = True
                        Try
                            AutoUpdate.AutoUpdate.DownloadUpdate()
                        Catch ex As Exception
                            isUpdating = False
                            MessageBox.Show(ex.Message, ex.GetType().ToString(), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End Using
            End If
        End If
    End Sub
    Private Sub btnRCE_Click(sender As Object, e As EventArgs)
        AutoUpdate.AutoUpdate.Start("http://update.example/CCP/update.xml")
    End Sub
    ''' <summary>
    ''' Buttons on main form
    ''' </summary>
    Private Sub btnConvoyPlanner_Click(sender As Object, e As EventArgs)
        Me.BackgroundImage = pbx_bg
        ' While the planner is open, only the background and vehicle type change, so the open
        ' screen and buttons stay as they are.
        If PlannerData.Opened Then
        Else
            txtnotimplemented.Visible = False
            ' Heights are at the designer's font height (13); they grow with the font, as the screens do.
            Me.Height = CInt(643 * CurrentAutoScaleDimensions.Height / 13)
            HideChilds()
            richTextBox1.Visible = False
            EnableConvoyButtons(True)
            EnableNavalButtons(False)
        End If
        ' Set on both branches, so the later add-convoy screens work with ground vehicles.
        PlannerData.VehicleType = "GroundVehicle"
    End Sub

    Private Sub btnCarrierPlanner_Click(sender As Object, e As EventArgs)
        Me.BackgroundImage = pbx_bg
        txtnotimplemented.Visible = False
        If PlannerData.Opened Then
        Else
            Me.Height = CInt(643 * CurrentAutoScaleDimensions.Height / 13)
            HideChilds()
            richTextBox1.Visible = False
            EnableNavalButtons(True)
            EnableConvoyButtons(False)
        End If

        ' Switches the shared vehicle type to boats on both branches.
        PlannerData.VehicleType = "BoatVehicle"
    End Sub

    Private Sub btnMonitor_Click(sender As Object, e As EventArgs)
        ' When the convoy planner is the active child, the click is ignored so the planner is
        ' neither closed nor hidden.
        If (Not ActiveMdiChild Is Nothing) AndAlso ActiveMdiChild.Name = "frmFSXatWarConvoyPlanner" Then
            Return
        End If
        HideChilds()
        txtnotimplemented.Visible = False
        ' At a font height of 16, the height is 716 * 16 / 13 = 881.2, which CInt rounds to 881.
        Me.Height = CInt(716 * CurrentAutoScaleDimensions.Height / 13)
        richTextBox1.Visible = False
        EnableConvoyButtons(False)
        EnableNavalButtons(False)
        ' The first click attaches the form as an MDI child; later clicks only show it and bring
        ' it to the front.
        If (Not _OkMonitor) Then
            _FrmFSXatWarMonitoring.MdiParent = Me
            _FrmFSXatWarMonitoring.Show()
            _OkMonitor = True
        Else
            _FrmFSXatWarMonitoring.Show()
            _FrmFSXatWarMonitoring.Activate()
        End If

    End Sub

    Private Sub btnCredits_Click(sender As Object, e As EventArgs)
        If (Not PlannerData.Opened) Then
            Me.BackgroundImage = pbx_bg
            txtnotimplemented.Visible = False
            Me.Height = CInt(642 * CurrentAutoScaleDimensions.Height / 13)
            HideChilds()
            ' Reading Handle creates the box's window if it doesn't exist yet, and the value is
            ' passed as an Integer to the window API.
            Dim boxHandle As Integer = CInt(richTextBox1.Handle)
            Dim exStyle As Integer = WindowApi.GetWindowLong(boxHandle, WindowApi.GWL_EXSTYLE)
            ' ORs one more bit into the extended style, keeping the existing ones.
            WindowApi.SetWindowLong(boxHandle, WindowApi.GWL_EXSTYLE, exStyle Or 32)
            richTextBox1.Visible = True
            EnableNavalButtons(False)
            EnableConvoyButtons(False)
            ' Selecting all text lets one alignment setting center every paragraph, then the
            ' selection is removed.
            richTextBox1.SelectAll()
            richTextBox1.SelectionAlignment = HorizontalAlignment.Center

            richTextBox1.DeselectAll()
        End If
    End Sub

    Private Sub btnCreateConvoy_Click(sender As Object, e As EventArgs)
        Me.BackgroundImage = Nothing
        HideChilds()
        Dim frm As New FrmFSXatWarConvoyPlanner
        frm.MdiParent = Me
        frm.Show()
    End Sub

    Private Sub btnCreateRoute_Click(sender As Object, e As EventArgs)
        Me.BackgroundImage = Nothing
        HideChilds()
        Dim frm As New frmAddRoute
        ' The handler runs when the route screen starts closing.
        AddHandler frm.FormClosing, AddressOf FrmFSXatWarConvoyPlanner_FormClosing
        frm.MdiParent = Me
        frm.Show()
    End Sub

    Private Sub btnAddConvoy_Click(sender As Object, e As EventArgs)
        Me.BackgroundImage = Nothing
        PlannerData.VehicleType = "GroundVehicle"
        HideChilds()
        ' The monitoring form is attached and shown once, then made invisible, so it exists as a
        ' child before distinctWaypoint is set on it below.
        If (Not _OkMonitor) Then
            _FrmFSXatWarMonitoring.MdiParent = Me
            _FrmFSXatWarMonitoring.Show()
            _FrmFSXatWarMonitoring.Visible = False
            _OkMonitor = True
        End If
        Dim frm As New frmAddConvoy
        frm.MdiParent = Me
        frm.Show()
        ' Set after the add-convoy screen is shown, on the shared monitoring instance.
        _FrmFSXatWarMonitoring.distinctWaypoint = True
    End Sub

    Private Sub SubChildMdiClient()
        ' Gives the MDI client area, where child forms appear, the standard control color.
        For Each ctrl As Control In Controls
            If TypeOf ctrl Is MdiClient Then
                ctrl.BackColor = SystemColors.Control
            End If
        Next
    End Sub

    Private Sub EnableConvoyButtons(ByVal enable As Boolean)
        btnAddConvoy.Visible = enable
        btnCreateConvoy.Visible = enable
        btnCreateRoute.Visible = enable

    End Sub

    Private Sub EnableNavalButtons(ByVal enable As Boolean)
        ' The naval buttons take the create-convoy slot and stack downward 107 pixels apart: with
        ' that button at (20, 100), they land at y = 100, 207, 314 and 421.
        btnNavalTask.Location = New Point(btnCreateConvoy.Location.X, btnCreateConvoy.Location.Y)
        btnPath.Location = New Point(btnNavalTask.Location.X, btnNavalTask.Location.Y + 107)
        btnAddFormation.Location = New Point(btnNavalTask.Location.X, btnNavalTask.Location.Y + 107 * 2)
        btnCreateCarrier.Location = New Point(btnNavalTask.Location.X, btnNavalTask.Location.Y + 107 * 3)
        btnCreateCarrier.Visible = enable
        btnPath.Visible = enable
        btnAddFormation.Visible = enable
        btnNavalTask.Visible = enable
    End Sub
    Private Sub CloseChilds()
        For Each mdichild In Me.MdiChildren
            mdichild.Close()
        Next
    End Sub
    Private Sub HideChilds()
        ' A non-planner active child is closed, while the convoy planner is left open; in both
        ' cases the monitoring form is only hidden so it can be reused.
        If (Not ActiveMdiChild Is Nothing) Then
            If (ActiveMdiChild.Name <> "frmFSXatWarConvoyPlanner") Then
                ActiveMdiChild.Close()

                _FrmFSXatWarMonitoring.Hide()
            Else
                _FrmFSXatWarMonitoring.Hide()
            End If
        End If
    End Sub

    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' Another handler may already have cancelled the close; then nothing is asked or cleaned
        ' up.
        If e.Cancel Then Return

        ' During an update download the form closes without asking and without the cleanup below.
        If Not isUpdating Then
            If MessageBox.Show("Are you sure you want to quit ?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            Else
                If _FrmFSXatWarMonitoring IsNot Nothing Then
                    _FrmFSXatWarMonitoring.CloseMonitoring()
                End If
                CloseChilds()
                ' Deletes only the files directly under tmp, not its subfolders.
                Array.ForEach(System.IO.Directory.GetFiles(Application.StartupPath & "\tmp\"), AddressOf System.IO.File.Delete)
            End If
        End If

    End Sub

    Private Sub Main_Resize(sender As Object, e As EventArgs)
        ' The four picture boxes form a border: the top and bottom strips follow the width, the
        ' side strips follow the height.
        pictureBox4.Width = Me.Width
        pictureBox5.Height = Me.Height
        pictureBox6.Height = Me.Height
        pictureBox7.Width = Me.Width
        ' Keeps the bottom strip 10 pixels above the form's lower edge after each resize.
        pictureBox7.Location = New Point(0, Me.Height - 10)

    End Sub

    Private Sub btnclosefrm_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnMinimize_Click(sender As Object, e As EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub


    Private Sub frmFSXatWarMonitoring_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
    End Sub

    ''' <summary>
    ''' Set to True by the monitor, add-convoy and add-formation paths, whichever attaches the
    ''' monitoring form first.
    ''' </summary>
    Private _OkMonitor As Boolean

    Private Sub frmFSXatWarDownloader_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
    End Sub

    Private Sub FrmFSXatWarConvoyPlanner_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
    End Sub

    Private Sub frmTOStart_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
    End Sub

    Private Sub Main_MouseDown(sender As Object, e As MouseEventArgs)
        ' Only the left button starts a drag; any other button cancels one.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            clickDown = True
            mouseorginalPosition = New Point(e.X, e.Y)
        Else
            clickDown = False
        End If
    End Sub

    Private Sub Main_MouseUp(sender As Object, e As MouseEventArgs)
        clickDown = False
    End Sub

    Private Sub Main_MouseMove(sender As Object, e As MouseEventArgs)
        If clickDown Then
            ' Subtracting the press offset keeps the grabbed point under the cursor: grabbed at
            ' (30, 10) with the cursor at screen (500, 300), the window moves to (470, 290).
            Dim newPos As Point = PointToScreen(New Point(e.X, e.Y))
            newPos.Offset(-mouseorginalPosition.X, -mouseorginalPosition.Y)
            Location = newPos
        End If
    End Sub

    Private Sub btnNavalTask_Click(sender As Object, e As EventArgs)
        Me.BackgroundImage = Nothing
        txtnotimplemented.Visible = False
        HideChilds()
        Dim frm As New FrmNavalTask
        frm.MdiParent = Me
        frm.Show()
    End Sub

    Private Sub btnPath_Click(sender As Object, e As EventArgs)
        Me.BackgroundImage = Nothing
        txtnotimplemented.Visible = False
        HideChilds()
        Dim frm As New frmAddNavalRoute
        frm.MdiParent = Me
        frm.Show()

    End Sub

    Private Sub btnCreateCarrier_Click(sender As Object, e As EventArgs)
        Me.BackgroundImage = Nothing
        txtnotimplemented.Visible = False
        HideChilds()
        Dim frm As New frmStartOnCarrier
        frm.MdiParent = Me
        frm.Show()
    End Sub

    Private Sub btnAddFormation_Click(sender As Object, e As EventArgs)
        Me.BackgroundImage = Nothing
        PlannerData.VehicleType = "BoatVehicle"
        txtnotimplemented.Visible = False
        HideChilds()
        ' Same one-time attach as for convoys, but with the boat vehicle type set above.
        If (Not _OkMonitor) Then
            _FrmFSXatWarMonitoring.MdiParent = Me
            _FrmFSXatWarMonitoring.Show()
            _FrmFSXatWarMonitoring.Visible = False
            _OkMonitor = True
        End If
        Dim frm As New frmAddConvoy
        frm.MdiParent = Me
        frm.Show()
        _FrmFSXatWarMonitoring.distinctWaypoint = True

    End Sub

    ''' <summary>
    ''' Puts back the background picture that Main clears when it opens a screen.
    ''' </summary>
    Public Sub RestoreMainForm()
        Me.BackgroundImage = pbx_bg
    End Sub

    Private Sub tmrWaitFSXTitleExist_Tick(sender As Object, e As EventArgs)
        ' Polls until the simulator process is running, then looks for its main window by title.
        If (PlannerData.IsSimRunning) Then
            Me.Refresh()
            If (PlannerData.SimClientFoundSmall = "FSX") Then
                ' The window title is chosen from the detected client's short name.
                MainFSXHandle = WindowApi.FindWindow(Nothing, "Microsoft Flight Simulator X")
            Else
                MainFSXHandle = WindowApi.FindWindow(Nothing, "Lockheed Martin® Prepar3D® v2")
            End If

            If (MainFSXHandle <> 0) Then
                ' Searches for a direct child of the main window by class name and caption; the
                ' timer stops only when that child exists, so it keeps polling until the view
                ' window appears.
                PlayerFSXHandle = WindowApi.FindWindowEx(New IntPtr(MainFSXHandle), IntPtr.Zero, "FS98CHILD", "Cockpit virtuel - Vue 00")
                If (PlayerFSXHandle <> IntPtr.Zero) Then
                    tmrWaitFSXTitleExist.Enabled = False
                End If
            End If
        End If
    End Sub

End Class
