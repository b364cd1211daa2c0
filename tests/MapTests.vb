Imports System.Globalization
Imports System.Threading

Public Class MapTests

    Public Sub New()
        ' en-US culture makes numbers in text boxes and saved files parse with a point as the
        ' decimal separator.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        UseStandInSimulator()
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "tmp"))
    End Sub

    ''' <summary>
    ''' Builds a single right-button press at the map's centre, shifted by dx and dy from the
    ''' integer halves of width and height, and calls the named mouse handler directly.
    ''' </summary>
    Private Shared Sub RightClick(ByVal map As Control, ByVal handler As String, ByVal dx As Integer, ByVal dy As Integer)
        CallPrivate(map, handler, New MouseEventArgs(MouseButtons.Right, 1, map.Width \ 2 + dx, map.Height \ 2 + dy, 0))
    End Sub

    <Fact>
    Public Sub NavalPathOfTwoClicks40KmApartGetsPointsEveryDefaultDistance()
        Dim naval As New frmAddNavalRoute()
        naval.Show()
        Dim map As GMap.NET.WindowsForms.GMapControl = CType(GetField(naval, "_gMapControl1"), GMap.NET.WindowsForms.GMapControl)
        ' At zoom 10 on the equator 262 pixels are 40 km.
        map.Zoom = 10
        ' The two clicks lie 262 pixels apart on one horizontal line.
        RightClick(map, "OnMouseDown", -131, 0)
        RightClick(map, "OnMouseDown", 131, 0)
        ' A refused import (a GPX 1.0 file has no track point of its version) leaves the clicks shown.
        Dim noTrack As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".gpx")
        File.WriteAllText(noTrack, "<?xml version=""1.0""?><gpx version=""1.0"" xmlns=""http://www.topografix.com/GPX/1/0""><trk><trkseg><trkpt lat=""43"" lon=""6"" /></trkseg></trk></gpx>")
        ' Message boxes get OK, and the open dialog returns the GPX 1.0 file.
        Using boxes As IDisposable = AnswerDialogs("OK", New List(Of String)), dialog As IDisposable = AnswerFileDialog(noTrack)
            CallPrivate(naval, "btnImpRoute_Click", Nothing, EventArgs.Empty)
        End Using
        ' Still two markers and one row: the clicked path is left as it was.
        Assert.Equal(2, map.Overlays(0).Markers.Count)
        Assert.Single(CType(GetField(naval, "_listViewEx2"), ListView).Items)
        Dim gpx As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".gpx")
        ' SaveGpx writes to the given path with no dialog.
        CallPrivate(naval, "SaveGpx", gpx)

        PlannerData.ReadGpx(gpx)
        ' The default distance is 9 km: points at 9, 18, 27 and 36 km after the first click, then
        ' the second click.
        Assert.Equal(6, PlannerData.Latitudes.Length)
        ' Only the first four gaps are 9 km; the last gap is the remaining 4 km to the second
        ' click and is not checked.
        For i As Integer = 1 To 4
            Assert.Equal(9.0, PlannerData.DistanceKm(New OsmSharp.Math.Geo.GeoCoordinate(PlannerData.Latitudes(i - 1), PlannerData.Longitudes(i - 1)),
                                                     New OsmSharp.Math.Geo.GeoCoordinate(PlannerData.Latitudes(i), PlannerData.Longitudes(i))), 3)
        Next
        ' The first track point is the first clicked pixel, converted back through the same map.
        Dim clicked As GMap.NET.PointLatLng = map.FromLocalToLatLng(map.Width \ 2 - 131, map.Height \ 2)
        Assert.Equal(clicked.Lng, PlannerData.Longitudes(0), 9)
        ' The wpt elements carry the path's start and end; index 1 is the end.
        Dim ends = XDocument.Load(gpx).Root.Elements().Where(Function(el) el.Name.LocalName = "wpt").ToList()
        Assert.Equal(map.FromLocalToLatLng(map.Width \ 2 + 131, map.Height \ 2).Lng, Double.Parse(ends(1).Attribute("lon").Value), 9)
        ' The last track point and the end waypoint are the same place.
        Assert.Equal(Double.Parse(ends(1).Attribute("lon").Value), PlannerData.Longitudes(5), 9)

        ' A distance that is not a number above 0 is refused, and the click adds no point.
        Dim seen As New List(Of String)
        Using AnswerDialogs("OK", seen)
            ' "nine" is not a number and "0" is not above 0; each gives one message.
            For Each distance As String In {"nine", "0"}
                CType(GetField(naval, "_txtdist"), TextBox).Text = distance
                ' Click 100 pixels below the centre, away from the existing points.
                RightClick(map, "OnMouseDown", 0, 100)
            Next
        End Using
        Assert.Equal(2, seen.Count)
        ' Neither refused click added a marker.
        Assert.Equal(2, map.Overlays(0).Markers.Count)
        Using AnswerDialogs("Yes", seen)
            ' Yes answers the quit prompt.
            naval.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ImportedNavalPathSavesItsPointsStartAndEnd()
        ' Neighbouring points are about 9.8 km apart, more than the 9 km default.
        Dim saved As String = PlannerDataTests.WriteGpx({43.0, 6.0}, {43.05, 6.1}, {43.1, 6.2})
        Dim naval As New frmAddNavalRoute()
        naval.Show()
        ' A GPX with no track point of its own version (here GPX 1.0) is refused with a message.
        Dim noTrack As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".gpx")
        File.WriteAllText(noTrack, "<?xml version=""1.0""?><gpx version=""1.0"" xmlns=""http://www.topografix.com/GPX/1/0""><trk><trkseg><trkpt lat=""43"" lon=""6"" /></trkseg></trk></gpx>")
        Dim seen As New List(Of String)
        Using boxes As IDisposable = AnswerDialogs("OK", seen), dialog As IDisposable = AnswerFileDialog(noTrack)
            CallPrivate(naval, "btnImpRoute_Click", Nothing, EventArgs.Empty)
        End Using
        ' The refused import gives exactly one message.
        Assert.Single(seen)
        ' The valid import shows no message box.
        Using AnswerFileDialog(saved)
            CallPrivate(naval, "btnImpRoute_Click", Nothing, EventArgs.Empty)
        End Using
        Dim gpx As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".gpx")

        CallPrivate(naval, "SaveGpx", gpx)

        PlannerData.ReadGpx(gpx)
        ' Imported points are saved as they are: no 9 km points are added between them, as happens
        ' between clicked ones.
        Assert.Equal({43.0, 43.05, 43.1}, PlannerData.Latitudes)
        Assert.Equal({6.0, 6.1, 6.2}, PlannerData.Longitudes)
        Dim ends = XDocument.Load(gpx).Root.Elements().Where(Function(el) el.Name.LocalName = "wpt").Select(Function(el) el.Attribute("lat").Value & " " & el.Attribute("lon").Value)
        ' The start and end waypoints are the first and last imported points.
        Assert.Equal({"43 6", "43.1 6.2"}, ends)
        Using AnswerDialogs("Yes", New List(Of String))
            naval.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ClickAfterAnImportContinuesFromTheImportedLastPoint()
        Dim saved As String = PlannerDataTests.WriteGpx({43.0, 6.0}, {43.1, 6.2})
        Dim naval As New frmAddNavalRoute()
        naval.Show()
        Using AnswerFileDialog(saved)
            CallPrivate(naval, "btnImpRoute_Click", Nothing, EventArgs.Empty)
        End Using
        Dim map As GMap.NET.WindowsForms.GMapControl = CType(GetField(naval, "_gMapControl1"), GMap.NET.WindowsForms.GMapControl)
        ' Zoom and centre fix the scale, so the click offset below is a known distance from the
        ' last imported point.
        map.Zoom = 10
        map.Position = New GMap.NET.PointLatLng(43.1, 6.2)

        ' About 15 km east of the last point: the next point is 9 km on, as between clicked points.
        RightClick(map, "OnMouseDown", 131, 0)

        Dim gpx As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".gpx")
        CallPrivate(naval, "SaveGpx", gpx)
        PlannerData.ReadGpx(gpx)
        ' Two imported points, one added 9 km on, then the clicked point.
        Assert.Equal(4, PlannerData.Latitudes.Length)
        ' The distance is measured from the last imported point, so the 9 km spacing restarts
        ' there.
        Assert.Equal(9.0, PlannerData.DistanceKm(New OsmSharp.Math.Geo.GeoCoordinate(43.1, 6.2), New OsmSharp.Math.Geo.GeoCoordinate(PlannerData.Latitudes(2), PlannerData.Longitudes(2))), 3)
        Assert.Equal(map.FromLocalToLatLng(map.Width \ 2 + 131, map.Height \ 2).Lng, PlannerData.Longitudes(3), 9)
        Using AnswerDialogs("Yes", New List(Of String))
            naval.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ManualRouteClickedOnTheMapFillsTheRowAndReadsBack()
        ' A fresh folder each run holds the maps and their ini files.
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim map As String = Path.Combine(dir, "PARIS.PBF")
        ' An empty file is enough to be chosen as the last map; the ini beside it supplies the
        ' region.
        File.WriteAllText(map, "")
        File.WriteAllText(Path.Combine(dir, "PARIS.ini"), "[General]" & vbLf & "Country=France" & vbLf & "MiddleMapLat=48.8566" & vbLf & "MiddleMapLon=2.3522" & vbLf)
        ' The map chosen last, as "..." keeps it.
        Dim config As New IniFile(Application.StartupPath & "\config.ini")
        ' The form reads this key when shown, which is how Region becomes France below.
        config.WriteValue("GroundMap", "LastMap", map)

        Dim route As New frmAddRoute()
        route.Show()
        Assert.Equal("France", PlannerData.Region)
        Dim rows As ListView = CType(GetField(route, "listViewItinerary"), ListView)
        Dim mapBox As TextBox = CType(GetField(route, "textBox6"), TextBox)
        Dim seen As New List(Of String)
        Using AnswerDialogs("OK", seen)
            ' An .osm map that does not convert is not taken; one with an upper-case extension is
            ' converted.
            File.WriteAllText(Path.Combine(dir, "bad.osm"), "not a map")
            File.WriteAllText(Path.Combine(dir, "ROUTE.OSM"), "<osm version='0.6'><node id='1' lat='48.8566' lon='2.3522' version='1'/></osm>")
            ' The converted map gets its own ini, copied from Paris's.
            File.Copy(Path.Combine(dir, "PARIS.ini"), Path.Combine(dir, "ROUTE.ini"))
            Using AnswerFileDialog(Path.Combine(dir, "bad.osm"))
                CallPrivate(route, "buttonSelectFile_Click", Nothing, EventArgs.Empty)
            End Using
            ' After the failed conversion the box still shows the earlier map.
            Assert.Equal(map, mapBox.Text)
            Using AnswerFileDialog(Path.Combine(dir, "ROUTE.OSM"))
                CallPrivate(route, "buttonSelectFile_Click", Nothing, EventArgs.Empty)
            End Using
            ' The .pbf is written beside its source with a lower-case extension; backslashes are
            ' replaced because the path may use either separator.
            Assert.Equal(Path.Combine(dir, "ROUTE.pbf"), mapBox.Text.Replace("\", "/"))
            ' A non-empty file shows that the conversion produced data.
            Assert.True(New FileInfo(mapBox.Text).Length > 0)
            ' Create with no row, after Remove, asks for a start point.
            CallPrivate(route, "btnItiDelete_Click", Nothing, EventArgs.Empty)
            CallPrivate(route, "btnItiCreate_Click", Nothing, EventArgs.Empty)
        End Using
        ' First the failed conversion's message, then the start-point warning from Create.
        Assert.Equal({": Error during conversion in pbf file", "Warning: You must select a start point before to load map"}, seen)
        ' Save stays disabled while there is no route.
        Assert.False(CType(GetField(route, "btnSaveRoute"), Button).Enabled)
        ' A start point row: latitude, then longitude.
        rows.Items.Add(New ListViewItem({"48.8566", "2.3522"}))
        ' With a start row, Create opens the road selection form, which is found next among the
        ' open forms.
        CallPrivate(route, "btnItiCreate_Click", Nothing, EventArgs.Empty)

        Dim road As FrmSelectRoad = Application.OpenForms.OfType(Of FrmSelectRoad)().Single()
        ' Setting Checked does not raise Click, so the manual-mode handler is called as well.
        CType(GetField(road, "_radioBtnManu"), RadioButton).Checked = True
        CallPrivate(road, "radioBtnManu_Click", Nothing, EventArgs.Empty)
        Dim mapControl As Control = CType(GetField(road, "_mapControl1"), Control)
        ' Three clicks: the centre, then 100 right and 50 up, then 200 right; y grows downward, so
        ' the middle click is north of the start.
        RightClick(mapControl, "OnMouseClick", 0, 0)
        RightClick(mapControl, "OnMouseClick", 100, -50)
        RightClick(mapControl, "OnMouseClick", 200, 0)
        ' Validate closes the road form, and the route form's timer tick then copies the result
        ' into its row.
        CallPrivate(road, "btnValidate_Click", Nothing, EventArgs.Empty)
        CallPrivate(route, "timer1_Tick", Nothing, EventArgs.Empty)

        Assert.True(road.IsDisposed)
        Assert.Equal(48.8566, Double.Parse(rows.Items(0).SubItems(0).Text), 6)
        Assert.Equal(2.3522, Double.Parse(rows.Items(0).SubItems(1).Text), 6)
        ' The fourth cell holds the end longitude, which lies east of the start because the last
        ' click was 200 pixels right.
        Dim endLon As Double = Double.Parse(rows.Items(0).SubItems(3).Text)
        Assert.True(endLon > 2.3522)

        ' The clicked route read back from WaypointFile: three points, with the middle one north
        ' of the start.
        PlannerData.ReadGpx(PlannerData.WaypointFile)
        Assert.Equal(3, PlannerData.Latitudes.Length)
        Assert.True(PlannerData.Latitudes(1) > 48.8566)
        ' The row's end longitude and the route's end agree.
        Assert.Equal(endLon, PlannerData.RouteEnd.Longitude, 9)

        ' A map that cannot be opened closes the road screen after its message.
        Using AnswerDialogs("OK", seen)
            ' DoEvents lets the form's load run and fail before the dialog answerer is disposed.
            FrmSelectRoad.ShowMe(Path.Combine(dir, "missing.pbf"))
            Application.DoEvents()
        End Using
        Assert.StartsWith(": Error Form2 OnLoad", seen.Last())
        ' The failed road form is disposed, as well as the earlier one.
        Assert.True(Application.OpenForms.OfType(Of FrmSelectRoad)().All(Function(f) f.IsDisposed))

        Using AnswerDialogs("Yes", seen)
            route.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Add Formation with boats and a naval path that starts at lat, lon: the carrier sails 1 km
    ''' east of the lead boat.
    ''' </summary>
    Private Shared Sub AddFormation(ByVal name As String, ByVal lat As Double, ByVal lon As Double)
        ' A two-point route due north from lat, lon, 0.1 degree long.
        PlannerData.ReadGpx(PlannerDataTests.WriteGpx({lat, lon}, {lat + 0.1, lon}))
        PlannerData.VehicleType = "BoatVehicle"
        PlannerData.VehicleCount = 2
        ' Order matters: the cargo ship at 0 and 0 leads, and the carrier is placed 1000 m away at
        ' 90 degrees.
        PlannerData.ModelNames = New ArrayList({"Cargo Ship", "CVN68 Nimitz"})
        PlannerData.BoatAngles = {0.0, 90.0}
        PlannerData.BoatDistances = {0.0, 1000.0}
        PlannerData.SpeedKts = "20"
        ' Written to tmp under the formation's name, where the carrier screen finds formations.
        PlannerData.WriteUnitsXml(Application.StartupPath & "\tmp\" & name & ".oob.xml")
    End Sub

    <Fact>
    Public Sub CarrierOfAnAddedFormationIsTheValidatedStart()
        ' Main's start reads the carriers' list.
        PlannerData.Ini = New IniFile(Application.StartupPath & "\PA.cfg")
        PlannerData.ReadIniSections()
        AddFormation("Fleet", 36.5, -6.4)
        PlannerData.FormationNames = New ArrayList({"Fleet"})

        Dim carrier As New frmStartOnCarrier()
        carrier.Show()
        ' Validates with the first formation chosen.
        CallPrivate(carrier, "btnValidChoice_Click", Nothing, EventArgs.Empty)

        Assert.True(PlannerData.CarrierReady)
        Dim items As ArrayList = PlannerData.CarrierStartItems
        Assert.Equal("CVN68 Nimitz", items(0))
        Assert.Equal("pos1", items(1))
        Assert.Equal(36.5, CDbl(items(2)), 4)
        ' 1 km east at 36.5 degrees: 111.32 × cos 36.5° is about 89.5 km per degree, so about
        ' 0.0112 degrees, giving about -6.389.
        Assert.Equal(-6.4 + 1.0 / (111.32 * Math.Cos(36.5 * Math.PI / 180)), CDbl(items(3)), 4)
        Assert.Equal(20.1, CDbl(items(4)), 6)
        Assert.Equal(90.0, CDbl(items(5)), 6)
        ' The carrier form hides itself once the choice is validated.
        Assert.False(carrier.Visible)
    End Sub

    <Fact>
    Public Sub EachFormationShowsAndValidatesItsOwnCarrierPosition()
        PlannerData.Ini = New IniFile(Application.StartupPath & "\PA.cfg")
        PlannerData.ReadIniSections()
        AddFormation("Fleet1", 36.03, -4.04)
        AddFormation("Fleet2", 37.44, 15.29)
        PlannerData.FormationNames = New ArrayList({"Fleet1", "Fleet2"})
        Dim carrier As New frmStartOnCarrier()
        carrier.Show()

        ' The second formation fills the boxes with its own carrier position, latitude 37.44,
        ' since the carrier is due east of the lead.
        CType(GetField(carrier, "cmbformation"), ComboBox).SelectedIndex = 1

        Assert.Equal(37.44, Double.Parse(CType(GetField(carrier, "txtlat"), TextBox).Text), 4)
        ' A lone "." left in the latitude box, which its key filter lets through, keeps the position.
        CType(GetField(carrier, "txtlat"), TextBox).Text = "."
        ' Validated is called directly, as leaving the box would call it.
        CallPrivate(carrier, "txtlat_Validated", Nothing, EventArgs.Empty)
        CallPrivate(carrier, "btnValidChoice_Click", Nothing, EventArgs.Empty)
        Assert.Equal(37.44, CDbl(PlannerData.CarrierStartItems(2)), 4)
        ' Checked to one decimal, so the carrier's 1 km east offset (about 0.011 degrees here)
        ' stays within the tolerance.
        Assert.Equal(15.29, CDbl(PlannerData.CarrierStartItems(3)), 1)
    End Sub

End Class
