Imports System.Globalization
Imports System.IO.Compression
Imports System.Xml

Public Class AddConvoyTests

    ''' <summary>
    ''' Base folder for every path the form writes and the tests read back: tmp, Missions,
    ''' Column_Route and config.ini all sit under it.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Application.StartupPath

    ''' <summary>
    ''' Runs before each test, so the folders the convoy form writes into exist whatever ran
    ''' earlier, and every test starts with the play mode set to "Single".
    ''' </summary>
    Public Sub New()
        For Each name As String In New String() {"tmp", "Missions", "Column_Route\Ground", "Column_Route\Boat"}
            Directory.CreateDirectory(Path.Combine(Folder, name))
        Next
        PlannerData.PlayMode = "Single"
    End Sub

    ''' <summary>
    ''' Writes a convoy file to a fresh temp path, where the "N" GUID format gives 32 hex digits so
    ''' runs do not collide; each string in units becomes the inner XML of one unit element inside
    ''' root, e.g. ("groundUnits", "GroundUnitCool", "&lt;modelName&gt;A&lt;/modelName&gt;") gives
    ''' &lt;groundUnits&gt;&lt;GroundUnitCool&gt;&lt;modelName&gt;A&lt;/modelName&gt;&lt;/GroundUnitCool&gt;&lt;/groundUnits&gt;.
    ''' </summary>
    Private Shared Function WriteCol(ByVal root As String, ByVal unit As String, ByVal ParamArray units As String()) As String
        Dim col As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".col")
        File.WriteAllText(col, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<" & root & ">" & vbCrLf &
                          String.Join("", units.Select(Function(u) "<" & unit & ">" & u & "</" & unit & ">")) & "</" & root & ">")
        Return col
    End Function

    ''' <summary>
    ''' Picks the files as the "..." buttons do, then names and adds the convoy.
    ''' </summary>
    Private Shared Sub Add(ByVal col As String, ByVal gpx As String, ByVal name As String)
        Dim frm As New frmAddConvoy()
        frm.Show()
        ' Each file is loaded into PlannerData before its path goes into the box, the same order
        ' the buttons follow.
        PlannerData.LoadFile(col)
        CType(GetField(frm, "txtConvoy"), TextBox).Text = col
        PlannerData.LoadFile(gpx)
        CType(GetField(frm, "txtRoute"), TextBox).Text = gpx
        CType(GetField(frm, "txtConvoyName"), TextBox).Text = name
        ' 7.5 hours after midnight is 07:30, the StartTime the ground test expects to be handed
        ' over.
        CType(GetField(frm, "dateTimePicker1"), DateTimePicker).Value = Date.Today.AddHours(7.5)
        ' Add is pressed by calling its private handler, with the form as sender.
        CallPrivate(frm, "Button4_Click", frm, EventArgs.Empty)
    End Sub

    Private Shared Function Lat(ByVal unit As XmlNode) As Double
        Return Double.Parse(unit("position")("latitude").InnerText, CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub GroundAddWritesTmpAndColumnRouteFilesAndHandsTheConvoyOver()
        PlannerData.VehicleType = "GroundVehicle"
        Dim col As String = WriteCol("groundUnits", "GroundUnitCool",
            "<modelName>Supply Truck</modelName><ktsSpeed>15</ktsSpeed><delaymin>0</delaymin><delaymax>2</delaymax>",
            "<modelName>Light Tank</modelName><ktsSpeed>15</ktsSpeed><delaymin>0</delaymin><delaymax>2</delaymax>")
        Dim gpx As String = PlannerDataTests.WriteGpx({48.0, 2.0}, {48.01, 2.0}, {48.02, 2.01})
        ' A convoy of that name added in an earlier session: tmp is emptied on quit, Column_Route is not.
        File.WriteAllText(Path.Combine(Folder, "Column_Route\Ground\Road Column.oob.xml"), "old")
        ' Removing the tmp copy first means the file read back below can only be this run's
        ' output.
        File.Delete(Path.Combine(Folder, "tmp\Road Column.oob.xml"))

        Add(col, gpx, "Road Column")

        Dim written As String = Path.Combine(Folder, "tmp\Road Column.oob.xml")
        ' Equal contents prove the "old" Column_Route file was overwritten rather than kept, and
        ' that tmp and Column_Route get the same text.
        Assert.Equal(File.ReadAllText(written), File.ReadAllText(Path.Combine(Folder, "Column_Route\Ground\Road Column.oob.xml")))
        Dim doc As New XmlDocument()
        doc.Load(written)
        Dim units As XmlNodeList = doc.SelectNodes("/groundUnits/GroundUnitCool")
        Assert.Equal({"Supply Truck", "Light Tank"}, units.Cast(Of XmlNode).Select(Function(u) u("modelName").InnerText))
        ' The second unit starts 0.000108 degrees of latitude south of the first route point,
        ' behind the lead on this northbound route; checked to 5 decimals.
        Assert.Equal(48.0 - 0.000108, Lat(units(1)), 5)
        Assert.Equal(2, units(1).SelectNodes("waypoints/GroundWaypoint").Count)
        ' These three values are what the monitoring screen's timer reads to add a row, and
        ' RouteChanged is the flag it clears afterwards.
        Assert.Equal("Road Column", PlannerData.SelectedFileName)
        Assert.Equal("07:30:00", PlannerData.StartTime)
        Assert.True(PlannerData.RouteChanged)
    End Sub

    <Fact>
    Public Sub BoatAddPlacesEachBoatAtItsFormationAngleAndDistance()
        PlannerData.VehicleType = "BoatVehicle"
        ' Angle is taken from the route's heading and distance in metres from the lead, which sits
        ' at 0 and 0.
        Dim col As String = WriteCol("boatUnits", "BoatUnitCool",
            "<modelName>CVN68 Nimitz</modelName><ktsSpeed>20</ktsSpeed><angle>0</angle><distance>0</distance>",
            "<modelName>Patrol Boat</modelName><ktsSpeed>20</ktsSpeed><angle>90</angle><distance>500</distance>",
            "<modelName>Cargo Ship</modelName><ktsSpeed>20</ktsSpeed><angle>-90</angle><distance>800</distance>")
        ' Due north, so 90 degrees off the heading is east and -90 is west.
        Dim gpx As String = PlannerDataTests.WriteGpx({43.0, 6.0}, {43.1, 6.0})
        ' Deleting first means the Exists check below can only pass if this Add wrote the file.
        File.Delete(Path.Combine(Folder, "tmp\Task Force.oob.xml"))

        Add(col, gpx, "Task Force")

        Dim doc As New XmlDocument()
        doc.Load(Path.Combine(Folder, "Column_Route\Boat\Task Force.oob.xml"))
        Dim units As XmlNodeList = doc.SelectNodes("/boatUnits/BoatUnitCool")
        Assert.Equal(3, units.Count)
        Dim lon As Func(Of XmlNode, Double) = Function(u) Double.Parse(u("position")("longitude").InnerText, CultureInfo.InvariantCulture)
        ' 500 m and 800 m at latitude 43 are about 0.00614 and 0.00983 degrees of longitude.
        Assert.Equal(6.00614, lon(units(1)), 4)
        ' Angle -90 puts the cargo ship west of the lead: 6 - 0.00983 = 5.99017.
        Assert.Equal(5.99017, lon(units(2)), 4)
        ' A boat abeam of a due-north heading keeps the lead's latitude of 43.0.
        Assert.Equal(43.0, Lat(units(2)), 4)
        Assert.True(File.Exists(Path.Combine(Folder, "tmp\Task Force.oob.xml")))
        ' FormationNames is the list the carrier start screen offers.
        Assert.Contains("Task Force", PlannerData.FormationNames.Cast(Of String))
    End Sub

    <Fact>
    Public Sub ImportedMissionZipGivesItsStartHoursConvoysToMissionConvoys()
        Dim zip As String = Path.Combine(Folder, "Missions\Mission1.zip")
        File.Delete(zip)
        ' Start_Hours.txt holds name;time lines with an empty line between them, and the count of
        ' two below shows that empty line is skipped.
        Using archive As ZipArchive = ZipFile.Open(zip, ZipArchiveMode.Create)
            For Each entry As String In New String() {"Alpha.oob.xml", "Bravo.oob.xml", "Start_Hours.txt"}
                Using writer As New StreamWriter(archive.CreateEntry(entry).Open())
                    writer.Write(If(entry = "Start_Hours.txt", "Alpha;08:15:00" & vbCrLf & vbCrLf & "Bravo;09:30:00" & vbCrLf, "<groundUnits />"))
                End Using
            Next
        End Using
        ' What is left of a mission fetched before.
        File.WriteAllText(Path.Combine(Folder, "Missions\Start_Hours.txt"), "Old;01:00:00")

        ' ExtractMission is given only the zip's name; the archive is found under Missions.
        CallPrivate(New frmAddConvoy(), "ExtractMission", "Mission1.zip")

        ' Full paths under Missions, in the hours file's order; "Old" from the stale file does not
        ' appear, so the extracted Start_Hours.txt replaced it.
        Assert.Equal({Folder & "\Missions\Alpha.oob.xml", Folder & "\Missions\Bravo.oob.xml"}, PlannerData.MissionConvoys.Cast(Of String))
        Assert.Equal(2, PlannerData.MissionConvoyCount)
        Assert.False(File.Exists(zip))
    End Sub

    <Fact>
    Public Sub GetWithNoMissionSelectedOrAFailedDownloadKeepsTheMissionFetchedBefore()
        Dim kept As String = Path.Combine(Folder, "Missions\Start_Hours.txt")
        File.WriteAllText(kept, "Alpha;08:15:00")
        Dim frm As New frmAddConvoy()
        Dim seen As New List(Of String)

        ' AnswerDialogs clicks OK on each message box and records it in seen as caption, colon,
        ' text.
        Using AnswerDialogs("OK", seen)
            CallPrivate(frm, "Button2_Click_1", frm, EventArgs.Empty)
            ' A listed mission whose server no longer answers.
            GetType(frmAddConvoy).GetField("downloadUrl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, "http://127.0.0.1:1/Download/")
            CType(GetField(frm, "listBox1"), ListBox).Items.Add("Mission1")
            CType(GetField(frm, "listBox1"), ListBox).SelectedIndex = 0
            CallPrivate(frm, "Button2_Click_1", frm, EventArgs.Empty)
        End Using

        Assert.Equal(": You must select one file in the list before to get it.", seen(0))
        ' One message for the empty selection and one for the failed download.
        Assert.Equal(2, seen.Count)
        Assert.True(File.Exists(kept))
    End Sub

    <Fact>
    Public Sub ConnectWithANonNumericPortAsksForThePortAndSavesNothing()
        Dim config As New IniFile(Folder & "\config.ini")
        ' A known port is written first, so the check at the end can tell that Connect saved
        ' nothing.
        config.WriteValue("HTTPClient", "Port", "8400")
        Dim frm As New frmAddConvoy()
        CType(GetField(frm, "txtServerIP"), TextBox).Text = "127.0.0.1"
        ' These are the letter O, not zeros, so the port is not a number.
        CType(GetField(frm, "txtPort"), TextBox).Text = "84OO"
        Dim seen As New List(Of String)

        Using AnswerDialogs("OK", seen)
            CallPrivate(frm, "Button6_Click", frm, EventArgs.Empty)
        End Using

        Assert.Equal({": You must enter 'IP adress' and 'HTTP Port'."}, seen)
        Assert.Equal("8400", config.GetValue("HTTPClient", "Port").ToString())
    End Sub

End Class
