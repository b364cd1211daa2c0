Public Class MonitoringTests

    Private Shared ReadOnly Folder As String = Application.StartupPath

    Private Shared Function Rows(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(0).Text & " " & i.SubItems(1).Text).ToArray()
    End Function

    <Fact>
    Public Sub HandedOverConvoyGetsARowAndRenamingItRenamesItsTmpFile()
        Directory.CreateDirectory(Folder & "\tmp")
        File.WriteAllText(Folder & "\tmp\Tanks.oob.xml", "<groundUnits />")
        File.Delete(Folder & "\tmp\Panzers.oob.xml")
        Dim frm As New FrmFSXatWarMonitoring()
        frm.Show()
        Dim list As EditableListView = CType(GetField(frm, "listViewConvoys"), EditableListView)
        PlannerData.SelectedFileName = "Tanks"
        PlannerData.StartTime = "06:30:00"
        PlannerData.RouteChanged = True

        CallPrivate(frm, "Timer1_Tick", frm, EventArgs.Empty)

        Assert.Equal({"Tanks 06:30:00"}, Rows(list))
        Assert.False(PlannerData.RouteChanged)
        ' Added again under the same name, it replaces its tmp file and keeps its one row.
        PlannerData.StartTime = "12:30:00"
        PlannerData.RouteChanged = True
        CallPrivate(frm, "Timer1_Tick", frm, EventArgs.Empty)
        Assert.Equal({"Tanks 12:30:00"}, Rows(list))

        ' A click on the name cell opens its text box; leaving the box renames the file.
        ClickList(list, 5, list.Items(0).Bounds.Top + 2)
        Dim editor As TextBox = CType(GetField(list, "txtEditor"), TextBox)
        Assert.True(editor.Visible)
        editor.Text = "Panzers"
        Dim seen As New List(Of String)
        Using AnswerDialogs("Yes", seen)
            ' The box may be left more than once (hiding it leaves it too): the rename happens once.
            CallPrivate(list, "TextBoxChangeTextHandler", editor, EventArgs.Empty)
            CallPrivate(list, "TextBoxChangeTextHandler", editor, EventArgs.Empty)
        End Using

        Assert.Empty(seen)
        Assert.Equal({"Panzers 12:30:00"}, Rows(list))
        Assert.True(File.Exists(Folder & "\tmp\Panzers.oob.xml"))
        Assert.False(File.Exists(Folder & "\tmp\Tanks.oob.xml"))

        ' A message box shown during a mouse-down takes its mouse-up; a right-click then shows
        ' only its menu and opens no editor.
        list.Focus()
        CallPrivate(list, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, list.Items(0).Bounds.Bottom + 20, 0))
        ClickList(list, 5, list.Items(0).Bounds.Top + 2, MouseButtons.Right)
        Assert.False(editor.Visible)

        ' A bad time right-clicked away is refused once; after its row's Delete, the hidden
        ' box's late Leave leaves the next row as it was.
        PlannerData.SelectedFileName = "Tigers"
        PlannerData.StartTime = "09:30:00"
        PlannerData.RouteChanged = True
        CallPrivate(frm, "Timer1_Tick", frm, EventArgs.Empty)
        list.Focus()
        ClickList(list, list.Columns(0).Width + 5, list.Items(0).Bounds.Top + 2)
        Dim timeBox As MaskedTextBox = CType(GetField(list, "mtbEditor"), MaskedTextBox)
        Assert.True(timeBox.Visible)
        timeBox.Text = "25:70:00"
        Using AnswerDialogs("OK", seen)
            ClickList(list, 5, list.Items(0).Bounds.Top + 2, MouseButtons.Right)
            list.Items(0).Remove()
            CallPrivate(list, "MaskedChangeTextHandler", timeBox, EventArgs.Empty)
        End Using
        Assert.Single(seen)
        Assert.Equal({"Tigers 09:30:00"}, Rows(list))

        ' Main closes the active screen when it opens another: the monitor hides until the quit.
        frm.Close()
        Assert.False(frm.IsDisposed)
        frm.CloseMonitoring()
        frm.Close()
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub MissionConvoysGetRowsWithTheirStartHours()
        Directory.CreateDirectory(Folder & "\Missions")
        File.WriteAllLines(Folder & "\Missions\Start_Hours.txt", {"Alpha;08:15:00", "Bravo;09:30:00"})
        Dim frm As New FrmFSXatWarMonitoring()
        PlannerData.RouteChanged = False

        PlannerData.MissionConvoys = New ArrayList({Folder & "\Missions\Alpha.oob.xml", Folder & "\Missions\Bravo.oob.xml"})
        CallPrivate(frm, "Timer1_Tick", frm, EventArgs.Empty)
        CallPrivate(frm, "Timer1_Tick", frm, EventArgs.Empty)

        Assert.Equal({"Alpha 08:15:00", "Bravo 09:30:00"}, Rows(CType(GetField(frm, "listViewConvoys"), ListView)))
        frm.CloseMonitoring()
        frm.Dispose()
    End Sub

End Class
