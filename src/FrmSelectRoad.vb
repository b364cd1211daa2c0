' Shows an OSM PBF map and lets the user pick a road route with right-clicks, in either an
' automatic or a manual mode. OnLoad reads the map file twice: once into a live router, which
' snaps clicks to roads and computes routes, and once into memory for drawing. It stacks a base
' layer, a route layer and a marker layer. In automatic mode, snapped points go through a genetic
' TSP wrapper and each route is saved as a numbered GPX file under tmp. In manual mode, raw click
' positions are collected and written as GPX on validation. Results travel through the shared
' PlannerData, and ShowMe must show the form before calling DrawMap.
Imports System.Threading
Imports System.Text
Imports System.IO

Imports OsmSharp.Osm.PBF.Streams
Imports OsmSharp.Routing.Osm.Interpreter
Imports OsmSharp.UI.Map.Layers
Imports OsmSharp.UI.Map.Styles.MapCSS
Imports OsmSharp.UI
Imports OsmSharp.Math.Geo
Imports OsmSharp.Math.Geo.Projections
Imports OsmSharp.Routing
Imports OsmSharp.Routing.TSP.Genetic
Imports OsmSharp.Routing.TSP
Imports OsmSharp.Osm.Data.Memory

Public Class FrmSelectRoad


#Region "Attributes"

    ''' <summary>
    ''' Created in OnLoad and left Nothing if loading fails, which ShowMe checks before calling
    ''' DrawMap.
    ''' </summary>
    Dim _router As Router
    ''' <summary>
    ''' Holds only the latest route, because it is cleared before each new route is added.
    ''' </summary>
    Private _layerRoute As LayerRoute
    ''' <summary>
    ''' Markers accumulate here, two per point: a black dot of size 15 under a coloured dot of size
    ''' 7, which shows as a black ring.
    ''' </summary>
    Private _layerPoints As LayerPrimitives

    ''' <summary>
    ''' Manual-mode click coordinates, stored as strings in click order and kept parallel by index
    ''' with _listLon. Both lists are created at the end of OnLoad, so Clear and clicks need a
    ''' successful load.
    ''' </summary>
    Private _listLat As ArrayList
    Private _listLon As ArrayList

    ''' <summary>
    ''' Rebuilt on every WriteGPX call.
    ''' </summary>
    Private sb As StringBuilder
    ''' <summary>
    ''' Counts manual-mode clicks and is reset by Clear; a count above 1 lets the route be
    ''' validated.
    ''' </summary>
    Private nbClick As Integer
    ''' <summary>
    ''' Automatic-mode road points: the first is the start and the rest are end points. DrawMap also
    ''' fills it.
    ''' </summary>
    Private points As List(Of RouterPoint) = New List(Of RouterPoint)

    ''' <summary>
    ''' Compared on each timer tick with ListPlayer.IndexPlayerSelected; the timer stops when they
    ''' match.
    ''' </summary>
    Private lastPlayerIndex As Integer = 3

#End Region

#Region "Constructor"

    Sub New()
        ' set language/culture info for UI controls
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US")

        InitializeComponent()
        ' Only the last extension is removed, so a map named region.osm.pbf gives the title
        ' region.osm.
        Me.Text = Path.GetFileNameWithoutExtension(PlannerData.MapPath)

        '--Not invisible but totally transparent
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        btnQuit.BackColor = Color.Transparent
        btnQuit.FlatAppearance.BorderSize = 0

    End Sub

#End Region

#Region "OnLoad"

    ''' <summary>
    ''' Any failure is reported and the form then closes itself, so the later handlers assume the
    ''' router, layers and lists exist.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Try
            Cursor = Windows.Forms.Cursors.WaitCursor
            ' The base Load runs first, and Refresh lets the form paint before the slow file reads
            ' block the UI thread.
            MyBase.OnLoad(e)

            Me.Refresh()


            ' load the interpreter as a file from file system;
            ' the interpreter can also be loaded from an embedded resource.
            Dim styleStream As Stream = New FileInfo("default.mapcss").OpenRead()
            Dim interpreter As MapCSSInterpreter = New MapCSSInterpreter(styleStream, New MapCSSDictionaryImageSource())
            styleStream.Close()

            ' create the map.
            Dim myMap As OsmSharp.UI.Map.Map = New OsmSharp.UI.Map.Map()
            Me.Refresh()
            ' create router.
            Dim routerStream As Stream = New FileInfo(PlannerData.MapPath).OpenRead()
            ' The router reads the whole PBF stream here; all later Resolve and TSP calls depend
            ' on it.
            _router = Router.CreateLiveFrom(New PBFOsmStreamSource(routerStream), New OsmRoutingInterpreter())
            routerStream.Close()

            ' The PBF file is opened a second time and loaded into memory for drawing. The router
            ' has read its own stream of the same file.
            Dim mapStream As Stream = New FileInfo(PlannerData.MapPath).OpenRead()
            Dim mapData As MemoryDataSource = MemoryDataSource.CreateFromPBFStream(mapStream)
            mapStream.Close()

            ' Layers are added in this order: base map, route, then markers.
            myMap.AddLayer(New LayerOsm(mapData, interpreter, myMap.Projection))

            ''add the route layer
            _layerRoute = New LayerRoute(New WebMercator())
            myMap.AddLayer(_layerRoute)

            '' add markers layer.
            _layerPoints = New LayerPrimitives(New WebMercator())
            myMap.AddLayer(_layerPoints)

            ' Set the map into the control after all data is loaded
            mapControl1.Map = myMap
            mapControl1.MapZoom = 15.0F
            ' PlannerData.RouteStart must already be set before the form loads, or this line
            ' throws and the form closes.
            mapControl1.MapCenter = New GeoCoordinate(PlannerData.RouteStart.Latitude, PlannerData.RouteStart.Longitude)


            '' react on mouse moves.
            AddHandler mapControl1.MapMouseMove, AddressOf mapControl1_MapMouseMove

            ' Growing the form by one pixel raises a resize once the map is in place.
            Me.Size = New System.Drawing.Size(Me.Size.Width + 1, Me.Size.Height + 1)

            Cursor = Windows.Forms.Cursors.Default


            '--Transparent
            Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            radioBtnAuto.BackColor = Color.Transparent
            radioBtnManu.BackColor = Color.Transparent

            ' These lists are only created if every earlier step succeeded.
            _listLat = New ArrayList()
            _listLon = New ArrayList()

        Catch ex As Exception
            MessageBox.Show("Error Form2 OnLoad : " & ex.Message)
            ' Without its map, style, router or layers the form cannot be used: it closes once shown.
            BeginInvoke(New MethodInvoker(AddressOf Close))
        End Try
    End Sub

#End Region

#Region "Mouse Click Management"

    ' handles map clicks.
    Private Sub mapControl1_MapMouseClick(ByVal e As OsmSharp.WinForms.UI.MapControlEventArgs) Handles mapControl1.MapMouseClick

        ' Only right-clicks pick points.
        If (e.MouseEventArgs.Button = MouseButtons.Right) Then

            Try

                If radioBtnAuto.Checked = True Then

                    ' The first resolved point is the start (green, RouteStart). Every later
                    ' click is an end point (red) that overwrites RouteEnd, so the last
                    ' click is the end.
                    If points.Count = 0 Then

                        ' The first lookup uses the router's default search. Each failure widens
                        ' the search by 0.1 and retries with that distance. After roughly fifteen
                        ' retries the distance passes 1.5 and the click is dropped with a message,
                        ' leaving all state unchanged.
                        Dim maxSearchDistance As Single = 0
                        Dim searchPoint = _router.[Resolve](Vehicle.Car, e.Position)
                        While searchPoint Is Nothing
                            maxSearchDistance += 0.1F
                            searchPoint = _router.[Resolve](Vehicle.Car, maxSearchDistance, e.Position)
                            If maxSearchDistance > 1.5F Then
                                MessageBox.Show("This point can't be reach.")
                                Exit Sub
                            End If
                        End While

                        If searchPoint IsNot Nothing Then
                            btnValidate.Enabled = True
                            ' Start marker in green at the snapped road location, not at the raw
                            ' click.
                            _layerPoints.AddPoint(searchPoint.Location, 15.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Black).Value)
                            _layerPoints.AddPoint(searchPoint.Location, 7.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Green).Value)
                            points.Add(searchPoint)
                            ' RouteStart takes the snapped location, so it can differ slightly
                            ' from where the user clicked.
                            PlannerData.RouteStart = New GeoCoordinate(searchPoint.Location.Latitude, searchPoint.Location.Longitude)
                        End If
                    Else

                        ' Same widening search as for the start point.
                        Dim searchPoint = _router.[Resolve](Vehicle.Car, e.Position)
                        Dim maxSearchDistance As Single = 0
                        While searchPoint Is Nothing
                            maxSearchDistance += 0.1F
                            searchPoint = _router.[Resolve](Vehicle.Car, maxSearchDistance, e.Position)
                            If maxSearchDistance > 1.5F Then
                                MessageBox.Show("This point can't be reach.")
                                Exit Sub
                            End If
                        End While

                        If searchPoint IsNot Nothing Then
                            btnValidate.Enabled = True
                            _layerPoints.AddPoint(searchPoint.Location, 15.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Black).Value)
                            _layerPoints.AddPoint(searchPoint.Location, 7.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Red).Value)
                            points.Add(searchPoint)
                            ' Each later click overwrites RouteEnd, so validation uses the most
                            ' recent end point.
                            PlannerData.RouteEnd = New GeoCoordinate(searchPoint.Location.Latitude, searchPoint.Location.Longitude)
                        End If
                    End If

                    ' try to solve the TSP.
                    If (points.Count > 1) Then

                        ' solve the TSP.
                        Dim genetic = New RouterTSPWrapper(Of RouterTSPAEXGenetic)(New RouterTSPAEXGenetic(), _router)
                        ' Once two or more snapped points exist, the genetic TSP solver is asked
                        ' for a route through all of them; this repeats on every new click.
                        Dim route As Route = genetic.CalculateTSP(Vehicle.Car, points.ToArray, 1, False)

                        If route IsNot Nothing Then

                            ' Only the newest route stays drawn.
                            _layerRoute.Clear()

                            ' add the route.
                            _layerRoute.AddRoute(route)

                            ' The file number comes from PlannerData.CountFiles over tmp's
                            ' Column_route*.gpx files. btnValidate_Click recomputes it with the
                            ' flag False and reads the file back by that name, so both calls must
                            ' give the same number.
                            Dim Num As String = PlannerData.CountFiles(System.Windows.Forms.Application.StartupPath & "\tmp", "Column_route*.gpx", True)

                            Dim routeFile As FileInfo = New FileInfo(System.Windows.Forms.Application.StartupPath & "\tmp\Column_route" & Num & ".gpx")
                            Dim writeStream As Stream = routeFile.OpenWrite()
                            route.SaveAsGpx(writeStream)
                            writeStream.Close()

                            ' Each click overwrites this GPX path with the newest route file.
                            PlannerData.WaypointFile = System.Windows.Forms.Application.StartupPath & "\tmp\Column_route" & Num & ".gpx"
                        End If
                    End If
                End If

                ' Manual mode keeps raw click positions without snapping them to roads.
                If radioBtnManu.Checked = True Then

                    nbClick += 1

                    ' The first click is marked green as the start and later clicks fuchsia.
                    ' Validation becomes possible from the second click.
                    If nbClick > 1 Then
                        btnValidate.Enabled = True
                        _layerPoints.AddPoint(e.Position, 15.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Black).Value)
                        _layerPoints.AddPoint(e.Position, 7.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Fuchsia).Value)
                    Else
                        _layerPoints.AddPoint(e.Position, 15.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Black).Value)
                        _layerPoints.AddPoint(e.Position, 7.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Green).Value)
                    End If

                    ' Strings are formatted with the en-US culture set in the constructor.
                    _listLat.Add(e.Position.Latitude.ToString())
                    _listLon.Add(e.Position.Longitude.ToString())

                End If
            Catch ex As Exception
                MessageBox.Show("Error mapControl1_MapMouseClick : " & ex.Message)
            End Try
        End If
    End Sub

#End Region

#Region "WriteGPX"

    ''' <summary>
    ''' Writes GPX 1.1 text: waypoints for the first and last clicks, then one track segment through
    ''' every click. For clicks A, B, C the output is wpt A, wpt C, then trkpt A, B, C. The lists
    ''' must not be empty, or Item(0) throws.
    ''' </summary>
    Private Sub WriteGPX(ByVal fileName As String)

        sb = New StringBuilder()
        sb.Clear()

        sb.AppendLine("<?xml version=""1.0"" encoding=""utf-8""?>")
        sb.AppendLine("<gpx xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" version=""1.1"" xmlns=""http://www.topografix.com/GPX/1/1"">")

        sb.AppendLine("<wpt lat=""" & _listLat.Item(0) & """ lon=""" & _listLon.Item(0) & """/>")
        sb.AppendLine("<wpt lat=""" & _listLat.Item(_listLat.Count - 1) & """ lon=""" & _listLon.Item(_listLat.Count - 1) & """/>")

        sb.AppendLine("<trk>")
        sb.AppendLine("<trkseg>")

        For j As Integer = 0 To _listLat.Count - 1
            sb.AppendLine("<trkpt lat=""" & _listLat.Item(j) & """ lon=""" & _listLon.Item(j) & """/>")
        Next

        sb.AppendLine("</trkseg>")
        sb.AppendLine("</trk>")
        sb.AppendLine("</gpx>")


        ' StreamWriter's default UTF-8 encoding matches the declared XML encoding.
        Dim writer As TextWriter = New StreamWriter(fileName)
        writer.Write(sb.ToString())
        writer.Flush()
        writer.Close()

        ' Records the file as the waypoint source and marks loading as Ended for PlannerData's
        ' readers.
        PlannerData.WaypointFile = fileName
        PlannerData.LoadStatus = "Ended"


    End Sub

#End Region

#Region "btn Valid Click Management"

    ''' <summary>
    ''' The first test passes in automatic mode with two snapped points, the second in manual mode
    ''' with two clicks.
    ''' </summary>
    Private Sub btnValidate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnValidate.Click
        If points.Count > 1 Or nbClick > 1 Then

            Dim Num As String = PlannerData.CountFiles(System.Windows.Forms.Application.StartupPath & "\tmp", "Column_route*.gpx", False)
            PlannerData.Latitudes = Nothing
            ' Stale route data is cleared before either mode fills it again.
            PlannerData.RouteStart = Nothing

            If radioBtnAuto.Checked = True Then
                'Open RoadFile
                PlannerData.ReadGpx(System.Windows.Forms.Application.StartupPath & "\tmp\Column_route" & Num & ".gpx", "")
            Else

                '------------------------------------------------
                'Open MyGpxFile
                PlannerData.RouteStart = New GeoCoordinate(Convert.ToDouble(_listLat.Item(0)), Convert.ToDouble(_listLon.Item(0)))
                ' Start and end are the first and last manual clicks, parsed back from their en-US
                ' strings.
                PlannerData.RouteEnd = New GeoCoordinate(Convert.ToDouble(_listLat.Item(_listLat.Count - 1)), Convert.ToDouble(_listLon.Item(_listLon.Count - 1)))

                'Considere we put at least to point to the gpx file created
                PlannerData.WaypointCount = _listLat.Count
                ' Latitudes is left with one element, the first clicked latitude.
                ReDim PlannerData.Latitudes(0)
                PlannerData.Latitudes(0) = Convert.ToDouble(_listLat.Item(0))

                ' Uses the same numbered path that the automatic mode would read.
                WriteGPX(System.Windows.Forms.Application.StartupPath & "\tmp\Column_route" & Num & ".gpx")

            End If

            ' Disabling first means FormClosing, which asks only while this button is enabled,
            ' closes without a prompt.
            btnValidate.Enabled = False
            Close()
        Else
            MessageBox.Show("You havn't select start and end points for your route...")
        End If

    End Sub

#End Region

#Region "Button Clear Click Management"

    ''' <summary>
    ''' Drops every picked point and drawn route.
    ''' </summary>
    Private Sub buttonReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        Clear()
    End Sub

#End Region

#Region "Clear"

    ''' <summary>
    ''' Resets both modes' state together, because a mode switch also calls this.
    ''' </summary>
    Private Sub Clear()
        nbClick = 0
        _layerRoute.Clear()
        _layerPoints.Clear()
        points.Clear()
        _listLat.Clear()
        _listLon.Clear()
        Me.mapControl1.Refresh()
        btnValidate.Enabled = False
    End Sub

#End Region

#Region "Timer Tick Management"

    ''' <summary>
    ''' The timer is started by DrawMap. While AirplaneLatLon is set, each tick shows the form and
    ''' adds another blue marker. It stops once two consecutive ticks see the same player index. If
    ''' the first tick already sees index 3, it stops at once; if it sees 1, it stores 1 and
    ''' continues.
    ''' </summary>
    Private Sub timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer1.Tick
        If PlannerData.AirplaneLatLon <> Nothing Then

            Me.Show()
            btnValidate.Visible = False
            _layerPoints.AddPoint(PlannerData.AirplaneLatLon, 15.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Black).Value)
            _layerPoints.AddPoint(PlannerData.AirplaneLatLon, 7.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Blue).Value)

            If ListPlayer.IndexPlayerSelected = lastPlayerIndex Then
                PleaseSelectLabel.Visible = True
                timer1.Enabled = False
            Else
                lastPlayerIndex = ListPlayer.IndexPlayerSelected
            End If

        End If
    End Sub

#End Region

#Region "External Call"
    Public Shared Sub ShowMe(ByVal osmLoad As String)
        ' The map is taken first: the constructor names the form after it and OnLoad opens it.
        PlannerData.ReadOsmFile(osmLoad)
        Dim frm = New FrmSelectRoad()
        ' Show runs OnLoad, which creates the router and layers that DrawMap uses, so it must come
        ' before DrawMap. A form whose load failed has no router.
        frm.Show()
        If frm._router IsNot Nothing Then frm.DrawMap()
    End Sub

    ''' <summary>
    ''' Marks RouteStart in green and RouteEnd in red. Both are snapped with the default search
    ''' only, so no widening, and a route is drawn only if both snap. Validation stays hidden in
    ''' this view.
    ''' </summary>
    Public Sub DrawMap()

        btnValidate.Visible = False
        mapControl1.MapCenter = PlannerData.RouteStart

        _layerPoints.AddPoint(mapControl1.MapCenter, 15.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Black).Value)
        _layerPoints.AddPoint(mapControl1.MapCenter, 7.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Green).Value)

        Dim pointCenter As RouterPoint = _router.[Resolve](Vehicle.Car, mapControl1.MapCenter)
        ' A position too far from any road resolves to nothing, and no route is drawn from it.
        If pointCenter IsNot Nothing Then points.Add(pointCenter)

        Dim pointDestination As RouterPoint = _router.[Resolve](Vehicle.Car, PlannerData.RouteEnd)

        If pointCenter IsNot Nothing And pointDestination IsNot Nothing Then
            points.Add(pointDestination)
            _layerPoints.AddPoint(PlannerData.RouteEnd, 15.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Black).Value)
            _layerPoints.AddPoint(PlannerData.RouteEnd, 7.0F, SimpleColor.FromKnownColor(OsmSharp.UI.KnownColor.Red).Value)

            ' try to solve the TSP.
            Dim genetic = New RouterTSPWrapper(Of RouterTSPAEXGenetic)(New RouterTSPAEXGenetic(), _router)
            ' This call omits the numeric argument that the click handler passes.
            Dim route As Route = genetic.CalculateTSP(Vehicle.Car, points.ToArray, False)
            If route IsNot Nothing Then
                _layerRoute.Clear()
                _layerRoute.AddRoute(route)
            End If

        End If

        ' The timer starts whether or not a route was found.
        timer1.Enabled = True

    End Sub
#End Region

#Region "OnClosedEvent"

    ''' <summary>
    ''' The map control and form are disposed before the main form is restored.
    ''' </summary>
    Private Sub FrmSelectRoad_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Me.mapControl1.Dispose()
        Me.Dispose(True)
        Main.RestoreMainForm()
    End Sub

#End Region

#Region "Exit-Quit"

    Private Sub quitbtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The prompt appears only in automatic mode with two or more snapped points and validation
    ''' still enabled; manual-mode clicks never fill points. Choosing No cancels the close.
    ''' </summary>
    Private Sub FrmSelectRoad_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If points.Count > 1 And btnValidate.Enabled = True Then
            Dim dialog As DialogResult = MessageBox.Show("You havn't validate this Route. Do you want really to quit", "Confirm Quit", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If (dialog = System.Windows.Forms.DialogResult.Yes) Then
                e.Cancel = False
            Else
                e.Cancel = True
            End If
        End If


    End Sub

#End Region

#Region "Mouse move"

    ''' <summary>
    ''' Coordinates appear in the en-US format.
    ''' </summary>
    Private Sub mapControl1_MapMouseMove(ByVal e As OsmSharp.WinForms.UI.MapControlEventArgs) Handles mapControl1.MapMouseMove

        labelCoord.Text = "Lat/Lon : " & e.Position.Latitude.ToString & "/" & e.Position.Longitude.ToString

    End Sub

#End Region

#Region "RadioButton Management"

    ''' <summary>
    ''' Every click on a mode button, even the one already selected, first clears all picks.
    ''' </summary>
    Private Sub radioBtnAuto_Click(sender As Object, e As EventArgs) Handles radioBtnAuto.Click
        Clear()
        If radioBtnAuto.Checked = True Then
            radioBtnManu.Checked = False
        Else
            radioBtnManu.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' Same as the automatic button: switching mode discards all current points and routes.
    ''' </summary>
    Private Sub radioBtnManu_Click(sender As Object, e As EventArgs) Handles radioBtnManu.Click
        Clear()
        If radioBtnManu.Checked = True Then
            radioBtnAuto.Checked = False
        Else
            radioBtnAuto.Checked = False
        End If
    End Sub

#End Region

End Class
