' Builds a boat route on an OpenStreetMap map, either from right clicks or from an imported GPX
' file, and saves it as GPX. Each right click adds a marker and appends the clicked point, plus
' points stepped every waypointDistance km toward it from the previous point, to two ';'-separated
' coordinate strings; lastPoint carries the previous point between clicks. Import fills the same
' strings and start/end fields, so Save handles both paths alike. SaveGpx parses the strings into
' PlannerData's arrays and writes start and end waypoints plus a track of every point. The Save
' button's enabled state doubles as the unsaved-changes flag checked on closing.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Imports System.IO
Imports System.Text
Imports System.Threading

Imports CoordinatesTools

Imports OsmSharp.Math.Geo

Partial Public Class frmAddNavalRoute
  ''' <summary>
  ''' Last point appended to the path strings, or Nothing before a path starts; the next right click
  ''' measures from it and steps toward the new point.
  ''' </summary>
  Private lastPoint As GeoCoordinate
  Private gpxBuilder As StringBuilder
  ''' <summary>
  ''' Counts clicked waypoints, not path points; after an import it holds the last index of the
  ''' file's points. Save needs it to be 2 or more.
  ''' </summary>
  Private waypointCount As Integer
  Private overlay As GMapOverlay
  Private currentMarker As GMapMarker
  Private markerType As GMarkerGoogleType
  Private isDragging As Boolean
  ''' <summary>
  ''' Start and end as text, taken from the first and latest click or from the imported file;
  ''' SaveGpx writes them as the two wpt elements.
  ''' </summary>
  Private startLat As String = ""
  Private startLon As String = ""
  Private endLat As String = ""
  Private endLon As String = ""
  ''' <summary>
  ''' Spacing in kilometres between generated path points. A valid txtdist value replaces it on each
  ''' right click; when txtdist is empty it keeps its last value.
  ''' </summary>
  Private waypointDistance As Double = 16
  ''' <summary>
  ''' Path coordinates as text, each followed by ';', in path order: clicked points with the stepped
  ''' points between them.
  ''' </summary>
  Private latitudes As StringBuilder = New StringBuilder()
  Private longitudes As StringBuilder = New StringBuilder()

#Region "Function for boat"
#Region "IntialisationType"
  Sub New()
    ' Double.ToString and Double.Parse follow the thread culture, so fixing en-US keeps '.' as the
    ' decimal mark in the ';' lists and in the GPX attributes.
    Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
    Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US")
    Me.InitializeComponent()
  End Sub

  Private Sub frmAddNavalRoute_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    listViewEx2.View = View.Details
    listViewEx2.GridLines = True
    listViewEx2.FullRowSelect = True
    listViewEx2.Columns.Add("Start Lat", 125)
    listViewEx2.Columns.Add("Start Long", 125)
    listViewEx2.Columns.Add("End Lat", 125)
    listViewEx2.Columns.Add("End Long", 125)
    listViewEx2.Columns.Add("Nbr Waypoints", 110)
    listViewEx2.DoubleClickActivation = True
    listViewEx2.AssignTextBoxType(-1, 0)
    listViewEx2.AssignTextBoxType(-1, 1)
    listViewEx2.AssignTextBoxType(-1, 2)
    listViewEx2.AssignTextBoxType(-1, 3)
    ' A blank row shows until a point is placed; each later update clears the list and adds a
    ' single row.
    listViewEx2.Items.Add("")
    ' Keeps the coordinate label 300 px in from the map's right edge; Resize repeats this.
    lablatlon.Location = New System.Drawing.Point(gMapControl1.Width - 300, 10)
    lablatlon.BackColor = Color.Transparent
    gMapControl1.ShowCenter = False
    AddHandler gMapControl1.OnMarkerClick, AddressOf gMapControl1_OnMarkerClick
  End Sub

  Private Sub btnItiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItiDelete.Click
    ' Resets every piece of path state together; with lastPoint Nothing and the count at 0, the
    ' next right click starts a fresh path with a green start marker.
    waypointCount = 0
    overlay.Clear()
    btnSaveRoute.Enabled = False
    listViewEx2.Items.Clear()
    latitudes.Clear()
    longitudes.Clear()
    startLat = Nothing
    startLon = Nothing
    endLat = Nothing
    endLon = Nothing
    lastPoint = Nothing
  End Sub

#End Region
#Region "Menu and Buttons Procedures"
  Private Sub btnImpRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpRoute.Click
    btnSaveRoute.Enabled = True
    openFileDialog1.FileName = ""
    openFileDialog1.InitialDirectory = Application.StartupPath + "\Routes\Boat"
    openFileDialog1.Filter = "GPX files (*.gpx)|*.gpx"
    Dim result As System.Windows.Forms.DialogResult = openFileDialog1.ShowDialog()


    If result = System.Windows.Forms.DialogResult.OK Then

      PlannerData.ResetWaypoints()
      PlannerData.ReadGpx(openFileDialog1.FileName, "")
      ' Nothing here means no points were read, so the current markers and path stay as they are.
      If PlannerData.Latitudes Is Nothing Then Return
      listViewEx2.Items.Clear()
      overlay.Markers.Clear()

      ' Holds the last index, not the point count: a file with 5 points gives 4, used both as the
      ' end index and in the count column.
      waypointCount = PlannerData.Latitudes.Length - 1
      Dim lvi As New System.Windows.Forms.ListViewItem(PlannerData.Latitudes(0).ToString(), 0)

      lvi.SubItems.Add(PlannerData.Longitudes(0).ToString())
      lvi.SubItems.Add(PlannerData.Latitudes(waypointCount).ToString())
      lvi.SubItems.Add(PlannerData.Longitudes(waypointCount).ToString())
      lvi.SubItems.Add(waypointCount.ToString())

      listViewEx2.Items.Add(lvi)
      ' Save writes the imported path from these, as it does a clicked one.
      startLat = lvi.SubItems(0).Text
      startLon = lvi.SubItems(1).Text
      endLat = lvi.SubItems(2).Text
      endLon = lvi.SubItems(3).Text
      latitudes.Clear()
      longitudes.Clear()

      Dim markerPosition As PointLatLng
      For pointIndex As Integer = 0 To waypointCount Step 1
        markerPosition = New PointLatLng(PlannerData.Latitudes(pointIndex), PlannerData.Longitudes(pointIndex))
        latitudes.Append(PlannerData.Latitudes(pointIndex).ToString() & ";")
        longitudes.Append(PlannerData.Longitudes(pointIndex).ToString() & ";")
        ' The first point gets a green dot, the last a red pushpin and the rest blue dots.
        If pointIndex = 0 Then
          markerType = GMarkerGoogleType.green_dot
        ElseIf pointIndex = waypointCount Then
          markerType = GMarkerGoogleType.red_pushpin
        Else
          markerType = GMarkerGoogleType.blue_dot
        End If
        Dim marker As GMarkerGoogle = New GMarkerGoogle(markerPosition, markerType)
        overlay.Markers.Add(marker)
      Next
      ' A click after the import continues from the path's last point.
      lastPoint = New GeoCoordinate(PlannerData.Latitudes(waypointCount), PlannerData.Longitudes(waypointCount))
    End If
  End Sub


  Private Sub timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer1.Tick
    ' Acts once LoadStatus reports "Ended". It then clears the status and stops itself, so the
    ' list is rebuilt only once per finished route.
    If PlannerData.RouteStart <> Nothing And PlannerData.RouteEnd <> Nothing And PlannerData.Latitudes IsNot Nothing And PlannerData.LoadStatus = "Ended" Then
      listViewEx2.Items.Clear()
      Dim lvi As New System.Windows.Forms.ListViewItem(PlannerData.RouteStart.Latitude.ToString(), 0)
      lvi.SubItems.Add(PlannerData.RouteStart.Longitude.ToString())
      lvi.SubItems.Add(PlannerData.RouteEnd.Latitude.ToString())
      lvi.SubItems.Add(PlannerData.RouteEnd.Longitude.ToString())
      ' This row's count column is the number of points, where import uses the last index and
      ' clicks use the click count.
      lvi.SubItems.Add(PlannerData.Latitudes.Length.ToString())
      listViewEx2.Items.Add(lvi)
      Refresh()
      PlannerData.WaypointCount = PlannerData.Latitudes.Length
      PlannerData.LoadStatus = ""
      timer1.Enabled = False
    End If
  End Sub


  Private Sub frmAddNavalRoute_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    ' Disposes the form and then hands control back through Main.RestoreMainForm.
    Dispose(True)
    Main.RestoreMainForm()
  End Sub

  Private Sub btnSaveRoute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveRoute.Click
    ' Two clicks give 2; an imported file needs at least 3 points to reach 2.
    If waypointCount >= 2 Then ' Boat route started at 2 waypoints
      Dim sfd As New SaveFileDialog
      sfd.InitialDirectory = Application.StartupPath + "\Routes\Boat"
      sfd.FileName = ""
      sfd.Filter = "gpx files (*.gpx)|*.gpx"
      If sfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
        SaveGpx(sfd.FileName)
        ' Disabling Save before Close stops FormClosing from asking about an unsaved route that
        ' was just written.
        btnSaveRoute.Enabled = False
        Me.Close()
      End If ' End Showdialog savefiledialog
    Else
      MessageBox.Show("You must have route before to save a route !", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End If
  End Sub

  Private Sub frmAddNavalRoute_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    ' An enabled Save button means a route was drawn or imported and not yet saved; answering No
    ' cancels the close and brings the form forward again.
    If btnSaveRoute.Enabled Then
      If MessageBox.Show("You havn't save this route. Do you really want to quit ?", "Confirm Quit", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
        e.Cancel = False
      Else
        e.Cancel = True
        Activate()
      End If
    End If
  End Sub


  Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
    Me.Close()
  End Sub

#End Region
#Region "GMap Control Function for boat"
  Private Sub gMapControl1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gMapControl1.Load
    ' Tiles come from the server only, with no local cache.
    gMapControl1.Manager.Mode = AccessMode.ServerOnly

    ' Centres the map by a place-name lookup; zoom 2 then shows most of the world.
    gMapControl1.SetPositionByKeywords("Libya")

    gMapControl1.MapProvider = GMap.NET.MapProviders.GMapProviders.OpenStreetMap
    gMapControl1.MapProvider.Copyright = ""
    gMapControl1.MinZoom = 2
    gMapControl1.MaxZoom = 17
    gMapControl1.Zoom = 2

    ' Every other handler that touches overlay relies on it being created here.
    overlay = New GMap.NET.WindowsForms.GMapOverlay("OverlayOne")
    gMapControl1.Overlays.Add(overlay)

    gMapControl1.ShowCenter = False

  End Sub

  ''' <summary>
  ''' Recursive: each call adds one point waypointDistance km along the bearing from fromPoint to
  ''' toPoint, then recurses from that point while the rest of the gap is still longer than the
  ''' spacing.
  ''' </summary>
  Private Sub AddIntermediatePoints(ByVal fromPoint As GeoCoordinate, ByVal toPoint As GeoCoordinate)
    Dim azi1 As Double = PlannerData.Azimuth(fromPoint.Latitude, fromPoint.Longitude, toPoint.Latitude, toPoint.Longitude)
    ' waypointDistance is in km, as the DistanceKm comparison below shows, so it is multiplied by
    ' 1000 to give metres.
    Dim p2 As GlobalCoordinates = PlannerData.DestinationPoint(fromPoint.Latitude, fromPoint.Longitude, azi1, waypointDistance * 1000)
    lastPoint = New GeoCoordinate(p2.Latitude.Degrees, p2.Longitude.Degrees)
    latitudes.Append(String.Concat(p2.Latitude, ";"))
    longitudes.Append(String.Concat(p2.Longitude, ";"))
    ' With 16 km spacing and a 40 km gap, points go in at 16 and 32 km; 8 km then remains, so
    ' recursion stops and the caller appends the clicked point at 40.
    If PlannerData.DistanceKm(lastPoint, toPoint) > waypointDistance Then
      AddIntermediatePoints(lastPoint, toPoint)
    End If
  End Sub

  Private Sub gMapControl1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gMapControl1.MouseDown
    If e.Button = MouseButtons.Right Then ' create new waypoint
      ' A bad spacing value returns before anything is counted, marked or appended.
      If txtdist.Text <> "" Then
        Dim spacing As Double
        If Not Double.TryParse(txtdist.Text, spacing) OrElse spacing <= 0 Then
          MessageBox.Show("The distance between 2 waypoints must be a number above 0.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
          Return
        End If
        waypointDistance = spacing
      End If
      ' Save becomes available from the second click on, since a route needs a start and an end.
      waypointCount = waypointCount + 1
      If waypointCount > 1 Then
        btnSaveRoute.Enabled = True
      End If
      If waypointCount = 1 Then
        markerType = GMarkerGoogleType.green_dot
      Else
        markerType = GMarkerGoogleType.blue_dot
      End If

      Dim marker As GMarkerGoogle = New GMarkerGoogle(gMapControl1.FromLocalToLatLng(e.X, e.Y), markerType)
      overlay.Markers.Add(marker)

      Dim newCoord As GeoCoordinate
      Dim pointDistance As Double
      newCoord = New GeoCoordinate(marker.Position.Lat, marker.Position.Lng)

      ' Only an existing lastPoint gives a gap to fill; on a path's first click just the clicked
      ' point is appended.
      If lastPoint <> Nothing Then
        pointDistance = PlannerData.DistanceKm(lastPoint, newCoord)
        If pointDistance > waypointDistance Then
          AddIntermediatePoints(lastPoint, newCoord)
        End If
        ' The clicked point itself follows the points stepped toward it.
        latitudes.Append(gMapControl1.FromLocalToLatLng(e.X, e.Y).Lat.ToString & ";")
        longitudes.Append(gMapControl1.FromLocalToLatLng(e.X, e.Y).Lng.ToString() & ";")
        lastPoint = New GeoCoordinate(gMapControl1.FromLocalToLatLng(e.X, e.Y).Lat, gMapControl1.FromLocalToLatLng(e.X, e.Y).Lng)
      Else
        latitudes.Append(gMapControl1.FromLocalToLatLng(e.X, e.Y).Lat.ToString & ";")
        longitudes.Append(gMapControl1.FromLocalToLatLng(e.X, e.Y).Lng.ToString() & ";")
        lastPoint = New GeoCoordinate(gMapControl1.FromLocalToLatLng(e.X, e.Y).Lat, gMapControl1.FromLocalToLatLng(e.X, e.Y).Lng)
      End If

      listViewEx2.Items.Clear()

      ' The first click fills only the start columns; later clicks keep the stored start and show
      ' the newest click as the end.
      If waypointCount = 1 Then
        Dim lvi As New System.Windows.Forms.ListViewItem(marker.Position.Lat.ToString(), 0)

        lvi.SubItems.Add(marker.Position.Lng.ToString())
        lvi.SubItems.Add("")
        lvi.SubItems.Add("")
        lvi.SubItems.Add(waypointCount.ToString())
        listViewEx2.Items.Add(lvi)
        startLat = marker.Position.Lat.ToString
        startLon = marker.Position.Lng.ToString

      Else

        Dim lvi As New System.Windows.Forms.ListViewItem(startLat, 0)
        lvi.SubItems.Add(startLon)
        lvi.SubItems.Add(marker.Position.Lat.ToString)
        lvi.SubItems.Add(marker.Position.Lng.ToString)
        lvi.SubItems.Add(waypointCount.ToString)
        listViewEx2.Items.Add(lvi)
        endLat = marker.Position.Lat.ToString
        endLon = marker.Position.Lng.ToString

      End If
    End If

    ' Left button drags the map; MouseMove repaints while isDragging holds and MouseUp clears it.
    If e.Button = MouseButtons.Left Then ' Drag Map
      isDragging = True
    End If

  End Sub

  Private Sub gMapControl1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gMapControl1.MouseMove
    Dim coord As String
    coord = gMapControl1.FromLocalToLatLng(e.X, e.Y).ToString()
    ' Drops the first and last characters of the point's text form before showing it.
    lablatlon.Text = coord.Substring(1, coord.Length - 2)
    If e.Button = MouseButtons.Left Then
      If isDragging Then
        gMapControl1.Refresh()
      End If
    End If
  End Sub

  Private Sub gMapControl1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gMapControl1.MouseUp
    If e.Button = MouseButtons.Left Then
      isDragging = False
    End If

  End Sub

  Private Sub frmAddNavalRoute_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    lablatlon.Location = New System.Drawing.Point(gMapControl1.Width - 300, 10)
  End Sub

  Private Sub gMapControl1_OnMarkerClick(ByVal item As GMapMarker, ByVal e As System.Windows.Forms.MouseEventArgs)
    If e.Button = MouseButtons.Right Then
      ' Only tagged markers react; pinning one restores the previously pinned marker to
      ' hover-only, so at most one tooltip stays shown.
      If item.Tag IsNot Nothing Then
        If currentMarker IsNot Nothing Then
          currentMarker.ToolTipMode = MarkerTooltipMode.OnMouseOver
          currentMarker = Nothing
        End If
        currentMarker = item
        currentMarker.ToolTipMode = MarkerTooltipMode.Always
      End If

    End If
  End Sub

  Private Sub SaveGpx(ByVal filePath As String)
    Dim lastIndex As Integer

    ' Strips the trailing ';' so Split gives no empty last element, which Double.Parse would
    ' reject: "1.5;2.5;" becomes "1.5;2.5" and then [1.5, 2.5].
    latitudes.Remove(latitudes.Length - 1, 1)
    longitudes.Remove(longitudes.Length - 1, 1)

    PlannerData.Latitudes = Array.ConvertAll(Of String, Double)(latitudes.ToString().Split(";"c), AddressOf Double.Parse)
    PlannerData.Longitudes = Array.ConvertAll(Of String, Double)(longitudes.ToString().Split(";"c), AddressOf Double.Parse)
    lastIndex = PlannerData.Latitudes.Length - 1

    ' Start and end come from the first and last parsed points, and WaypointCount is the full
    ' point count.
    PlannerData.RouteStart = New GeoCoordinate(PlannerData.Latitudes(0), PlannerData.Longitudes(0))
    PlannerData.RouteEnd = New GeoCoordinate(PlannerData.Latitudes(lastIndex), PlannerData.Longitudes(lastIndex))

    PlannerData.WaypointCount = PlannerData.Latitudes.Length

    Dim I As Integer

    gpxBuilder = New StringBuilder
    gpxBuilder.Clear()
    gpxBuilder.AppendLine("<?xml version=""1.0"" encoding=""utf-8""?>")
    gpxBuilder.AppendLine("<gpx xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" version=""1.1"" xmlns=""http://www.topografix.com/GPX/1/1"">")
    ' The wpt elements use the stored start and end text, while the track below lists every parsed
    ' point.
    gpxBuilder.AppendLine("<wpt lat=""" & startLat & """ lon=""" & startLon & """/>")
    gpxBuilder.AppendLine("<wpt lat=""" & endLat & """ lon=""" & endLon & """/>")

    gpxBuilder.AppendLine("<trk>")
    gpxBuilder.AppendLine("<trkseg>")
    For I = 0 To PlannerData.Latitudes.Count - 1 Step 1
      gpxBuilder.AppendLine(String.Concat("<trkpt lat=""", PlannerData.Latitudes(I), """ lon=""", PlannerData.Longitudes(I), """/>"))
    Next
    gpxBuilder.AppendLine("</trkseg>")
    gpxBuilder.AppendLine("</trk>")
    gpxBuilder.AppendLine("</gpx>")

    ' The file is written fresh, overwriting any file at that path.
    Dim sw As TextWriter = New StreamWriter(filePath)
    sw.Write(gpxBuilder.ToString)

    'close the stream
    sw.Flush()
    sw.Close()

  End Sub

  Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click

  End Sub
#End Region

#Region "Combine Function"
  Public Shared Function RadiansToDegrees(ByVal radians As Double) As Double
    Return radians * (180.0 / Math.PI)
  End Function

  Public Shared Function DegreesToRadians(ByVal degrees As Double) As Double
    Return degrees * (Math.PI / 180.0)
  End Function

  ''' <summary>
  ''' Initial great-circle bearing, 0 to 360 degrees clockwise from north. From (0,0) to (0,1): y =
  ''' sin(1°) &gt; 0, x = 0, so atan2 gives 90, east; to (0,-1) it gives -90, normalized to 270.
  ''' </summary>
  Public Shared Function Bearing(ByVal lat1 As Double, ByVal lon1 As Double, ByVal lat2 As Double, ByVal lon2 As Double) As Double
    lat1 = DegreesToRadians(lat1)
    lon1 = DegreesToRadians(lon1)
    lat2 = DegreesToRadians(lat2)
    lon2 = DegreesToRadians(lon2)
    'Compute the angle.
    Dim dLon As Double = lon2 - lon1
    Dim y As Double = Math.Sin(dLon) * Math.Cos(lat2)
    Dim x As Double = Math.Cos(lat1) * Math.Sin(lat2) - Math.Sin(lat1) * Math.Cos(lat2) * Math.Cos(dLon)
    Dim angle As Double = Math.Atan2(y, x)
    'And convert result to degrees.
    Return NormalizeAngle(RadiansToDegrees(angle))
  End Function

  ''' <summary>
  ''' Maps atan2's -180..180 range to 0..360: -90 + 360 = 270, and 90 + 360 = 450 Mod 360 = 90.
  ''' Inputs below -360 would stay negative, since Mod keeps the sign of the left operand.
  ''' </summary>
  Public Shared Function NormalizeAngle(ByVal angle As Double) As Double
    Return (angle + 360.0) Mod 360.0
  End Function
#End Region
#End Region
End Class
