' Lets the user pick a ground map, set a route's start and end points, and save the route as a GPX
' file. The chosen map path is kept in config.ini and in the shared PlannerData, which also gets
' Region and MiddleMap from an .ini file next to the map. A start point can come from a geocoding
' search, a right-click on a search result, or the first point of an imported GPX track. Creating
' a route clears RouteEnd, starts timer1 and opens FrmSelectRoad, and timer1 then polls
' PlannerData until a finished route can be shown as the single itinerary row. Saving copies
' PlannerData.WaypointFile to the chosen path.
Imports System.IO
Imports System.Net
Imports System.Text


Public Partial Class frmAddRoute

    ''' <summary>
    ''' The start chosen from the results menu goes in _latitude/_longitude and the target in
    ''' _latitudeEnd/_longitudeEnd. Both menu handlers rebuild the row from all four, so setting a
    ''' target keeps an earlier start and the other way round.
    ''' </summary>
    Private _latitude As String = ""
    Private _longitude As String = ""
    Private _latitudeEnd As String = ""
    Private _longitudeEnd As String = ""
    Private str As String = ""
    Private ini As New StringBuilder()
    Private strGPX As New StringBuilder
    ''' <summary>
    ''' Settings file next to the executable. Its GroundMap/LastMap key remembers the last map
    ''' between sessions and is read back at load.
    ''' </summary>
    Dim config As New IniFile(Application.StartupPath & "\config.ini")

    Public Sub New()
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US")

        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        Me.InitializeComponent()
    End Sub

#Region "just open form "

    Private Sub frmAddRoute_Load(ByVal sender As Object, ByVal e As EventArgs)
        'transparent table
        Me.listViewItinerary.View = View.Details
        Me.listViewItinerary.GridLines = True
        Me.listViewItinerary.FullRowSelect = True

        ' The five columns are start latitude, start longitude, end latitude, end longitude and
        ' point count. The other handlers index SubItems in this order.
        Me.listViewItinerary.Columns.Add("Start Lat", 125)
        Me.listViewItinerary.Columns.Add("Start Long", 125)
        Me.listViewItinerary.Columns.Add("End Lat", 125)
        Me.listViewItinerary.Columns.Add("End Long", 125)
        Me.listViewItinerary.Columns.Add("Nbr Waypoints", 110)
        Me.listViewItinerary.DoubleClickActivation = True
        Me.listViewItinerary.AssignTextBoxType(-1, 0)
        Me.listViewItinerary.AssignTextBoxType(-1, 1)
        Me.listViewItinerary.AssignTextBoxType(-1, 2)
        Me.listViewItinerary.AssignTextBoxType(-1, 3)
        Me.listViewItinerary.AssignTextBoxType(-1, 4)
        ' One empty row gives the editable list a line to fill. btnItiCreate_Click reads it as
        ' Items(0) and refuses to go on while it holds only its blank main item.
        Me.listViewItinerary.Items.Add("")

        'listview result location 
        listViewLocation.View = View.Details
        listViewLocation.GridLines = True
        listViewLocation.FullRowSelect = True
        Me.listViewLocation.Columns.Add("Result", 300)
        Me.listViewLocation.Columns.Add("Latitude", 90)
        Me.listViewLocation.Columns.Add("Longitude", 90)

        btnSaveRoute.Enabled = False
        ' The remembered path becomes the current map, so a returning user need not pick it again.
        textBox6.Text = config.GetValue("GroundMap", "LastMap").ToString

    End Sub
#End Region

#Region "Button Option Click "
    Private Sub btnItiCreate_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If File.Exists(textBox6.Text) Then
                If listViewItinerary.Items.Count > 0 Then
                    ' A row with only its main item (Count = 1) has no longitude column yet, so
                    ' reading SubItems(1) would fail.
                    If listViewItinerary.Items(0).SubItems.Count = 1 Then
                        MessageBox.Show("You must select a start point before to load map", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If
                    If listViewItinerary.Items(0).SubItems(0).Text = "" Or listViewItinerary.Items(0).SubItems(1).Text = "" Then
                        MessageBox.Show("You must select a start point before to load map", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If
                Else
                    MessageBox.Show("You must select a start point before to load map", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
                ' Enabling save also makes FormClosing ask for confirmation until the route is
                ' saved or deleted.
                btnSaveRoute.Enabled = True
                PlannerData.MapPath = textBox6.Text

                PlannerData.RouteStart = New OsmSharp.Math.Geo.GeoCoordinate(Convert.ToDouble(listViewItinerary.Items(0).SubItems(0).Text), Convert.ToDouble(listViewItinerary.Items(0).SubItems(1).Text))
                Me.Cursor = Cursors.WaitCursor

                PlannerData.CntrIntercntry = str
                ' Clearing RouteEnd means the timer cannot fill the row from an earlier route's
                ' end point. The Tick waits until RouteEnd is set again.
                PlannerData.RouteEnd = Nothing
                Me.toolStripLabel1.Text = "Opening map. Please wait..."
                Me.Refresh()
                timer1.Enabled = True

                Dim f As New FrmSelectRoad()
                f.MdiParent = Me.ParentForm
                f.Show()

                ' Show does not block, so this runs right after the form appears and only restores
                ' the cursor and status text. The itinerary row is filled later by timer1.
                If f.Visible Then
                    Me.toolStripLabel1.Text = ""
                    Me.Refresh()
                    Me.Cursor = Cursors.Default
                End If

            Else
                MessageBox.Show("You must select a map before.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show("Error btnItiCreate_Click : " + ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Clears the row and both route ends, so timer1's check cannot pass on stale points. Disabling
    ''' save removes the unsaved-route prompt on close.
    ''' </summary>
    Private Sub btnItiDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
        btnSaveRoute.Enabled = False
        listViewItinerary.Items.Clear()
        PlannerData.RouteStart = Nothing
        PlannerData.RouteEnd = Nothing
    End Sub

    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As EventArgs)
        btnSaveRoute.Enabled = True

        OfdItinerary.FileName = ""
        OfdItinerary.InitialDirectory = Application.StartupPath & "\Routes\Ground"
        OfdItinerary.Filter = "GPX files (*.gpx)|*.gpx"
        Dim dlgResult As DialogResult = OfdItinerary.ShowDialog()

        If dlgResult = Windows.Forms.DialogResult.OK Then
            listViewItinerary.Items.Clear()
            PlannerData.ResetWaypoints()
            If Path.GetExtension(OfdItinerary.FileName).ToLower() = ".gpx" Then
                PlannerData.ReadGpx(OfdItinerary.FileName, "")
                ' Waypoints are reset before reading. If ReadGpx leaves Latitudes as Nothing, the
                ' import stops without setting either route end or starting the timer.
                If PlannerData.Latitudes Is Nothing Then Return
                ' The start and end points are the first and last track points. For example, a
                ' 120-point track gives a lastIndex of 119.
                Dim lastIndex As Integer = PlannerData.Latitudes.Length - 1

                PlannerData.RouteStart = New OsmSharp.Math.Geo.GeoCoordinate(PlannerData.Latitudes(0), PlannerData.Longitudes(0))
                PlannerData.RouteEnd = New OsmSharp.Math.Geo.GeoCoordinate(PlannerData.Latitudes(lastIndex), PlannerData.Longitudes(lastIndex))
                timer1.Enabled = True
                ' btnSaveRoute_Click later copies this file, so saving an imported route writes a
                ' copy of the imported GPX.
                PlannerData.WaypointFile = OfdItinerary.FileName
            End If
        End If

    End Sub
#End Region

#Region "timer "
    ''' <summary>
    ''' Polls the shared PlannerData on each tick. Once a route has been created or imported,
    ''' nothing else in this form fills the itinerary row.
    ''' </summary>
    Private Sub timer1_Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' Every condition must hold at once. LoadStatus is then reset and the timer stops, so the
        ' row is built once per finished route.
        If PlannerData.RouteStart <> Nothing And PlannerData.RouteEnd <> Nothing And Not PlannerData.Latitudes Is Nothing And PlannerData.LoadStatus = "Ended" Then
            listViewItinerary.Items.Clear()

            ' If WaypointCount is 0, it is taken from the track's point count.
            If PlannerData.WaypointCount = 0 Then
                ' For a 120-point track this sets 119, so the row below shows 120.
                PlannerData.WaypointCount = PlannerData.Latitudes.Length - 1
            End If

            ' The second argument is an image index. The coordinates are formatted with the en-US
            ' culture set in the constructor.
            Dim sourceIti As ListViewItem = New ListViewItem(PlannerData.RouteStart.Latitude.ToString, 0)
            sourceIti.SubItems.Add(PlannerData.RouteStart.Longitude.ToString)
            sourceIti.SubItems.Add(PlannerData.RouteEnd.Latitude.ToString)
            sourceIti.SubItems.Add(PlannerData.RouteEnd.Longitude.ToString)
            ' The count shown is WaypointCount + 1, the number of track points.
            sourceIti.SubItems.Add((PlannerData.WaypointCount + 1).ToString)
            listViewItinerary.Items.Add(sourceIti)
            toolStripLabel1.Text = ""
            Me.Refresh()
            PlannerData.LoadStatus = ""
            timer1.Enabled = False

        End If
    End Sub
#End Region

#Region "Option Map"
    ''' <summary>
    ''' The dialog offers .pbf and .osm files. Whichever path ends up stored also goes to
    ''' PlannerData.MapPath, so route creation uses it.
    ''' </summary>
    Private Sub buttonSelectFile_Click(ByVal sender As Object, ByVal e As EventArgs)
        OfdItinerary.FileName = ""
        OfdItinerary.InitialDirectory = Application.StartupPath
        OfdItinerary.Filter = "PBF files|*.pbf|OSM files|*.osm"
        Dim dlgResult As DialogResult = OfdItinerary.ShowDialog()

        If dlgResult = Windows.Forms.DialogResult.OK Then
            Dim selectedFile As String = OfdItinerary.FileName
            Dim extension As String = Path.GetExtension(selectedFile)

            ' An .osm map, in any case, is converted and stored by ConvertOsmToPbf; any other file
            ' is stored as chosen.
            If extension.ToLower() = ".osm" Then
                ConvertOsmToPbf(selectedFile)
            Else
                textBox6.Text = OfdItinerary.FileName
                PlannerData.MapPath = OfdItinerary.FileName
                config.WriteValue("GroundMap", "LastMap", textBox6.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts an .osm map into a .pbf with the same name in the same folder by running osmconvert
    ''' through cmd.exe from the application folder. The XML is first lowercased and its type tags
    ''' renamed to highway tags. This changed copy, not the user's file, is what osmconvert reads.
    ''' </summary>
    Private Sub ConvertOsmToPbf(ByVal pathOsm As String)
        'Get name
        Dim FileName As String = Path.GetFileNameWithoutExtension(pathOsm)
        'Get extension
        Dim extension As String = Path.GetExtension(pathOsm)
        Dim osmFolder As String = Path.GetDirectoryName(pathOsm)

        toolStripLabel1.Text = "Convert OSM to PBF..."
        ' Refresh paints the status now, because the UI thread stays blocked until the conversion
        ' finishes.
        Me.Refresh()

        'Read the content of the osm file
        Dim text As String = File.ReadAllText(pathOsm)
        'change to lower case
        text = text.ToLower()
        'replace k='type' by k='highway'
        text = text.Replace("tag k='type'", "tag k='highway'")
        ' osmconvert runs with the application folder as its working directory, so the relative
        ' argument tempo.osm finds this file. A second conversion overwrites it.
        File.WriteAllText(Application.StartupPath + "\tempo.osm", text)
        ' Start the child process.
        Dim p As New ProcessStartInfo("cmd.exe")
        Dim convertProcess As Process

        'Convert the map in pbf with osmcovert
        Dim arguments As String = "/c osmconvert.exe tempo.osm --out-pbf >" + """" & osmFolder & "\" + FileName + ".pbf" + """"
        p.Arguments = arguments
        p.WorkingDirectory = Application.StartupPath
        p.WindowStyle = ProcessWindowStyle.Hidden
        p.CreateNoWindow = True

        convertProcess = Process.Start(p)

        Try
            convertProcess.WaitForExit()
            Dim exitCode As Integer = convertProcess.ExitCode

            ' A nonzero exit code shows a message, and the .pbf path is not stored.
            If exitCode <> 0 Then
                ' The temporary copy is deleted on this failure path as well as after success.
                File.Delete(Application.StartupPath & "\tempo.osm")
                toolStripLabel1.Text = ""
                MessageBox.Show("Error during conversion in pbf file")
                Return
            End If

        Finally
            If convertProcess IsNot Nothing Then
                convertProcess.Dispose()
            End If
        End Try

        'Delete the temporary file
        File.Delete(Application.StartupPath & "\tempo.osm")
        toolStripLabel1.Text = "File succesfully converted to PBF"
        Me.Refresh()

        ' The stored path is rebuilt from the source folder and name, the same file the redirect
        ' wrote.
        textBox6.Text = osmFolder & "\" & FileName & ".pbf"
        PlannerData.MapPath = textBox6.Text
        config.WriteValue("GroundMap", "LastMap", textBox6.Text)

    End Sub


    ''' <summary>
    ''' A map is required because Region, loaded from the map's .ini, is added to the search query.
    ''' </summary>
    Private Sub btnFindLoc_Click(ByVal sender As Object, ByVal e As EventArgs)
        If textBox6.Text <> "" Then
            LoadLocation()
        Else
            MessageBox.Show("You must select a map before.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Sends the typed text plus PlannerData.Region to the geocoding service and fills
    ''' listViewLocation with each returned address and its coordinates. The first result becomes
    ''' the start point. DataSet.ReadXml turns the nested XML into related tables linked by
    ''' generated result_id and geometry_id columns, which is why each location takes two Select
    ''' lookups.
    ''' </summary>
    Private Sub LoadLocation()

        Try
            listViewLocation.Items.Clear()
            ' Only the typed location is URL-encoded. Region is added as is after a comma to
            ' narrow the search to the map's country.
            Dim Url As String = "http://maps.google.com/maps/api/geocode/xml?address=" & WebUtility.UrlEncode(Me.txtLocation.Text) & "," & PlannerData.Region & "&sensor=false"

            Dim Req As WebRequest = WebRequest.Create(Url)
            'Read the response
            Using Resp As WebResponse = Req.GetResponse()

                Using sr As New StreamReader(Resp.GetResponseStream(), System.Text.Encoding.UTF8)

                    'DataSet that will save information from XML response
                    Dim set_Address As New DataSet()

                    'Read xml response
                    set_Address.ReadXml(sr)
                    ' A response with no matches has no result table, so the list just stays
                    ' empty.
                    If set_Address.Tables("result") IsNot Nothing Then

                        'foreach in every result in the XML response (every address)
                        For Each r As DataRow In set_Address.Tables("result").Rows

                            'Obtain location (one object per address)
                            Dim id As String = set_Address.Tables("geometry").[Select]("result_id = " + r("result_id").ToString())(0)("geometry_id").ToString()
                            ' Each result has one geometry and each geometry one location, so the
                            ' first row of each Select is the match. If a lookup returned no rows,
                            ' indexing (0) would throw into the catch.
                            Dim loc As DataRow = set_Address.Tables("location").[Select]("geometry_id = " + id)(0)

                            'Create the ListViewItem that will be added to listview
                            Dim Result(2) As String
                            Result(0) = r("formatted_address").ToString()
                            Result(1) = loc("lat").ToString()
                            Result(2) = loc("lng").ToString()

                            Dim Lvitem As New ListViewItem(Result)
                            'Add the new Item to ListView
                            Me.listViewLocation.Items.Add(Lvitem)
                            ' Only the first match, the best one, becomes the start point.
                            If Me.listViewLocation.Items.Count > 1 Then Continue For
                            'add also to listItineray
                            listViewItinerary.Items.Clear()
                            ' This row holds only the start latitude and longitude, which is
                            ' enough for btnItiCreate_Click's start check.
                            Dim sourceIti As ListViewItem = New ListViewItem(loc("lat").ToString(), 0)
                            sourceIti.SubItems.Add(loc("lng").ToString())
                            listViewItinerary.Items.Add(sourceIti)
                            PlannerData.RouteStart = New OsmSharp.Math.Geo.GeoCoordinate(Convert.ToDouble(loc("lat").ToString()), Convert.ToDouble(loc("lng").ToString()))

                        Next
                    End If
                End Using
            End Using

        Catch ex As Exception
            MessageBox.Show("Error:  " & ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' The menu opens only when the right-click lands on a result, since both menu handlers read
    ''' SelectedItems(0).
    ''' </summary>
    Private Sub listViewLocation_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            If listViewLocation.GetItemAt(e.X, e.Y) IsNot Nothing Then
                contextMenuStrip1.Show(listViewLocation, e.Location)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes the chosen result the start. The row is rebuilt with any target picked earlier, and
    ''' RouteStart is parsed from the result's text.
    ''' </summary>
    Private Sub defineAsSourceToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        listViewItinerary.Items.Clear()
        _latitude = listViewLocation.SelectedItems(0).SubItems(1).Text
        _longitude = listViewLocation.SelectedItems(0).SubItems(2).Text

        Dim sourcelocation As New ListViewItem(_latitude, 0)
        sourcelocation.SubItems.Add(_longitude)
        sourcelocation.SubItems.Add(_latitudeEnd)
        sourcelocation.SubItems.Add(_longitudeEnd)
        listViewItinerary.Items.Add(sourcelocation)
        txtLocation.Text = ""
        listViewLocation.Items.Clear()
        PlannerData.RouteStart = New OsmSharp.Math.Geo.GeoCoordinate(Convert.ToDouble(_latitude), Convert.ToDouble(_longitude))
    End Sub

    ''' <summary>
    ''' Records the target only in the row and the end fields. RouteEnd is left as it is, and
    ''' btnItiCreate_Click clears it before a route is built.
    ''' </summary>
    Private Sub defineAsTargetToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        listViewItinerary.Items.Clear()

        _latitudeEnd = listViewLocation.SelectedItems(0).SubItems(1).Text
        _longitudeEnd = listViewLocation.SelectedItems(0).SubItems(2).Text

        Dim sourcelocation As New ListViewItem(_latitude, 0)
        sourcelocation.SubItems.Add(_longitude)
        sourcelocation.SubItems.Add(_latitudeEnd)
        sourcelocation.SubItems.Add(_longitudeEnd)
        listViewItinerary.Items.Add(sourcelocation)
        txtLocation.Text = ""
        listViewLocation.Items.Clear()
    End Sub

    ''' <summary>
    ''' Enter runs the same search as the Find button. Without a map, the typed text is cleared
    ''' after the warning.
    ''' </summary>
    Private Sub txtLocation_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If textBox6.Text <> "" Then
            If (e.KeyCode = Keys.Enter) OrElse (e.KeyCode = Keys.Enter) Then
                LoadLocation()
            End If
        Else
            MessageBox.Show("You must select  a map before.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtLocation.Text = ""
        End If
    End Sub

    Private Sub textBox6_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The map's ".pbf" extension, in any case, becomes ".ini". For example, C:\maps\paris.pbf
        ' becomes C:\maps\paris.ini.
        Dim iniMap As String = textBox6.Text
        If iniMap.ToLower().EndsWith(".pbf") Then iniMap = iniMap.Substring(0, iniMap.Length - 4) & ".ini"
        ' Region and MiddleMap come from the General section of that .ini, and the MiddleMap
        ' coordinates are parsed as en-US numbers. A missing .ini only shows an error and leaves
        ' the earlier values in PlannerData.
        Dim ini As New IniFile(iniMap)
        If File.Exists(iniMap) Then
            PlannerData.Region = ini.GetValue("General", "Country").ToString()
            PlannerData.MiddleMap = New OsmSharp.Math.Geo.GeoCoordinate(Convert.ToDouble(ini.GetValue("General", "MiddleMapLat")), Convert.ToDouble(ini.GetValue("General", "MiddleMapLon")))
        Else
            MessageBox.Show("Unable to find " + iniMap, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub
#End Region

#Region "button option bottom "
    ''' <summary>
    ''' Runs after any close, whether from Quit, Save or the window's close box, and returns control
    ''' to the main form.
    ''' </summary>
    Private Sub frmAddRoute_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Me.Dispose(True)
        Main.RestoreMainForm()
    End Sub

    Private Sub btnSaveRoute_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' A route must have at least two points, which means WaypointCount must be 1 or more.
        If PlannerData.WaypointCount + 1 >= 2 Then

            Dim sfd As New SaveFileDialog()
            sfd.InitialDirectory = Application.StartupPath & "\Routes\Ground"

            sfd.FileName = ""

            sfd.Filter = "gpx files (*.gpx)|*.gpx"


            Dim dr As DialogResult = sfd.ShowDialog()

            If dr = Windows.Forms.DialogResult.OK Then
                If Path.GetExtension(sfd.FileName).ToLower() = ".gpx" Then
                    ' The GPX at WaypointFile is copied as is. Overwriting is allowed because the
                    ' save dialog already asks before replacing an existing file.
                    File.Copy(PlannerData.WaypointFile, sfd.FileName, True)
                End If
                ' Disabling save before Close stops FormClosing from asking about an unsaved
                ' route.
                btnSaveRoute.Enabled = False

                Me.Close()

            End If

        Else
            MessageBox.Show("You must have route before to save a route !", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' An enabled save button marks a created or imported route that is not yet saved. Answering No
    ''' cancels the close and brings this form back to the front.
    ''' </summary>
    Private Sub frmAddRoute_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If btnSaveRoute.Enabled Then
            Dim result As DialogResult = MessageBox.Show("You havn't save this route. Do you really want to quit ?", "Confirm Quit", MessageBoxButtons.YesNo)
            If result = Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
            Else
                e.Cancel = True
                Me.Activate()
            End If
        End If
    End Sub

    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Close goes through FormClosing, so an unsaved route still triggers the prompt.
        Me.Close()
    End Sub
#End Region

End Class
