Imports System.Globalization
Imports System.Threading
Imports System.Xml

Public Class PlannerDataTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test runs with en-US and parses the
    ''' written coordinates with a dot decimal separator.
    ''' </summary>
    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
    End Sub

    Friend Shared Function WriteGpx(ByVal ParamArray points As Double()()) As String
        Dim gpx As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".gpx")
        ' Invariant formatting writes 48.01 with a dot whatever the thread culture, so the route
        ' file reads the same on any machine.
        Dim trkpts As String = String.Join("", points.Select(Function(p) String.Format(CultureInfo.InvariantCulture, "<trkpt lat=""{0}"" lon=""{1}"" />", p(0), p(1))))
        File.WriteAllText(gpx, "<?xml version=""1.0""?><gpx version=""1.1"" xmlns=""http://www.topografix.com/GPX/1/1""><trk><name>r</name><trkseg>" & trkpts & "</trkseg></trk></gpx>")
        Return gpx
    End Function

    <Fact>
    Public Sub GroundColumnOnThreePointRouteWritesUnitsTwelveMetresApart()
        ' The first leg runs due north (same longitude) and the second turns north-east.
        Dim gpx As String = WriteGpx({48.0, 2.0}, {48.01, 2.0}, {48.02, 2.01})
        PlannerData.ReadGpx(gpx)
        PlannerData.VehicleType = "GroundVehicle"
        PlannerData.VehicleCount = 2
        PlannerData.ModelNames = New ArrayList({"Tank A", "Truck B"})
        PlannerData.SpeedKts = "20"
        PlannerData.DelayMin = "1"
        PlannerData.DelayMax = "5"

        PlannerData.WriteUnitsXml(gpx)

        Dim doc As New XmlDocument()
        ' WriteUnitsXml writes its output next to the route file, replacing .gpx with .oob.xml.
        doc.Load(gpx.Replace(".gpx", ".oob.xml"))
        Dim units As XmlNodeList = doc.SelectNodes("/groundUnits/GroundUnitCool")
        Assert.Equal(2, units.Count)
        Assert.Equal("Truck B", units(1)("modelName").InnerText)
        ' The first unit sits exactly on the route's first point.
        Assert.Equal(48.0, Double.Parse(units(0)("position")("latitude").InnerText), 6)
        ' The second unit starts 12 m south of the first point: 12 m is about 0.000108 degrees.
        Assert.Equal(48.0 - 0.000108, Double.Parse(units(1)("position")("latitude").InnerText), 5)
        Assert.Equal(2.0, Double.Parse(units(1)("position")("longitude").InnerText), 6)
        ' Heading 0 follows from the first leg pointing due north.
        Assert.Equal(0.0, Double.Parse(units(1)("position")("heading").InnerText), 0)

        Dim waypoints As XmlNodeList = units(1).SelectNodes("waypoints/GroundWaypoint")
        Assert.Equal(2, waypoints.Count)
        Assert.Equal(48.01, Double.Parse(waypoints(0)("latitude").InnerText), 6)
        ' Each waypoint carries the same 12 m southward offset, so the column keeps its spacing
        ' along the whole route.
        Assert.Equal(48.02 - 0.000108, Double.Parse(waypoints(1)("latitude").InnerText), 5)
        ' The speed is copied as the same text, "20".
        Assert.Equal("20", waypoints(1)("ktsSpeed").InnerText)
    End Sub

End Class
