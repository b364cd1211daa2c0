Imports System.Xml

Public Class ConvoyPlannerTests

    ''' <summary>
    ''' Selects the folder node with that text under the tree's root, then the model at index in the
    ''' combo box; First throws if no folder matches.
    ''' </summary>
    Friend Shared Sub Pick(ByVal frm As Form, ByVal folder As String, ByVal index As Integer)
        Dim tree As TreeView = CType(GetField(frm, "treeView1"), TreeView)
        tree.SelectedNode = tree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = folder)
        CType(GetField(frm, "comboBox1"), ComboBox).SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Opens Create New Convoy on the stand-in simulator and selects each folder's first model.
    ''' </summary>
    Private Shared Function OpenWith(ByVal ParamArray folders As String()) As FrmFSXatWarConvoyPlanner
        UseStandInSimulator()
        Dim frm As New FrmFSXatWarConvoyPlanner()
        frm.Show()
        For Each folder As String In folders
            Pick(frm, folder, 0)
            ' With Nothing as sender the handler adds the selected model using the values
            ' currently in the form's boxes.
            CallPrivate(frm, "btnSelect_Click", Nothing, EventArgs.Empty)
        Next
        Return frm
    End Function

    <Fact>
    Public Sub TwoRowColumnWithQuantityTwoSavesThreeUnits()
        UseStandInSimulator()
        Dim frm As New FrmFSXatWarConvoyPlanner()
        frm.Show()
        ' Select with the root chosen and no vehicle yet adds nothing.
        Dim tree As TreeView = CType(GetField(frm, "treeView1"), TreeView)
        tree.SelectedNode = tree.Nodes(0)
        Dim refused As New List(Of String)
        Using AnswerDialogs("OK", refused)
            CallPrivate(frm, "btnSelect_Click", Nothing, EventArgs.Empty)
        End Using
        Assert.Equal({"Error: You must select a vehicle before to add it."}, refused)
        ' Index 1 in Supply_Truck is the model that is saved as "Supply Truck Desert".
        Pick(frm, "Supply_Truck", 1)
        ' The stand-in renderer has read the .mdl and told the form, which ends the wait cursor.
        Assert.False(frm.UseWaitCursor)
        ' Quantity 2 yields two identical rows, so two trucks and one tank make the three units
        ' checked below.
        CType(GetField(frm, "txtDefVeh"), TextBox).Text = "2"
        CallPrivate(frm, "btnSelect_Click", Nothing, EventArgs.Empty)
        Pick(frm, "Light_Tank", 0)
        CType(GetField(frm, "txtDefVeh"), TextBox).Text = "1"
        ' 25 applies only to the tank; the trucks keep 35, which the speed box held when they were
        ' added.
        CType(GetField(frm, "txtdefspeed"), TextBox).Text = "25"
        CallPrivate(frm, "btnSelect_Click", Nothing, EventArgs.Empty)
        ' Only the minimum delay is typed; the maximum keeps what the form put in its box, which
        ' is saved as 20.
        CType(GetField(frm, "txtmin"), TextBox).Text = "3"
        Dim col As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".col")

        ' SavingColumn writes straight to the given path, with no save dialog.
        CallPrivate(frm, "SavingColumn", col)

        Dim doc As New XmlDocument()
        doc.Load(col)
        Dim units As XmlNodeList = doc.SelectNodes("/groundUnits/GroundUnitCool")
        Assert.Equal({"Supply Truck Desert", "Supply Truck Desert", "Light Tank"}, units.Cast(Of XmlNode)().Select(Function(u) u("modelName").InnerText))
        Assert.Equal({"35", "35", "25"}, units.Cast(Of XmlNode)().Select(Function(u) u("ktsSpeed").InnerText))
        ' The tank was added before txtmin was set yet holds 3, so the delays come from the boxes
        ' at save time.
        Assert.Equal("3", units(2)("delaymin").InnerText)
        Assert.Equal("20", units(2)("delaymax").InnerText)
        ' Add Convoy reads it back.
        PlannerData.LoadFile(col)
        ' The groundUnits root tells LoadFile the vehicle type, and the count is of units, not
        ' rows.
        Assert.Equal("GroundVehicle", PlannerData.VehicleType)
        Assert.Equal(3, PlannerData.VehicleCount)
        Dim seen As New List(Of String)
        ' Calling SavingColumn alone still leaves the quit prompt treating the convoy as unsaved;
        ' Yes lets the form close.
        Using AnswerDialogs("Yes", seen)
            frm.Close()
        End Using
        Assert.Equal({"Confirm Quit: You havn't save this Convoy. Do you really want to quit ?"}, seen)
    End Sub

    <Fact>
    Public Sub SpeedCommittedWithEnterStaysInItsRowWhenTheRowIsMovedUp()
        Dim frm As FrmFSXatWarConvoyPlanner = OpenWith("Supply_Truck", "Light_Tank")
        Dim list As EditableListView = CType(GetField(frm, "listViewEx1"), EditableListView)
        ' A click on the second row's speed opens its text box; Enter writes 50 there.
        ClickList(list, list.Columns(0).Width + list.Columns(1).Width + 5, list.Items(1).Bounds.Top + 2)
        Dim editor As TextBox = CType(GetField(list, "txtEditor"), TextBox)
        editor.Text = "50"
        ' Enter reaches the editor as a KeyPress carrying a carriage return, which commits 50 to
        ' the speed cell.
        CallPrivate(list, "TextBoxChangeText", editor, New KeyPressEventArgs(ControlChars.Cr))

        ' Move Up, and only then the box is left (Mono leaves it at the next focus change).
        list.Items(1).Selected = True
        ' UpWayPoint moves the selected row up one place.
        CallPrivate(list, "UpWayPoint", Nothing, EventArgs.Empty)
        CallPrivate(list, "TextBoxChangeTextHandler", editor, EventArgs.Empty)

        ' The 50 stays with Light Tank even though its row moved before the editor's leave was
        ' handled.
        Assert.Equal({"Light Tank 50", "Supply Truck 35"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & " " & i.SubItems(2).Text))

        ' A click takes the focus to the list; 44 typed into the second row is then right-clicked
        ' away, which under Mono leaves the focus in the box.
        list.Focus()
        ClickList(list, list.Columns(0).Width + list.Columns(1).Width + 5, list.Items(1).Bounds.Top + 2)
        editor.Text = "44"
        ' The selection moves to the second row, so Move Up acts on that row and not on the first.
        list.Items(0).Selected = False
        list.Items(1).Selected = True
        ' Right-click on the first column of the second row.
        ClickList(list, 5, list.Items(1).Bounds.Top + 2, MouseButtons.Right)
        CallPrivate(list, "UpWayPoint", Nothing, EventArgs.Empty)
        CallPrivate(list, "TextBoxChangeTextHandler", editor, EventArgs.Empty)

        ' 44 went with Supply Truck, now on top, and the 50 from the first round is untouched.
        Assert.Equal({"Supply Truck 44", "Light Tank 50"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & " " & i.SubItems(2).Text))
        ' Yes answers the unsaved-convoy prompt.
        Using AnswerDialogs("Yes", New List(Of String))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SavedColumnWithEmptyDelaysHoldsTheDefaultsTheScreenFillsIn()
        Dim frm As FrmFSXatWarConvoyPlanner = OpenWith("Light_Tank")
        CType(GetField(frm, "txtmin"), TextBox).Text = ""
        CType(GetField(frm, "txtmax"), TextBox).Text = ""
        Dim col As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".col")

        ' The save dialog is answered with the temp path.
        Using AnswerFileDialog(col)
            CallPrivate(frm, "btnSaveCol_Click_1", frm, EventArgs.Empty)
        End Using

        Dim doc As New XmlDocument()
        doc.Load(col)
        ' Empty minimum and maximum boxes are saved as 5 and 30.
        Assert.Equal("5 30", doc.SelectSingleNode("//delaymin").InnerText & " " & doc.SelectSingleNode("//delaymax").InnerText)
    End Sub

    <Fact>
    Public Sub SaveColumnAndRouteWritesNewFilesAndReplacesTheOldOnes()
        Dim gpx As String = PlannerDataTests.WriteGpx({48.0, 2.0}, {48.01, 2.0})
        PlannerData.ReadGpx(gpx)
        ' The saved route is compared below with this file's text.
        PlannerData.WaypointFile = gpx
        ' A fresh name each run, so the first pass really finds no files.
        Dim name As String = Guid.NewGuid().ToString("N")
        Dim route As String = Application.StartupPath & "\Routes\Ground\" & name & ".gpx"
        Dim col As String = Application.StartupPath & "\Columns\Ground\" & name & ".col"
        Directory.CreateDirectory(Path.GetDirectoryName(route))
        Directory.CreateDirectory(Path.GetDirectoryName(col))

        ' The first save finds neither file; the second replaces both once confirmed.
        For Each old As String In {Nothing, "old"}
            If old IsNot Nothing Then File.WriteAllText(route, old) : File.WriteAllText(col, old)
            ' The name picked in the save dialog also names the route and column files checked
            ' below.
            Dim oob As String = Path.Combine(Path.GetTempPath(), name & ".oob.xml")
            File.Delete(oob)
            Dim frm As FrmFSXatWarConvoyPlanner = OpenWith("Light_Tank")
            ' Message boxes get Yes, which confirms replacing the old files in the second pass,
            ' and the save dialog gets the oob path.
            Using answers As Timer = AnswerDialogs("Yes", New List(Of String)), dialog As Timer = AnswerFileDialog(oob)
                CallPrivate(frm, "button1_Click", frm, EventArgs.Empty)
            End Using

            ' The route copy has the same text as the source route.
            Assert.Equal(File.ReadAllText(gpx), File.ReadAllText(route))
            Dim doc As New XmlDocument()
            doc.Load(col)
            Assert.Equal("Light Tank", doc.SelectSingleNode("//modelName").InnerText)
            ' A completed save closes the form.
            Assert.True(frm.IsDisposed)
        Next
    End Sub

    <Fact>
    Public Sub RefusedQuitKeepsTheModelReadsComingBack()
        Dim frm As FrmFSXatWarConvoyPlanner = OpenWith("Light_Tank")
        ' No refuses the quit and keeps the form open.
        Using AnswerDialogs("No", New List(Of String))
            frm.Close()
        End Using

        Pick(frm, "Supply_Truck", 0)

        ' The wait cursor ends, so the model read still reaches the form after the refused quit.
        Assert.False(frm.UseWaitCursor)
        Using AnswerDialogs("Yes", New List(Of String))
            frm.Close()
        End Using
    End Sub

End Class
