' Writes one title per line to a text file, taken from every sim.cfg found at any depth under the
' Boats and GroundVehicles folders of the simulator root. Each sim.cfg is read as an INI file, and
' every section whose name starts with "fltsim." adds its title value. All boat titles come before
' all ground vehicle titles.
Imports System.IO

Friend Class SimObjectTitleExporter
    Public Shared Sub ExportTitles(ByVal filePath As String)
        ' StreamWriter creates the file or overwrites an existing one.
        Using writer As New StreamWriter(filePath)

            Dim boatFiles As String() = Directory.GetFiles(PlannerData.SimRoot & "\Simobjects\Boats\", "sim.cfg", SearchOption.AllDirectories)
            For Each boatFile As String In boatFiles
                Dim boatConfig As New IniFile(boatFile)
                ' StartsWith here is case-sensitive, so only sections beginning with lowercase
                ' "fltsim." match.
                For Each section As String In boatConfig.GetSections().Where(Function(sectionName) sectionName.StartsWith("fltsim."))

                    writer.Write(boatConfig.GetValue(section, "title").ToString() & vbNewLine)

                Next
            Next

            Dim vehicleFiles As String() = Directory.GetFiles(PlannerData.SimRoot & "\Simobjects\GroundVehicles\", "sim.cfg", SearchOption.AllDirectories)

            For Each vehicleFile As String In vehicleFiles
                Dim vehicleConfig As New IniFile(vehicleFile)
                For Each section As String In vehicleConfig.GetSections().Where(Function(sectionName) sectionName.StartsWith("fltsim."))

                    writer.Write(vehicleConfig.GetValue(section, "title").ToString() & vbNewLine)

                Next
            Next
        End Using
    End Sub
End Class
