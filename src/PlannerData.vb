' Holds the planner's shared state for a convoy route and the file work around it. It locates the
' simulator through the registry, reads a route from GPX or from a two-line "Lat=" / "Long=" text
' file into the parallel Latitudes and Longitudes arrays, reads unit lists from .col and .xml
' files, and writes the units back out as a ground or boat XML file. Nearly every member is
' Shared, so each load overwrites the same fields that WriteUnitsXml reads later. A route of at
' least two points, VehicleCount, ModelNames and SpeedKts must be set before writing, and for
' boats BoatAngles and BoatDistances too. Geodesic steps use OsmSharp's GeodeticCalculator on the
' WGS84 ellipsoid, and IniFile wraps the Windows profile-string calls for INI settings.
Imports OsmSharp.Math.Geo
Imports System.Xml
Imports CoordinatesTools
Imports System.IO
Imports System.Text

''' <summary>
''' Building an instance only runs FindSimulator; every other member is Shared and works without an
''' instance.
''' </summary>
Friend Class PlannerData

    Public Shared ActivityName As String
    ''' <summary>
    ''' Kept as text and copied verbatim into every ktsSpeed element; loaders overwrite it with the
    ''' last speed they read.
    ''' </summary>
    Public Shared SpeedKts As String
    ''' <summary>
    ''' Must be assigned before ReadIniSections runs, since that method calls its GetSections.
    ''' </summary>
    Public Shared Ini As IniFile

    ''' <summary>
    ''' Clears IniSections first, so a Nothing result from GetSections leaves the field Nothing
    ''' instead of holding sections from an earlier file.
    ''' </summary>
    Public Shared Sub ReadIniSections()

        IniSections = Nothing
        Dim sections As String() = Ini.GetSections()
        If sections IsNot Nothing Then
            IniSections = sections
        Else

            Exit Sub
        End If


    End Sub

    Public Sub New()
        FindSimulator()
    End Sub

    ''' <summary>
    ''' Probes two registry places in turn: the per-user AppPath, then the machine-wide SetupPath
    ''' under the 32-bit view of the 64-bit registry. Both branches overwrite SimRoot, so when both
    ''' exist the machine-wide path wins. Registry.GetValue yields Nothing for a missing key or
    ''' value, which is why each branch first probes with Nothing and only then reads with "" as the
    ''' default. If neither branch matches, SimClientFound keeps whatever an earlier call set, and
    ''' the warning appears only while it is still Nothing.
    ''' </summary>
    Public Shared Sub FindSimulator()
        If Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Lockheed Martin\Prepar3D v2\", "AppPath", Nothing) IsNot Nothing Then
            SimRoot = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Lockheed Martin\Prepar3D v2\", "AppPath", "").ToString()

            ' We try to strip binary zeroes  - hopefully this fixes trouble on some systems
            Dim NullPos As Integer = SimRoot.IndexOf(Chr(0))
            If NullPos >= 0 Then
                SimRoot = SimRoot.Substring(0, NullPos)
            End If

            ' SimClientFound is later upper-cased by IsSimRunning to look up the running process
            ' by name.
            SimClientFound = "Prepar3D"
            SimClientFoundSmall = "P3D"
            SimName = "Lockheed Martin® Prepar3D® v2"


        End If
        ' Same steps as the per-user branch, but read from the machine-wide install key.
        If Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Lockheed Martin\Prepar3D v2\", "SetupPath", Nothing) IsNot Nothing Then
            SimRoot = Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Lockheed Martin\Prepar3D v2\", "SetupPath", "").ToString()

            ' We try to strip binary zeroes  - hopefully this fixes trouble on some systems
            Dim NullPos As Integer = SimRoot.IndexOf(Chr(0))
            If NullPos >= 0 Then
                SimRoot = SimRoot.Substring(0, NullPos)
            End If

            SimClientFound = "Prepar3D"
            SimClientFoundSmall = "P3D"
            SimName = "Lockheed Martin® Prepar3D® v2"

        End If

        ' Check if P3D or FSX is available
        If SimClientFound Is Nothing Then MessageBox.Show("FSX or P3D seems not to be installed on this PC", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub


    ''' <summary>
    ''' Looks up processes named after SimClientFound in upper case (a value "Abc" is searched as
    ''' "ABC") and stores the answer in SimRunning as well as returning it. When no simulator was
    ''' found it returns False without looking.
    ''' </summary>
    Public Shared Function IsSimRunning() As Boolean
        ' verifier que P3D tourne

        If SimClientFound IsNot Nothing Then

            Dim AppProcesses As Process() = Process.GetProcessesByName(SimClientFound.ToUpper())
            If AppProcesses.Length = 0 Then
                SimRunning = False
                Return False
            End If
            SimRunning = True

            Return True

        End If


        SimRunning = False
        Return False

    End Function


    ''' <summary>
    ''' Calls FindSimulator again so that SimRoot reflects the registry at launch time, then starts
    ''' file, taken relative to SimRoot and joined with a backslash, with no arguments and no
    ''' visible window.
    ''' </summary>
    Public Shared Sub StartSimProgram(ByVal file As String)
        Dim procStartInfo As New ProcessStartInfo

        procStartInfo.Arguments = ""
        FindSimulator()
        procStartInfo.FileName = SimRoot & "\" & file
        procStartInfo.WindowStyle = ProcessWindowStyle.Hidden
        procStartInfo.CreateNoWindow = True
        Process.Start(procStartInfo)
    End Sub

    ''' <summary>
    ''' Clears the loaded route and unit count before a new file is read. The two waypoint builders
    ''' are replaced with new empty ones, not cleared in place.
    ''' </summary>
    Public Shared Sub ResetWaypoints()

        'Reset Waypoints
        Latitudes = Nothing
        Longitudes = Nothing
        RouteStart = Nothing
        SpeedKts = Nothing
        VehicleCount = 0
        WaypointCount = 0
        CumulativeDistance = 0.0
        RouteName = Nothing
        RouteChanged = False
        VehicleType = ""
        WaypointLats = New System.Text.StringBuilder()
        WaypointLongs = New System.Text.StringBuilder()

    End Sub

    Public Shared Sub LoadWaypointFile(filePath As String)
        WaypointFile = filePath
        Dim lineNumber As Integer = 1
        Dim line As String
        Using reader As New System.IO.StreamReader(WaypointFile)
            line = reader.ReadLine()
            Do While line IsNot Nothing
                If lineNumber = 1 Then
                    line = line.Replace("Lat=", "")
                    Latitudes = System.Array.ConvertAll(Of String, Double)(line.ToString().Split(";"c), New Converter(Of String, Double)(AddressOf Double.Parse))

                End If
                If lineNumber = 2 Then
                    line = line.Replace("Long=", "")
                    Longitudes = System.Array.ConvertAll(Of String, Double)(line.ToString().Split(";"c), New Converter(Of String, Double)(AddressOf Double.Parse))
                End If
                lineNumber = lineNumber + 1
                line = reader.ReadLine()
            Loop
        End Using
        ' The last index comes from Latitudes alone, so the two lines are expected to hold the
        ' same number of values.
        Dim lastIndex As Integer = Latitudes.Length - 1


        RouteStart = New GeoCoordinate(Latitudes(0), Longitudes(0))
        RouteEnd = New GeoCoordinate(Latitudes(lastIndex), Longitudes(lastIndex))

        LoadStatus = "Ended"


    End Sub

    ''' <summary>
    ''' Gathers the lat and lon attributes of every trkpt under every trk in document order, so
    ''' several tracks join into one route. It then fills Latitudes, Longitudes, RouteStart,
    ''' RouteEnd and WaypointCount, and optionally saves the points as "Lat=" / "Long=" text. The
    ''' returned string is empty on both exits; the outcome lives in the shared fields.
    ''' </summary>
    Public Shared Function ReadGpx(ByVal gpxPath As String, Optional ByVal savePath As String = "") As String


        Dim gpxDoc As XDocument = LoadXDocument(gpxPath)

        Dim gpxNs As XNamespace = GetGpxNamespace()

        ' Names are qualified with the GPX 1.1 namespace, so elements in any other namespace do
        ' not match and the file is treated as having no points. Descendants rather than Elements
        ' reaches trkpt nodes nested inside trkseg.
        Dim tracks = From trk In gpxDoc.Descendants(gpxNs + "trk")
                     Select Name = If(trk.Element(gpxNs + "name") IsNot Nothing, trk.Element(gpxNs + "name").Value, Nothing),
                            Points = (From trkpt In trk.Descendants(gpxNs + "trkpt")
                                      Select Lat = trkpt.Attribute("lat").Value, Lon = trkpt.Attribute("lon").Value)


        Dim result As New StringBuilder()
        Dim latList As New StringBuilder()
        Dim lonList As New StringBuilder()

        For Each track In tracks
            For Each trkPoint In track.Points


                ' The attribute text is kept as written in the file, so the saved coordText
                ' repeats the file's own digits.
                latList.Append(String.Format(trkPoint.Lat) + ";")
                lonList.Append(String.Format(trkPoint.Lon) + ";")


            Next


        Next

        ' A GPX with no track point holds no route: it is refused, and the route is left as it was.
        If latList.Length = 0 Then
            MessageBox.Show("No track point found in " & gpxPath, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return result.ToString()
        End If

        ' Drops the trailing ";".
        latList.Remove(latList.Length - 1, 1)
        ' Both builders get one entry per point together, so once latList is non-empty lonList is
        ' too, and both end in ";".
        lonList.Remove(lonList.Length - 1, 1)


        ' Builds the two-line form LoadWaypointFile reads, for example "Lat=1.5;1.6" and
        ' "Long=3.1;3.2" on separate lines.
        Dim coordText As String = "Lat=" & latList.ToString() & Environment.NewLine & "Long=" & lonList.ToString()

        Latitudes = System.Array.ConvertAll(Of String, Double)(latList.ToString().Split(";"c), New Converter(Of String, Double)(AddressOf Double.Parse))
        Longitudes = System.Array.ConvertAll(Of String, Double)(lonList.ToString().Split(";"c), New Converter(Of String, Double)(AddressOf Double.Parse))

        Dim lastIndex As Integer = Latitudes.Length - 1

        RouteStart = New GeoCoordinate(Latitudes(0), Longitudes(0))

        RouteEnd = New GeoCoordinate(Latitudes(lastIndex), Longitudes(lastIndex))


        ' Counts legs rather than points: a track of 3 points gives WaypointCount 2. This matches
        ' the number of waypoint elements WriteUnitsXml writes per unit.
        WaypointCount = Latitudes.Length - 1


        LoadStatus = "Ended"

        ' With the default empty savePath nothing is written to disk.
        If savePath <> "" Then
            WriteTextFile(savePath, coordText)
        End If

        Return result.ToString()


    End Function


    ''' <summary>
    ''' Creates the file or truncates an existing one, then writes the text with StreamWriter's
    ''' default UTF-8 encoding.
    ''' </summary>
    Private Shared Sub WriteTextFile(ByVal filePath As String, ByVal text As String)


        Dim writer As TextWriter

        writer = New StreamWriter(filePath)
        writer.Write(text)
        writer.Flush()
        writer.Close()

    End Sub


    Private Shared Function LoadXDocument(ByVal filePath As String) As XDocument
        Return XDocument.Load(filePath)
    End Function


    Private Shared Function GetGpxNamespace() As XNamespace

        Return XNamespace.Get("http://www.topografix.com/GPX/1/1")

    End Function


    ''' <summary>
    ''' Rebuilds the shared UnitsXml from the loaded route and units, then writes it to filePath. A
    ''' path containing ".gpx" is renamed, so "route.gpx" becomes "route.oob.xml". Index 1 of
    ''' Latitudes is read for the heading, so the route needs at least two points, and ModelNames
    ''' needs at least VehicleCount entries. If VehicleType is neither value, an empty file is
    ''' written.
    ''' </summary>
    Public Shared Sub WriteUnitsXml(ByVal filePath As String)

        UnitsXml.Clear()

        If VehicleType = "GroundVehicle" Then

            ' Spacing in metres between ground units: unit n starts 12 × n metres due south
            ' (bearing 180) of the first point, so unit 2 starts 24 m south.
            Dim railsVehicle As Integer = 12
            Dim azimuthVehicle As Double

            ' Every unit gets the same heading, the initial azimuth of the first leg from point 0
            ' to point 1.
            azimuthVehicle = Azimuth(Latitudes(0), Longitudes(0), Latitudes(1), Longitudes(1))
            UnitsXml.AppendLine("<?xml version=""1.0"" encoding=""utf-8""?>")
            UnitsXml.AppendLine("<groundUnits>")

            For unitIndex = 0 To VehicleCount - 1

                UnitsXml.AppendLine("<GroundUnitCool>")
                UnitsXml.AppendLine("<modelName>" & Security.SecurityElement.Escape(ModelNames(unitIndex)) & "</modelName>")
                UnitsXml.AppendLine("<position>")

                ' The first unit sits exactly on the route start; the others are lined up behind
                ' it by the spacing above.
                If unitIndex = 0 Then
                    UnitsXml.AppendLine("<latitude>" + Latitudes(0).ToString + "</latitude>")
                    UnitsXml.AppendLine("<longitude>" + Longitudes(0).ToString + "</longitude>")
                    UnitsXml.AppendLine("<delaymin>" + DelayMin + "</delaymin>")
                    UnitsXml.AppendLine("<delaymax>" + DelayMax + "</delaymax>")
                Else
                    Dim unitPos = DestinationPoint(Latitudes(0), Longitudes(0), 180.0, railsVehicle * unitIndex)
                    UnitsXml.AppendLine("<latitude>" + unitPos.Latitude.ToString + "</latitude>")
                    UnitsXml.AppendLine("<longitude>" + unitPos.Longitude.ToString + "</longitude>")
                    UnitsXml.AppendLine("<delaymin>" + DelayMin + "</delaymin>")
                    UnitsXml.AppendLine("<delaymax>" + DelayMax + "</delaymax>")

                End If

                UnitsXml.AppendLine("<heading>" & azimuthVehicle.ToString & "</heading>")
                UnitsXml.AppendLine("</position>")
                UnitsXml.AppendLine("<waypoints>")

                ' Starts at index 1 because the start point is already given under position. Only
                ' the final waypoint is offset by the unit's spacing, so trailing units stop in a
                ' column instead of on one spot. For unit 0 the offset is 0 m, so its last
                ' waypoint is the route end.
                For wpIndex = 1 To Latitudes.Count - 1

                    If wpIndex = Latitudes.Length - 1 Then

                        UnitsXml.AppendLine("<GroundWaypoint>")

                        Dim wpPos = DestinationPoint(Latitudes(wpIndex), Longitudes(wpIndex), 180.0, railsVehicle * unitIndex)

                        UnitsXml.AppendLine("<latitude>" + wpPos.Latitude.ToString + "</latitude>")
                        UnitsXml.AppendLine("<longitude>" + wpPos.Longitude.ToString + "</longitude>")
                        UnitsXml.AppendLine("<ktsSpeed>" & SpeedKts & "</ktsSpeed>")

                        UnitsXml.AppendLine("</GroundWaypoint>")

                    Else

                        UnitsXml.AppendLine("<GroundWaypoint>")

                        UnitsXml.AppendLine("<latitude>" + Latitudes(wpIndex).ToString + "</latitude>")
                        UnitsXml.AppendLine("<longitude>" + Longitudes(wpIndex).ToString + "</longitude>")
                        UnitsXml.AppendLine("<ktsSpeed>" & SpeedKts & "</ktsSpeed>")

                        UnitsXml.AppendLine("</GroundWaypoint>")

                    End If
                Next
                UnitsXml.AppendLine("</waypoints>")
                UnitsXml.AppendLine("</GroundUnitCool>")

            Next unitIndex

            UnitsXml.AppendLine("</groundUnits>")


        End If


        ' Boat units keep a formation: each boat is offset by its own distance along its own angle
        ' added to the first-leg azimuth. For example, azimuth 90, angle 45 and distance 200 place
        ' it 200 m away at bearing 135. BoatAngles and BoatDistances are indexed by boat order and
        ' need VehicleCount entries.
        If VehicleType = "BoatVehicle" Then

            UnitsXml.AppendLine("<?xml version=""1.0"" encoding=""utf-8""?>")
            UnitsXml.AppendLine("<boatUnits>")
            Dim azimuthVehicle As Double

            azimuthVehicle = Azimuth(Latitudes(0), Longitudes(0), Latitudes(1), Longitudes(1))

            For boatcount = 0 To VehicleCount - 1

                UnitsXml.AppendLine("<BoatUnitCool>")
                UnitsXml.AppendLine("<modelName>" & Security.SecurityElement.Escape(ModelNames(boatcount)) & "</modelName>")
                UnitsXml.AppendLine("<position>")

                ' Only boat 0's start is unshifted; its waypoints below still get its own angle
                ' and distance offset.
                If boatcount = 0 Then
                    UnitsXml.AppendLine("<latitude>" + Latitudes(0).ToString + "</latitude>")
                    UnitsXml.AppendLine("<longitude>" + Longitudes(0).ToString + "</longitude>")
                Else

                    Dim unitPos = DestinationPoint(Latitudes(0), Longitudes(0), BoatAngles(boatcount) + azimuthVehicle, BoatDistances(boatcount))

                    UnitsXml.AppendLine("<latitude>" + unitPos.Latitude.ToString + "</latitude>")
                    UnitsXml.AppendLine("<longitude>" + unitPos.Longitude.ToString + "</longitude>")

                End If

                UnitsXml.AppendLine("<heading>" & azimuthVehicle.ToString & "</heading>")
                UnitsXml.AppendLine("</position>")
                UnitsXml.AppendLine("<waypoints>")

                ' Every waypoint, the last one included, is shifted by the same offset, so the
                ' formation keeps its shape along the whole route.
                For waypoint_Count = 1 To Latitudes.Count - 1
                    UnitsXml.AppendLine("<BoatWaypoint>")

                    Dim wpPos = DestinationPoint(Latitudes(waypoint_Count), Longitudes(waypoint_Count), BoatAngles(boatcount) + azimuthVehicle, BoatDistances(boatcount))

                    UnitsXml.AppendLine("<latitude>" + wpPos.Latitude.ToString + "</latitude>")
                    UnitsXml.AppendLine("<longitude>" + wpPos.Longitude.ToString + "</longitude>")
                    UnitsXml.AppendLine("<ktsSpeed>" & SpeedKts & "</ktsSpeed>")

                    UnitsXml.AppendLine("</BoatWaypoint>")

                Next waypoint_Count

                UnitsXml.AppendLine("</waypoints>")
                UnitsXml.AppendLine("</BoatUnitCool>")

            Next boatcount

            UnitsXml.AppendLine("</boatUnits>")

        End If

        Dim writer As TextWriter

        ' Replace changes every ".gpx" in the path, not only the extension.
        If filePath.Contains(".gpx") Then
            writer = New StreamWriter(filePath.Replace(".gpx", ".oob.xml"))
        Else
            writer = New StreamWriter(filePath)
        End If
        writer.Write(UnitsXml.ToString())

        writer.Flush()
        writer.Close()


    End Sub


    ''' <summary>
    ''' Counts the files matching searchPattern in the top level of directoryPath and returns the
    ''' count as text; with addOne set, 3 matching files give "4".
    ''' </summary>
    Public Shared Function CountFiles(ByVal directoryPath As String, ByVal searchPattern As String, ByVal addOne As Boolean) As String

        Dim fileCount As Integer

        fileCount = System.IO.Directory.EnumerateFiles(directoryPath, searchPattern).Count()

        If addOne = True Then
            fileCount += 1

        End If

        Return fileCount.ToString()

    End Function


    ''' <summary>
    ''' One shared generator, so calls in quick succession do not start from the same time-based
    ''' seed.
    ''' </summary>
    Private Shared ReadOnly betweenRandom As New System.Random()

    ''' <summary>
    ''' Scales NextDouble's [0, 1) onto [minValue, maxValue): with 2 and 5, a draw of 0.5 gives 3.5.
    ''' </summary>
    Public Shared Function RandomBetween(ByVal minValue As Double, ByVal maxValue As Double) As Double
        ' Random number between 2 double

        Return betweenRandom.NextDouble() * (maxValue - minValue) + minValue
    End Function


    ''' <summary>
    ''' Returns the numbers 1 to VehicleCount in random order by sorting them on random keys.
    ''' VehicleCount 3 may give {2, 3, 1}. Returns Nothing when VehicleCount is below 1.
    ''' </summary>
    Public Shared Function ShuffledVehicleOrder() As List(Of Integer)

        If VehicleCount >= 1 Then


            Dim rnd As New System.Random()
            Dim order As List(Of Integer) = Enumerable.ToList(Enumerable.OrderBy(Enumerable.Range(1, VehicleCount), Function(index) rnd.[Next]()))
            Return order

        End If

        Return Nothing

    End Function


    ''' <summary>
    ''' Solves the direct geodesic problem on WGS84: from the start point, travel distance metres
    ''' along the given bearing. Every call also adds distance to CumulativeDistance, including the
    ''' zero and formation offsets made by WriteUnitsXml, so the total depends on how often it was
    ''' called.
    ''' </summary>
    Public Shared Function DestinationPoint(ByVal latitude As Double, ByVal longitude As Double, ByVal bearing As Double, ByVal distance As Double) As GlobalCoordinates

        CumulativeDistance += distance

        Dim calculator As New GeodeticCalculator()

        Dim reference As Ellipsoid = Ellipsoid.WGS84

        Dim startCoords As New GlobalCoordinates(CType(latitude, Angle), CType(longitude, Angle))
        Dim endCoords As GlobalCoordinates = calculator.CalculateEndingGlobalCoordinates(reference, startCoords, CType(bearing, Angle), distance)
        Return endCoords

    End Function


    ''' <summary>
    ''' Solves the inverse geodesic problem on WGS84 and returns the initial azimuth from start to
    ''' end in degrees; WriteUnitsXml uses it as the unit heading.
    ''' </summary>
    Public Shared Function Azimuth(ByVal StartLat As Double, ByVal StartLong As Double, ByVal EndLat As Double, ByVal EndLong As Double) As Double

        Dim calculator As New GeodeticCalculator()
        Dim reference As Ellipsoid = Ellipsoid.WGS84
        Dim startCoords As New GlobalCoordinates(CType(StartLat, Angle), CType(StartLong, Angle))
        Dim endCoords As New GlobalCoordinates(CType(EndLat, Angle), CType(EndLong, Angle))

        Dim curve As GeodeticCurve = calculator.CalculateGeodeticCurve(reference, startCoords, endCoords)

        Return curve.Azimuth.Degrees


    End Function

    ''' <summary>
    ''' Takes the WGS84 ellipsoidal distance in metres and divides by 1000, so 12 500 m gives 12.5.
    ''' The value is also echoed to the console.
    ''' </summary>
    Public Shared Function DistanceKm(ByVal StartCoord As GeoCoordinate, ByVal EndCoord As GeoCoordinate) As Double

        Dim calculator As New GeodeticCalculator()
        Dim reference As Ellipsoid = Ellipsoid.WGS84
        Dim startCoords As New GlobalCoordinates(CType(StartCoord.Latitude, Angle), CType(StartCoord.Longitude, Angle))
        Dim endCoords As New GlobalCoordinates(CType(EndCoord.Latitude, Angle), CType(EndCoord.Longitude, Angle))

        Dim curve As GeodeticCurve = calculator.CalculateGeodeticCurve(reference, startCoords, endCoords)

        ' Distance In KM
        Console.WriteLine(curve.EllipsoidalDistance / 1000)

        Return curve.EllipsoidalDistance / 1000.0


    End Function


    ''' <summary>
    ''' Dispatches on the file extension. ".col" loads a unit set (models, speed and delays or
    ''' formation) and keeps the current route. ".xml" loads a full unit file as written by
    ''' WriteUnitsXml. ".gpx" loads a route. Any other extension changes nothing.
    ''' </summary>
    Public Shared Sub LoadFile(ByVal filePath As String)


        Dim modelList As New StringBuilder()


        If System.IO.Path.GetExtension(filePath) = ".col" Then

            ' Runs before any field is cleared, since it reads the file's second line to choose
            ' between the ground and boat parsers below.
            DetectVehicleType(filePath)

            ModelNames.Clear()
            VehicleCount = 0

            ' Stays "0" if the file holds no unit; otherwise the last unit's speed wins, as do its
            ' delay values.
            SpeedKts = "0"


            Dim xmlDoc As New XmlDocument()
            xmlDoc.Load(filePath)


            If VehicleType = "GroundVehicle" Then

                Dim nodes As XmlNodeList = xmlDoc.SelectNodes("/groundUnits/GroundUnitCool")

                For Each unitNode As XmlNode In nodes


                    ModelNames.Add(unitNode("modelName").InnerText)

                    SpeedKts = unitNode("ktsSpeed").InnerText

                    DelayMin = unitNode("delaymin").InnerText
                    DelayMax = unitNode("delaymax").InnerText


                Next

                VehicleCount = ModelNames.Count

            End If

            If VehicleType = "BoatVehicle" Then
                AngleList.Clear()
                DistanceList.Clear()

                Dim nodes As XmlNodeList = xmlDoc.SelectNodes("/boatUnits/BoatUnitCool")


                For Each unitNode As XmlNode In nodes
                    ModelNames.Add(unitNode("modelName").InnerText)

                    SpeedKts = unitNode("ktsSpeed").InnerText




                    AngleList.Append(unitNode("angle").InnerText + ";")
                    DistanceList.Append(unitNode("distance").InnerText + ";")

                Next

                VehicleCount = ModelNames.Count

                ' Drops the trailing ";" so the split below yields no empty last entry; for
                ' example, "30;200;" becomes {30, 200}.
                AngleList.Remove(AngleList.Length() - 1, 1)
                DistanceList.Remove(DistanceList.Length() - 1, 1)

                BoatAngles = System.Array.ConvertAll(Of String, Double)(AngleList.ToString().Split(";"c), New Converter(Of String, Double)(AddressOf Double.Parse))
                BoatDistances = System.Array.ConvertAll(Of String, Double)(DistanceList.ToString().Split(";"c), New Converter(Of String, Double)(AddressOf Double.Parse))


            End If

        ElseIf System.IO.Path.GetExtension(filePath) = ".xml" Then

            ' Reset Waypoints
            ResetWaypoints()
            DetectVehicleType(filePath)

            Dim xmlDoc As New XmlDocument()
            xmlDoc.Load(filePath)

            Dim NbrWpVeh As Integer = 0

            WaypointLats.Clear()
            WaypointLongs.Clear()

            ModelNames.Clear()

            If VehicleType = "GroundVehicle" Then

                ' Only the first unit's waypoints are read, since SelectSingleNode returns the
                ' first match. A file written from an N-point route has N − 1 waypoints per unit,
                ' so WaypointCount matches what ReadGpx gives.
                Dim waypointsNode As XmlNode = xmlDoc.SelectSingleNode("/groundUnits/GroundUnitCool/waypoints")

                For Each wpNode As XmlNode In waypointsNode
                    NbrWpVeh += 1
                    WaypointLats.Append(wpNode("latitude").InnerText + ";")
                    WaypointLongs.Append(wpNode("longitude").InnerText + ";")
                    SpeedKts = wpNode("ktsSpeed").InnerText
                Next
                WaypointCount = NbrWpVeh


                Dim nodes As XmlNodeList = xmlDoc.SelectNodes("/groundUnits/GroundUnitCool")


                For Each unitNode As XmlNode In nodes

                    Dim modelName As String = unitNode("modelName").InnerText

                    modelList.Append(modelName + ";")
                    ModelNames.Add(modelName)

                    ' Checks each model against listobj.txt in NavigatorSimDirectory and shows one
                    ' message per missing model, but still keeps the model in ModelNames.
                    If SimObjectExists(modelName, NavigatorSimDirectory + "\listobj.txt") = False Then
                        MessageBox.Show("Error : the " & modelName & " simobject is not present on your FSX !!!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Next

                VehicleCount = ModelNames.Count

                Dim nodes2 As XmlNodeList = xmlDoc.SelectNodes("/groundUnits/GroundUnitCool/position")

                ' Each unit's position overwrites the delays, so the last unit's values remain.
                For Each positionNode As XmlNode In nodes2

                    DelayMin = positionNode("delaymin").InnerText
                    DelayMax = positionNode("delaymax").InnerText

                Next

            End If

            If VehicleType = "BoatVehicle" Then

                Dim waypointsNode As XmlNode = xmlDoc.SelectSingleNode("/boatUnits/BoatUnitCool/waypoints")

                For Each wpNode As XmlNode In waypointsNode
                    NbrWpVeh += 1
                    WaypointLats.Append(wpNode("latitude").InnerText + ";")
                    WaypointLongs.Append(wpNode("longitude").InnerText + ";")
                    SpeedKts = wpNode("ktsSpeed").InnerText
                Next
                WaypointCount = NbrWpVeh


                Dim nodes As XmlNodeList = xmlDoc.SelectNodes("/boatUnits/BoatUnitCool")

                For Each unitNode As XmlNode In nodes


                    Dim modelName As String = unitNode("modelName").InnerText


                    modelList.Append(modelName + ";")
                    ModelNames.Add(modelName)


                    ' When a model equals the first entry of LeadModels, LeadSpeed takes SpeedKts.
                    ' At this point SpeedKts holds the first unit's last waypoint speed from the
                    ' loop above.
                    If LeadModels.Count > 0 Then

                        If modelName = LeadModels(0).ToString Then
                            LeadSpeed = Convert.ToDouble(SpeedKts)
                        End If

                    End If


                    If SimObjectExists(modelName, NavigatorSimDirectory + "\listobj.txt") = False Then
                        MessageBox.Show("Error : the " & modelName & " simobject is not present on your FSX !!!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                Next
                VehicleCount = ModelNames.Count


            End If


        ElseIf System.IO.Path.GetExtension(filePath) = ".gpx" Then

            ' The route is cleared before reading, so a GPX with no track points leaves no route
            ' loaded here.
            WaypointCount = 0
            Latitudes = Nothing
            Longitudes = Nothing
            ReadGpx(filePath, "")

        End If


    End Sub


    ''' <summary>
    ''' Reads the whole list on each call; a model matches only a line equal to it in full, so extra
    ''' spaces on a line prevent a match.
    ''' </summary>
    Public Shared Function SimObjectExists(ByVal SimObject As String, ByVal listPath As String) As Boolean
        Dim lines() As String = File.ReadAllLines(listPath)
        Dim line As String
        For Each line In lines
            If SimObject = line Then Return True
        Next
        Return False
    End Function


    ''' <summary>
    ''' Line numbers start at 1. A file shorter than lineNumber yields Nothing from ReadLine, and a
    ''' lineNumber of 0 or less returns "".
    ''' </summary>
    Public Shared Function ReadLineAt(ByVal filePath As String, ByVal lineNumber As Integer) As String
        Dim lineIndex As Integer
        Dim lineText As String = ""
        Dim reader As StreamReader
        'read at the line number
        reader = New StreamReader(filePath)
        For lineIndex = 1 To lineNumber
            lineText = reader.ReadLine()
        Next
        reader.Close()
        Return lineText
    End Function


    Public Shared Sub DetectVehicleType(ByVal filePath As String)


        Dim secondLine As String = ReadLineAt(filePath, 2)


        If secondLine.Contains("groundUnit") Then
            VehicleType = "GroundVehicle"
        Else
            VehicleType = "BoatVehicle"

        End If


    End Sub
    ''' <summary>
    ''' Turns the direction from point1 to point2 into whole degrees: atan2 gives the math angle,
    ''' and +90 turns it so that, with Y growing downward as on screen, straight up is 0 and right
    ''' is 90. For dx = −10, dy = 0 (left) the result is 180 + 90 = 270. Negative results wrap by
    ''' adding 360: dx = −1, dy = −1 gives −135 + 90 = −45, which becomes 315.
    ''' </summary>
    Public Shared Function AngleBetween(ByVal point1 As Point, ByVal point2 As Point) As Double

        Dim dx As Single = point2.X - point1.X
        Dim dy As Single = point2.Y - point1.Y
        Dim angle As Double
        angle = Math.Atan2(dy, dx) * 180 / Math.PI + 90
        If angle < 0 Then
            angle = 360 + (Math.Atan2(dy, dx) * 180 / Math.PI + 90)
        End If


        Return Math.Round(angle)

    End Function
    Public Shared SelectedFileName As String = ""
    Public Shared SelectedFilePath As String = ""

    ''' <summary>
    ''' RouteStart and RouteEnd are the first and last route points, set together by
    ''' LoadWaypointFile and ReadGpx.
    ''' </summary>
    Public Shared RouteStart As GeoCoordinate = Nothing
    Public Shared RouteCurrent As GeoCoordinate = Nothing
    Public Shared RouteEnd As GeoCoordinate = Nothing

    ''' <summary>
    ''' Parallel arrays: index i of both is route point i, and the loaders fill them together.
    ''' </summary>
    Public Shared Latitudes As Double() = Nothing
    Public Shared Longitudes As Double() = Nothing

    Public Shared SimRoot As String = ""


    Public Shared VehicleCount As Integer = 0
    Public Shared WaypointFile As String = ""

    Public Shared ModelNames As ArrayList = New ArrayList()

    Public Shared MissionName As String = ""
    Public Shared TargetCoord As GeoCoordinate = Nothing
    Public Shared UnitsXml As StringBuilder = New StringBuilder
    ''' <summary>
    ''' Running total in metres of every distance passed to DestinationPoint; ResetWaypoints sets it
    ''' back to 0.
    ''' </summary>
    Public Shared CumulativeDistance As Double = 0
    ''' <summary>
    ''' Set to "Ended" once a route file has been read into the arrays.
    ''' </summary>
    Public Shared LoadStatus As String = ""
    Public Shared RouteLoaded As Boolean = False
    Public Shared WaypointCount As Integer = 0
    Public Shared CoordText As String = ""
    Public Shared RouteName As String = Nothing
    Public Shared RouteChanged As Boolean = False
    Public Shared RouteSaved As Boolean = False

    Public Shared VehicleType As String = ""
    ''' <summary>
    ''' Per-boat formation offsets: the angle is added to the first-leg azimuth and the distance is
    ''' in metres, indexed in the order units appear in the .col file.
    ''' </summary>
    Public Shared BoatAngles As Double() = Nothing
    Public Shared BoatDistances As Double() = Nothing

    ''' <summary>
    ''' Semicolon-terminated coordinate text read from the first unit of an .xml file, for example
    ''' "45.1;45.2;".
    ''' </summary>
    Public Shared WaypointLats As System.Text.StringBuilder = New System.Text.StringBuilder()
    Public Shared WaypointLongs As System.Text.StringBuilder = New System.Text.StringBuilder()

    ''' <summary>
    ''' Scratch text that LoadFile builds from a .col file's boat angles and distances before
    ''' splitting them into BoatAngles and BoatDistances.
    ''' </summary>
    Public Shared AngleList As System.Text.StringBuilder = New System.Text.StringBuilder()
    Public Shared DistanceList As System.Text.StringBuilder = New System.Text.StringBuilder()


    Public Shared SimRunning As Boolean = False
    Public Shared IniSections As String() = Nothing

    ''' <summary>
    ''' Only its first entry is compared, when LoadFile reads boat units from an .xml file.
    ''' </summary>
    Public Shared LeadModels As System.Collections.ArrayList = New System.Collections.ArrayList()
    Public Shared LeadSpeed As Double = 0


    Public Shared SelectedModels As System.Collections.ArrayList = New System.Collections.ArrayList()


    Public Shared EnhancedMode As Boolean = False
    Public Shared EnhancedModeChecked As Boolean = False
    Public Shared SimClientFound As String = Nothing
    Public Shared SimClientFoundSmall As String = Nothing
    Public Shared SimName As String = Nothing

    Public Shared AutoSpawn As Boolean = False
    Public Shared AutoStart As Boolean = False
    Public Shared SelectedIndex As Integer = 0
    Public Shared ObjectList As ArrayList = Nothing
    Public Shared NavigatorSimDirectory As String = ""
    ''' <summary>
    ''' Written verbatim into each ground unit's delaymin and delaymax; the last unit read sets
    ''' them.
    ''' </summary>
    Public Shared DelayMin As String = "0"
    Public Shared DelayMax As String = "0"
    Public Shared PlayMode As String = ""
    Public Shared StartTime As String = ""
    Public Shared FormationNames As ArrayList = New ArrayList()
    Public Shared MissionConvoys As ArrayList = New ArrayList()
    Public Shared MissionConvoyCount As Integer = 0
    Public Shared CarrierReady As Boolean = False
    Public Shared CarrierStartItems As ArrayList = New ArrayList()
    Public Shared MapPath As String = ""
    Public Shared Region As String = ""
    Public Shared MiddleMap As GeoCoordinate = Nothing
    Public Shared CntrIntercntry As String = ""
    Public Shared AirplaneLatLon As GeoCoordinate = Nothing
    Public Shared Opened As Boolean = False
    Public Shared WebServer As Boolean = False
    Public Shared ShowWebServerWarning As Boolean = False

    ''' <summary>
    ''' Takes the map that FrmSelectRoad opens next.
    ''' </summary>
    Public Shared Sub ReadOsmFile(ByVal osmPath As String)
        MapPath = osmPath
    End Sub

    ''' <summary>
    ''' Writes the titles of the simulator's objects to listobj.txt beside the program, the list
    ''' that SimObjectExists reads.
    ''' </summary>
    Public Shared Sub FrozenList()
        FindSimulator()
        ' An empty or stale SimRoot fails the folder check, so no list is written when no
        ' simulator was found.
        If System.IO.Directory.Exists(SimRoot) Then
            SimObjectTitleExporter.ExportTitles(Application.StartupPath & "\listobj.txt")
        End If
    End Sub


End Class


''' <summary>
''' Thin wrapper over the Windows profile-string calls; each call goes to the file at FilePath, and
''' nothing is cached between calls.
''' </summary>
Public Class IniFile
    Public FilePath As String

    Public Sub New(ByVal iniPath As String)
        MyBase.New()
        FilePath = iniPath
    End Sub

    Private Shared Function GetIniString(ByVal section As String, ByVal key As String, ByVal defaultValue As String, ByVal returnedString As System.Text.StringBuilder, ByVal size As Integer, ByVal fileName As String) As Integer
        Return WinApiStandIn.Kernel32.GetPrivateProfileString(section, key, defaultValue, returnedString, size, fileName)
    End Function

    ''' <summary>
    ''' Passes 0 where the key name goes, and GetKeys relies on the result being a NUL-separated
    ''' list of every key in the section.
    ''' </summary>
    Private Shared Function GetIniKeys(ByVal section As String, ByVal key As Integer, ByVal defaultValue As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPArray)> ByVal returnedBytes As Byte(), ByVal size As Integer, ByVal fileName As String) As Integer
        Return WinApiStandIn.Kernel32.GetPrivateProfileString(section, key, defaultValue, returnedBytes, size, fileName)
    End Function

    ''' <summary>
    ''' Passes 0 where the section name goes, and GetSections relies on the result being a
    ''' NUL-separated list of every section name.
    ''' </summary>
    Private Shared Function GetIniSections(ByVal section As Integer, ByVal key As String, ByVal defaultValue As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPArray)> ByVal returnedBytes As Byte(), ByVal size As Integer, ByVal fileName As String) As Integer
        Return WinApiStandIn.Kernel32.GetPrivateProfileString(section, key, defaultValue, returnedBytes, size, fileName)
    End Function

    Private Shared Function WriteIniString(ByVal section As String, ByVal key As String, ByVal value As String, ByVal fileName As String) As Boolean
        Return WinApiStandIn.Kernel32.WritePrivateProfileString(section, key, value, fileName)
    End Function

    Public Overloads Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)
        WriteIniString(section, key, value, FilePath)
    End Sub

    ''' <summary>
    ''' Grows the buffer until the list fits: a truncated list is reported as size − 2, so only a
    ''' smaller count is accepted, trying 500, then 1000, then 2000 bytes. The list ends in two
    ''' NULs. For sections "a" and "b", the count 4 covers "a\0b\0", and dropping one byte leaves
    ''' "a\0b", which splits into {"a", "b"}. A count of 0 gives {""}. Bytes are decoded as ASCII.
    ''' </summary>
    Public Overloads Function GetSections() As String()
        Dim bufferSize As Integer = 500
        While True
            Dim buffer(bufferSize - 1) As Byte
            Dim length As Integer = GetIniSections(0, "", "", buffer, bufferSize, FilePath)
            If length < bufferSize - 2 Then
                Dim text As String = System.Text.Encoding.ASCII.GetString(buffer, 0, length - (If(length > 0, 1, 0)))
                Return text.Split(Chr(0))
            End If
            bufferSize *= 2
        End While

    End Function


    ''' <summary>
    ''' Same growth and splitting as GetSections, applied to the key names of one section.
    ''' </summary>
    Public Overloads Function GetKeys(ByVal section As String) As String()
        Dim bufferSize As Integer = 500
        While True
            Dim buffer(bufferSize - 1) As Byte
            Dim length As Integer = GetIniKeys(section, 0, "", buffer, bufferSize, FilePath)
            If length < bufferSize - 2 Then
                Dim text As String = System.Text.Encoding.ASCII.GetString(buffer, 0, length - (If(length > 0, 1, 0)))
                Return text.Split(Chr(0))
            End If
            bufferSize *= 2
        End While
    End Function

    Public Overloads Function HasValue(ByVal section As String, ByVal key As String) As Boolean
        Return Not (GetValue(section, key) Is CType("", Object))
    End Function

    ''' <summary>
    ''' A truncated value is reported as size − 1, so the buffer doubles from 250 to 500 and so on
    ''' until the value fits. A missing key returns the default "".
    ''' </summary>
    Public Overloads Function GetValue(ByVal section As String, ByVal key As String) As Object
        Dim bufferSize As Integer = 250
        While True
            Dim buffer As New StringBuilder(bufferSize)
            Dim length As Integer = GetIniString(section, key, "", buffer, bufferSize, FilePath)
            If length < bufferSize - 1 Then
                Return buffer.ToString()
            End If
            bufferSize *= 2
        End While

    End Function


End Class
