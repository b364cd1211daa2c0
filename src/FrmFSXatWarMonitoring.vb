''' <summary>
''' Lists the convoys and formations added to the simulation, each with its start time.
''' </summary>
Public Class FrmFSXatWarMonitoring

    Public distinctWaypoint As Boolean
    Private shownMissions As ArrayList

    Public Sub New()
        InitializeComponent()
        listViewConvoys.FullRowEdit = True
        listViewConvoys.AssignTextBoxType(-1, 0)
        listViewConvoys.AssignMaskedType(-1, 1)
        shownMissions = PlannerData.MissionConvoys
    End Sub

    ''' <summary>
    ''' Adds the convoy that Add Convoy or Add Formation handed over, and the convoys of a mission
    ''' that was downloaded or imported since the last tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs)
        If PlannerData.RouteChanged Then
            PlannerData.RouteChanged = False
            ' A replaced convoy or formation keeps its one row and shows its new start time.
            Dim row As ListViewItem = listViewConvoys.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) String.Equals(i.Text, PlannerData.SelectedFileName, StringComparison.OrdinalIgnoreCase))
            If row Is Nothing Then
                listViewConvoys.Items.Add(New ListViewItem(New String() {PlannerData.SelectedFileName, PlannerData.StartTime}))
            Else
                row.SubItems(1).Text = PlannerData.StartTime
            End If
        End If

        If PlannerData.MissionConvoys IsNot shownMissions Then
            shownMissions = PlannerData.MissionConvoys
            Dim startHours As New Hashtable
            Dim startFile As String = Application.StartupPath & "\Missions\Start_Hours.txt"
            If System.IO.File.Exists(startFile) Then
                For Each line As String In System.IO.File.ReadAllLines(startFile)
                    Dim fields() As String = line.Split(";"c)
                    If fields.Length > 1 Then startHours(fields(0)) = fields(1)
                Next
            End If
            For Each convoyFile As String In shownMissions
                Dim name As String = System.IO.Path.GetFileNameWithoutExtension(System.IO.Path.GetFileNameWithoutExtension(convoyFile))
                Dim startTime As String = If(startHours.ContainsKey(name), startHours(name).ToString(), "00:00:00")
                listViewConvoys.Items.Add(New ListViewItem(New String() {name, startTime}))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Main closes the active screen when it opens another; the monitor then only hides and keeps
    ''' its rows, until CloseMonitoring.
    ''' </summary>
    Private Sub FrmFSXatWarMonitoring_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If Timer1.Enabled AndAlso e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Under Mono, rows added while the monitor is hidden leave the rows' window over the column
    ''' headers; laying the list out again once it is shown puts the headers back on top.
    ''' </summary>
    Private Sub FrmFSXatWarMonitoring_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Visible Then
            listViewConvoys.View = View.List
            listViewConvoys.View = View.Details
        End If
    End Sub

    Public Sub CloseMonitoring()
        Timer1.Enabled = False
    End Sub

End Class
