''' <summary>
''' Drives the naval task form through its private handlers and fields, saves the resulting
''' formation to a temporary .col file, and checks what PlannerData.LoadFile parses back from it. A
''' second test writes a .col file by hand and loads it twice, checking that the angle and distance
''' lists are replaced rather than extended on a second load.
''' </summary>
Public Class NavalTaskTests

    <Fact>
    Public Sub SavedFormationLoadsWithModelsAnglesAndDistances()
        UseStandInSimulator()
        Dim frm As New FrmNavalTask()
        frm.Show()
        ConvoyPlannerTests.Pick(frm, "CVN68", 0)
        CallPrivate(frm, "btnSelect_Click", Nothing, EventArgs.Empty)
        ConvoyPlannerTests.Pick(frm, "Patrol_Boat", 0)
        CType(GetField(frm, "txtdefdist"), TextBox).Text = "350.5"
        CallPrivate(frm, "btnSelect_Click", Nothing, EventArgs.Empty)
        ' The second boat's angle, edited in its cell.
        CType(GetField(frm, "listViewEx1"), ListView).Items(1).SubItems(3).Text = "135"
        Dim col As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".col")

        CallPrivate(frm, "SavingFormation", col)
        PlannerData.LoadFile(col)

        Assert.Equal("BoatVehicle", PlannerData.VehicleType)
        Assert.Equal({"CVN68 Nimitz", "Patrol Boat"}, PlannerData.ModelNames.Cast(Of String)())
        Assert.Equal({0.0, 135.0}, PlannerData.BoatAngles)
        Assert.Equal({0.0, 350.5}, PlannerData.BoatDistances)
        ' No speed is typed in this test, so the saved 35 comes from the form's own starting
        ' value.
        Assert.Equal("35", PlannerData.SpeedKts)
        Dim seen As New List(Of String)
        Using AnswerDialogs("Yes", seen)
            frm.Close()
        End Using
        ' Answering Yes ends the close, and exactly one prompt is expected.
        Assert.Equal({"Confirm Quit: You havn't save this Formation. Do you really want to quit ?"}, seen)
    End Sub

    <Fact>
    Public Sub SecondBoatColumnLoadGetsOnlyItsOwnAngles()
        Dim col As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".col")
        File.WriteAllText(col, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<boatUnits>" & vbCrLf &
            "<BoatUnitCool><modelName>A</modelName><ktsSpeed>10</ktsSpeed><angle>0</angle><distance>0</distance></BoatUnitCool>" &
            "<BoatUnitCool><modelName>B</modelName><ktsSpeed>10</ktsSpeed><angle>90</angle><distance>150</distance></BoatUnitCool></boatUnits>")

        PlannerData.LoadFile(col)
        ' Loading the same file twice would give {0, 90, 0, 90} if a load appended to the lists,
        ' so this catches leftover state between loads.
        PlannerData.LoadFile(col)

        Assert.Equal({0.0, 90.0}, PlannerData.BoatAngles)
        Assert.Equal({0.0, 150.0}, PlannerData.BoatDistances)
    End Sub

End Class
