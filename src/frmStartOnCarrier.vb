' Lets the user choose a carrier, its model, a deck position and a start point on a map, then
' hands that choice to PlannerData. When the map control loads, the form fills the formation list
' and picks a loader. Carriers come either from the sections of PA.cfg, filtered by installed
' folders, or from a formation's tmp\<name>.oob.xml file matched against PlannerData.IniSections.
' Picking a carrier fills its positions and models. Picking a position parses the carrier's
' coordinates and derives a distance and an angle. btnValidChoice packs these values into
' PlannerData.CarrierStartItems, and a SimConnect session is served through DefWndProc and Timer2
' until disconnect runs.
Imports Microsoft.FlightSimulator.SimConnect
Imports System.Runtime.InteropServices

''' <summary>
''' class to display Start On Carrier interface
''' </summary>
Partial Public Class frmStartOnCarrier
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Custom window message. DefWndProc uses it as the signal to pump SimConnect messages instead of
  ''' doing default handling.
  ''' </summary>
  Private Const wm_Get_Frame As Integer = &H402

  ''' <summary>
  ''' Created in gMapControl1_Load. Every placement clears it before adding, so it holds at most one
  ''' marker added by this form.
  ''' </summary>
  Private MyOverlay As GMap.NET.WindowsForms.GMapOverlay
  ''' <summary>
  ''' Marker whose tooltip is currently pinned by a right click in OnMarkerClick_Carrier.
  ''' </summary>
  Private gCarrierUserMarker As GMap.NET.WindowsForms.GMapMarker
  Private gCarrierMarkerType As GMap.NET.WindowsForms.Markers.GMarkerGoogleType
  ''' <summary>
  ''' True while the left mouse button is held over the map. MouseDown sets it, MouseUp clears it,
  ''' and MouseMove refreshes the map only while it is set.
  ''' </summary>
  Private gFlagButton1 As Boolean
  Private gCarrierAltitude As Integer
  ''' <summary>
  ''' Start latitude. It is written by a map right click, by txtlat validation and by UFO carrier
  ''' selection, and btnValidChoice reads it.
  ''' </summary>
  Private gLatitudeUser As Double
  Private gLongitudeUser As Double
  ''' <summary>
  ''' Angle from the origin to the carrier position, set in cmbPosition_SelectedIndexChanged.
  ''' </summary>
  Private gheadingDiffUserPlane As Double
  Private gProxAirportDiffUserPlane As Double
  ''' <summary>
  ''' Carrier latitude, longitude, altitude and heading, parsed from the selected position's INI
  ''' value.
  ''' </summary>
  Private gLatitudeCarrier As Double
  Private gLongitudeCarrier As Double
  Private gAltitudeCarrier As Double
  Private gCarrierHeading As Double
  Private sCarrierPath As String
  ''' <summary>
  ''' Model names filled in UFO mode, in the same order as cmbCarrier's items.
  ''' </summary>
  Private lstModeltitles As ArrayList
  Private gCarrierObjID As UInteger
  Private gobjOOB As IniFile
  Private gsimConnect As SimConnect

  Private fs As IntPtr = IntPtr.Zero
  ''' <summary>
  ''' Coordinate strings in UFO mode, indexed by cmbCarrier.SelectedIndex.
  ''' </summary>
  Private lstlatsUFOCarriers As New ArrayList
  Private lstlongsUFOCarriers As New ArrayList
  ''' <summary>
  ''' Only its Bank member is read, in btnValidChoice.
  ''' </summary>
  Private gCarrierInitPosStruct As New SIMCONNECT_DATA_INITPOSITION

  Public Sub New()

    System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
    System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US")

    '
    ' The Me.InitializeComponent call is required for Windows Forms designer support.
    '
    Me.InitializeComponent()
    ' Runs before the map's Load handler reads PlannerData.
    PlannerData.FindSimulator()

    AddHandler gMapControl1.OnMarkerClick, AddressOf OnMarkerClick_Carrier

    ' Only btnValidChoice sets this to True, so closing the form any other way leaves it False.
    PlannerData.CarrierReady = False
    Me.Refresh()
  End Sub


  Private Sub initAutoCompleteSource()

    ' Rereads PA.cfg on each call. A section becomes a carrier only when its "path" key names an
    ' existing folder under SimRoot\Simobjects\Boats.
    cmbCarrier.Items.Clear()
    cmbModel.Items.Clear()
    cmbPosition.Items.Clear()
    txtlat.Text = ""
    txtlon.Text = ""
    ''refresh data about default carrier
    PlannerData.Ini = New IniFile(Application.StartupPath & "\PA.cfg")
    'search for carrier folder path
    Dim lstCarriers() As String = PlannerData.Ini.GetSections

    ' If PA.cfg has no sections, the lists stay empty and no message is shown.
    If (lstCarriers IsNot Nothing) Then
      For Each strCarriers As String In lstCarriers
        sCarrierPath = PlannerData.SimRoot & "\Simobjects\Boats\" & PlannerData.Ini.GetValue(strCarriers, "path").ToString
        If IO.Directory.Exists(sCarrierPath) Then
          cmbCarrier.Items.Add(strCarriers)
        Else
          MessageBox.Show("The " & strCarriers & " carrier seems not be installed in " & sCarrierPath, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
      Next

      If cmbCarrier.Items.Count > 0 Then
        ' Selecting the first carrier raises cmbCarrier's SelectedIndexChanged, which fills its
        ' positions and models.
        cmbCarrier.SelectedIndex = 0
      Else
        MessageBox.Show("It seems there non referenced Carrier in " & PlannerData.Ini.FilePath & " !", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
    End If
  End Sub



  Private Sub InitAutoCompleteSource_withUFO()

    cmbCarrier.Items.Clear()
    cmbModel.Items.Clear()
    cmbPosition.Items.Clear()
    txtlat.Text = ""
    txtlon.Text = ""
    lstlatsUFOCarriers.Clear()
    lstlongsUFOCarriers.Clear()

    ' modelName values and position coordinates come from two separate XPath queries and are
    ' paired by index. Each BoatUnitCool is therefore expected to have exactly one position child.
    lstModeltitles = New ArrayList
    Dim lstmodelName As New ArrayList

    Dim lstlatitudes As New ArrayList
    Dim lstLongitudes As New ArrayList


    Dim xmlDocument As New Xml.XmlDocument
    ' With no resolver, loading the file fetches no external resources.
    xmlDocument.XmlResolver = Nothing
    xmlDocument.Load(Application.StartupPath & "\tmp\" & cmbformation.Text & ".oob.xml")

    For Each node As Xml.XmlNode In xmlDocument.SelectNodes("/boatUnits/BoatUnitCool")

      lstmodelName.Add(node("modelName").InnerText)

    Next

    For Each node As Xml.XmlNode In xmlDocument.SelectNodes("/boatUnits/BoatUnitCool/position")
      lstlatitudes.Add(node("latitude").InnerText)
      lstLongitudes.Add(node("longitude").InnerText)
    Next

    ' For each INI section, the first unit whose model name contains the section name is taken.
    ' cmbCarrier, lstModeltitles and both coordinate lists are appended together, so index i in
    ' each refers to the same carrier.
    For Each str As String In PlannerData.IniSections

      Dim modelNames() As String = CType(lstmodelName.ToArray(GetType(String)), String())
      Dim modelIndex As Integer = GetIndex(modelNames, str)
      If modelIndex <> -1 Then
        cmbCarrier.Items.Add(str)
        lstModeltitles.Add(lstmodelName(modelIndex))
        Dim strLatitude As String = lstlatitudes(modelIndex).ToString
        ' Overwritten on every match. The selection handler replaces it afterwards.
        txtlat.Text = strLatitude
        lstlatsUFOCarriers.Add(strLatitude)
        lstlongsUFOCarriers.Add(lstLongitudes(modelIndex).ToString)

      End If


    Next

    If cmbCarrier.Items.Count > 0 Then
      cmbCarrier.SelectedIndex = 0
      ' cmbModel must already hold at least one item when this index is set.
      cmbModel.SelectedIndex = 0
    Else

      ' When no section matches, the combos are left blank.
      cmbCarrier.Text = ""
      cmbModel.Text = ""
      cmbPosition.Text = ""


    End If

  End Sub

  ''' <summary>
  ''' get index from array string corresponding to string parameter
  ''' </summary>
  ''' <param name="items"></param>
  ''' <param name="text"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function GetIndex(ByVal items() As String, ByVal text As String) As Integer

    ' Case-sensitive substring search where the first hit wins. Searching "B" in {"A", "AB"}
    ' returns 1. An empty array or no match returns -1, and an empty text matches index 0.
    For i As Integer = 0 To items.Length - 1
      If items(i).IndexOf(text) <> -1 Then
        Return i
      End If
    Next
    Return -1
  End Function

  ''' <summary>
  ''' Interceptor to pick up the message prior to the Form handling it.
  ''' All other messages are passed on via MyBase.DefWndProc(ByRef m As Message)
  ''' </summary>
  ''' <param name="m"></param>
  ''' <remarks></remarks>
  Protected Overrides Sub DefWndProc(ByRef m As Message)
    ' Frame messages are consumed here and never reach the base handler. Without a session they
    ' are simply dropped. ReceiveMessage dispatches the queued SimConnect messages to the
    ' session's handlers.
    If m.Msg = wm_Get_Frame Then
      If gsimConnect IsNot Nothing Then

        gsimConnect.ReceiveMessage()


      End If
    Else
      MyBase.DefWndProc(m)
    End If
  End Sub

  Private Sub btnConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub

  Private Sub btnStartOnCarrier_Click(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub

  ''' <summary>
  ''' select the carrier
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmbCarrier_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ' In "None" mode, positions come from INI keys containing "pos" in any case, and models come
    ' from the carrier's sim.cfg. The method then exits before touching the UFO lists.
    If cmbformation.Text = "None" Then

      Dim sLines() As String = PlannerData.Ini.GetKeys(cmbCarrier.Text)
      If (sLines IsNot Nothing) Then
        cmbPosition.Items.Clear()
        For Each sLine As String In sLines
          If sLine.ToLower.Contains("pos") Then
            cmbPosition.Items.Add(sLine)
            ' This is reassigned on every match, but only the first assignment changes the index,
            ' so the first "pos" key stays selected.
            cmbPosition.SelectedIndex = 0
          End If
        Next
      End If

      RefreshModelList()
      Exit Sub
    End If

    cmbPosition.Items.Clear()

    Dim lstTitles() As String
    Dim iTitle As Integer

    ' In UFO mode the model combo shows only the model matched to this carrier.
    If lstModeltitles.Count > 0 Then
      lstTitles = CType(lstModeltitles.ToArray(GetType(String)), String())

      iTitle = GetIndex(lstTitles, cmbCarrier.Text)

      If iTitle <> -1 Then
        cmbModel.Items.Clear()

        cmbModel.Items.Add(lstModeltitles(iTitle))
        cmbModel.SelectedIndex = 0

      End If


    End If

    ''append group of boats
    Dim sPositions() As String = PlannerData.Ini.GetKeys(cmbCarrier.Text)
    If (sPositions IsNot Nothing) Then

      For Each sLine As String In sPositions
        If sLine.ToLower.Contains("pos") Then
          cmbPosition.Items.Add(sLine)
          cmbPosition.SelectedIndex = 0
        End If
      Next

    End If

    ' SelectedIndex lines up with the UFO coordinate lists because all of them were appended in
    ' the same loop. For example, the second carrier reads element 1 of each list.
    txtlat.Text = lstlatsUFOCarriers(cmbCarrier.SelectedIndex).ToString
    txtlon.Text = lstlongsUFOCarriers(cmbCarrier.SelectedIndex).ToString
    gLatitudeUser = Convert.ToDouble(txtlat.Text)
    gLongitudeUser = Convert.ToDouble(txtlon.Text)

    Dim position As New GMap.NET.PointLatLng(Convert.ToDouble(txtlat.Text), Convert.ToDouble(txtlon.Text))
    Dim MyMarker1 As GMap.NET.WindowsForms.Markers.GMarkerGoogle
    ' A marker is placed and the map recentred only once gMapControl1_Load has created the
    ' overlay.
    If MyOverlay IsNot Nothing Then
      Me.MyOverlay.Markers.Clear()
      gCarrierMarkerType = GMap.NET.WindowsForms.Markers.GMarkerGoogleType.green_dot
      MyMarker1 = New GMap.NET.WindowsForms.Markers.GMarkerGoogle(position, gCarrierMarkerType)
      Me.MyOverlay.Markers.Add(MyMarker1)
      Me.gMapControl1.Position = position
    End If

  End Sub

  ''' <summary>
  ''' select the position on the carrier
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmbPosition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Expects at least four comma-separated numbers in the order latitude, longitude, altitude,
    ' heading, for example "1.5,2.5,60,90".
    Dim strPosition As String = PlannerData.Ini.GetValue(cmbCarrier.Text, cmbPosition.Text).ToString
    Dim position() As String
    Dim p1, p2 As Point
    position = strPosition.Split(CChar(","))

    If position IsNot Nothing Then
      gLatitudeCarrier = Convert.ToDouble(position(0))
      gLongitudeCarrier = Convert.ToDouble(position(1))
      gAltitudeCarrier = Convert.ToDouble(position(2))
      gCarrierHeading = Convert.ToDouble(position(3))
      'Call the function for calculate angle and distance bearing
      p1 = New Point(0, 0)
      ' Convert.ToInt32 rounds to the nearest integer, with halves going to even. Latitude 3.4 and
      ' longitude 4.4 become (3,4), and the distance from the origin is 5.
      p2 = New Point(Convert.ToInt32(gLatitudeCarrier), Convert.ToInt32(gLongitudeCarrier))
      gProxAirportDiffUserPlane = Distance_2Points_NoExit(p1, p2)
      ' Latitude is used as x and longitude as y. Latitude 1 and longitude 1 give 45.
      gheadingDiffUserPlane = angleToEast(0, 0, gLatitudeCarrier, gLongitudeCarrier)
    End If
  End Sub

  ''' <summary>
  ''' Straight-line distance between two integer points. Argument order does not change the result.
  ''' </summary>
  Public Shared Function Distance_2Points_NoExit(ByVal PtA As Point, ByVal PtB As Point) As Double
    'Get difference in x and y
    Dim xDiff As Double = PtA.X - PtB.X
    Dim yDiff As Double = PtA.Y - PtB.Y
    Dim pyRes As Double = Math.Sqrt((xDiff * xDiff) + (yDiff * yDiff))
    Return pyRes
  End Function

  ''' <summary>
  ''' Angle of the vector from (x1,y1) to (x2,y2), counterclockwise from the positive x axis and
  ''' normalised to [0,360). Atan2 returns a value in (-180,180], so (0,-1) gives -90, which becomes
  ''' 270. A zero vector gives 0.
  ''' </summary>
  Private Shared Function angleToEast(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double

    ' Degrees per radian, 180/π.
    Const RAD2DEG As Double = 57.29577951308232
    ' angle in degrees
    Dim xDiff As Double = x2 - x1
    Dim yDiff As Double = y2 - y1
    Dim dRes As Double = Math.Atan2(yDiff, xDiff) * RAD2DEG

    If (dRes < 0.0) Then
      dRes += 360.0
    End If

    Return dRes

  End Function

  Private Sub OnMarkerClick_Carrier(ByVal item As GMap.NET.WindowsForms.GMapMarker, ByVal e As System.Windows.Forms.MouseEventArgs)
    ' A right click on a marker with a Tag pins its tooltip and returns the previously pinned
    ' marker to OnMouseOver. Markers without a Tag are ignored.
    If (e.Button = Windows.Forms.MouseButtons.Right) Then
      If (item.Tag IsNot Nothing) Then
        If (gCarrierUserMarker IsNot Nothing) Then
          gCarrierUserMarker.ToolTipMode = GMap.NET.WindowsForms.MarkerTooltipMode.OnMouseOver
          gCarrierUserMarker = Nothing
        End If
        gCarrierUserMarker = item
        gCarrierUserMarker.ToolTipMode = GMap.NET.WindowsForms.MarkerTooltipMode.Always
      End If
    End If
  End Sub

  ''' <summary>
  ''' Load the map
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub gMapControl1_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Tiles are fetched from the server and cached. The zoom range is 1 to 17, starting at 2.
    Me.gMapControl1.Manager.Mode = GMap.NET.AccessMode.ServerAndCache
    ' Centres the map by geocoding the keyword.
    Me.gMapControl1.SetPositionByKeywords("Libya")
    Me.gMapControl1.MapProvider = GMap.NET.MapProviders.GMapProviders.OpenStreetMap
    Me.gMapControl1.MapProvider.Copyright = ""
    Me.gMapControl1.MinZoom = 1
    Me.gMapControl1.MaxZoom = 17
    Me.gMapControl1.Zoom = 2
    MyOverlay = New GMap.NET.WindowsForms.GMapOverlay("OverlayOne")
    Me.gMapControl1.Overlays.Add(MyOverlay)
    Me.gMapControl1.ShowCenter = False

    'Refresh the list of Ufos Carriers
    If PlannerData.FormationNames.Count > 0 Then


      ' "None" is appended last, so index 0 selects the first formation file. This makes UFO mode
      ' the default whenever any formation exists.
      For Each fileStr As String In PlannerData.FormationNames
        'add files name to combobox
        Me.cmbformation.Items.Add(fileStr)
      Next
      Me.cmbformation.Items.Add("None")
      cmbformation.SelectedIndex = 0


      InitAutoCompleteSource_withUFO()
    Else
      cmbformation.Items.Add("None")
      cmbformation.SelectedIndex = 0
      ' With no formations, only PA.cfg carriers are offered.
      initAutoCompleteSource()
    End If


  End Sub


  Private Sub gMapControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    ' A right click replaces the marker at the clicked point and copies its coordinates into the
    ' shared start point and both text boxes.
    If e.Button = Windows.Forms.MouseButtons.Right Then
      Me.MyOverlay.Markers.Clear()
      gCarrierMarkerType = GMap.NET.WindowsForms.Markers.GMarkerGoogleType.green_dot
      Dim MyMarker1 As New GMap.NET.WindowsForms.Markers.GMarkerGoogle(Me.gMapControl1.FromLocalToLatLng(e.X, e.Y), gCarrierMarkerType)
      Me.MyOverlay.Markers.Add(MyMarker1)


      gLatitudeUser = Me.gMapControl1.FromLocalToLatLng(e.X, e.Y).Lat
      gLongitudeUser = Me.gMapControl1.FromLocalToLatLng(e.X, e.Y).Lng
      txtlat.Text = gLatitudeUser.ToString
      txtlon.Text = gLongitudeUser.ToString
    End If

    If e.Button = Windows.Forms.MouseButtons.Left Then
      gFlagButton1 = True
    End If

  End Sub

  Private Sub gMapControl1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Dim position As String = (Me.gMapControl1.FromLocalToLatLng(e.X, e.Y)).ToString
    ' Strips the first and last characters of the point's text form before showing it.
    lablatlon.Text = position.Substring(1, position.Length - 2)

    If e.Button = Windows.Forms.MouseButtons.Left Then
      If gFlagButton1 Then
        Me.gMapControl1.Refresh()
      End If
    End If
  End Sub

  Private Sub gMapControl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    If e.Button = Windows.Forms.MouseButtons.Left Then
      gFlagButton1 = False
    End If
  End Sub

  ''' <summary>
  ''' Resets the buttons so only Connect is usable and marks the state red.
  ''' </summary>
  Private Sub btnDisconnect_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    ''disconnect server Simconnect
    disconnect()
    btnDisconnect.Enabled = False
    btnConnect.Enabled = True
    btnStartOnCarrier.Enabled = False
    lblNotConnectedTo.Text = "Disconnected to " & PlannerData.SimName
    lblQuoted.BackColor = System.Drawing.Color.Red

    btnConnect.Visible = True
  End Sub

  ''' <summary>
  ''' disconnect server Simconnect
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub disconnect()

    ' The timer is stopped first, so no Timer2 tick runs after gsimConnect is set to Nothing.
    Timer2.Enabled = False

    If gsimConnect IsNot Nothing Then

      gsimConnect.Dispose()
      gsimConnect = Nothing


    End If
  End Sub

  Private Sub frmStartOnCarrier_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
    'disconnect from SimConnect server
    disconnect()
    ' Closing always disconnects and returns to the main form, whether or not a choice was
    ' validated.
    Main.RestoreMainForm()

  End Sub

  ''' <summary>
  ''' fill the model list from the sim.cfg of the selected carrier
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub RefreshModelList()
    Dim strTitle As String = ""
    cmbModel.Items.Clear()
    ' The "path" key is relative to the Boats folder. A title is kept when it contains the carrier
    ' name (case-sensitive) or parses as a number, so a title "12" is listed.
    sCarrierPath = PlannerData.Ini.GetValue(cmbCarrier.Text, "path").ToString
    gobjOOB = New IniFile(PlannerData.SimRoot & "\Simobjects\Boats\" & sCarrierPath & "\sim.cfg")
    Dim lstSections() As String = gobjOOB.GetSections

    If lstSections IsNot Nothing Then
      For Each strSection As String In lstSections
        strTitle = gobjOOB.GetValue(strSection, "title").ToString
        If strTitle <> "" AndAlso (strTitle.Contains(cmbCarrier.Text) Or IsNumber(strTitle)) Then
          cmbModel.Items.Add(strTitle)
        End If
      Next
    End If

    If cmbModel.Items.Count > 0 Then
      cmbModel.SelectedIndex = 0
    End If
  End Sub

  Public Shared Function IsNumber(ByVal value As Object) As Boolean
    Dim result As Boolean
    Dim number As Double
    ' Accepts any number style under invariant formatting. "1,000" gives True, "abc" gives False,
    ' and Nothing converts to "" and gives False.
    result = Double.TryParse(Convert.ToString(value), Globalization.NumberStyles.Any, Globalization.NumberFormatInfo.InvariantInfo, number)
    Return result
  End Function

  Private Sub txtlat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Dim keyChar As Char = e.KeyChar
    ' Allows digits, backspace and a single '.'. A typed minus sign is rejected, so negative
    ' values arrive only through other paths, such as a map click.
    If keyChar = "."c AndAlso txtlat.Text.IndexOf("."c) <> -1 Then
      e.Handled = True
      Exit Sub
    End If
    If Not Char.IsDigit(keyChar) AndAlso keyChar <> ControlChars.Back AndAlso keyChar <> "."c Then
      e.Handled = True
    End If
  End Sub

  Private Sub txtlon_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Dim keyChar As Char = e.KeyChar
    ' Same filter as for latitude: digits, backspace and one '.'.
    If keyChar = "."c AndAlso txtlon.Text.IndexOf("."c) <> -1 Then
      e.Handled = True
      Exit Sub
    End If
    If Not Char.IsDigit(keyChar) AndAlso keyChar <> ControlChars.Back AndAlso keyChar <> "."c Then
      e.Handled = True
    End If
  End Sub

  Private Sub txtlat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    ' Keys.Return and Keys.Enter are the same value. Enter moves focus from latitude to longitude,
    ' and then to the map.
    If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Enter Then
      txtlon.Focus()
    End If
  End Sub

  Private Sub txtlon_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Enter Then
      gMapControl1.Focus()
    End If
  End Sub

  Private Sub txtlat_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Latitude changes only for numeric text. The marker is redrawn with the current
    ' gLongitudeUser, which may come from an earlier click or selection.
    If IsNumber(txtlat.Text) Then
      gLatitudeUser = Convert.ToDouble(txtlat.Text)
    End If
    If txtlon.Text <> "" Then
      Dim position As New GMap.NET.PointLatLng(gLatitudeUser, gLongitudeUser)
      Me.MyOverlay.Markers.Clear()
      gCarrierMarkerType = GMap.NET.WindowsForms.Markers.GMarkerGoogleType.green_dot
      Dim MyMarker1 As New GMap.NET.WindowsForms.Markers.GMarkerGoogle(position, gCarrierMarkerType)
      Me.MyOverlay.Markers.Add(MyMarker1)
    End If
  End Sub

  Private Sub txtlon_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Mirror of txtlat_Validated. The marker is redrawn only when latitude text is present.
    If IsNumber(txtlon.Text) Then
      gLongitudeUser = Convert.ToDouble(txtlon.Text)
    End If
    If txtlat.Text <> "" Then
      Dim position As New GMap.NET.PointLatLng(gLatitudeUser, gLongitudeUser)
      Me.MyOverlay.Markers.Clear()
      gCarrierMarkerType = GMap.NET.WindowsForms.Markers.GMarkerGoogleType.green_dot
      Dim MyMarker1 As New GMap.NET.WindowsForms.Markers.GMarkerGoogle(position, gCarrierMarkerType)
      Me.MyOverlay.Markers.Add(MyMarker1)
    End If
  End Sub

  ''' <summary>
  ''' Set the altitude data definition on a sim object
  ''' </summary>
  ''' <param name="objectID">item of Aircraft in the current SimConnect instance.</param>
  ''' <param name="radius">value to set.</param>
  ''' <remarks></remarks>
  Public Sub SetDataOnSimObject_Boat_WithDefinitions_Version1(ByVal objectID As UInteger, ByVal radius As Double)

    ' DEFINITIONS.Altitude has to be defined on gsimConnect before this call, and gsimConnect must
    ' not be Nothing.
    gsimConnect.SetDataOnSimObject(DEFINITIONS.Altitude, objectID, SIMCONNECT_DATA_SET_FLAG.DEFAULT, radius)

  End Sub

  Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub

  ''' <summary>
  ''' Set the altitude data on the carrier at each tick
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Each tick writes 50 to the carrier object's Altitude definition.
    SetDataOnSimObject_Boat_WithDefinitions_Version1(gCarrierObjID, 50)

  End Sub


  ''' <summary>
  ''' select the formation
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub cmbformation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Clears everything before reloading. "None" reuses the loaded PlannerData.Ini rather than
    ' rereading PA.cfg, enables StartOnCarrier and disables ValidChoice. A formation does the
    ' reverse.
    cmbCarrier.Items.Clear()
    cmbModel.Items.Clear()
    cmbPosition.Items.Clear()
    txtlat.Text = ""
    txtlon.Text = ""

    If cmbformation.Text = "None" Then

      btnStartOnCarrier.Enabled = True
      ' gMapControl1_Load creates MyOverlay before it fills the formation list, so the overlay
      ' exists when this runs from there.
      MyOverlay.Clear()
      btnValidChoice.Enabled = False

      'search for carrier folder path
      Dim lstCarriers() As String = PlannerData.Ini.GetSections

      If (lstCarriers IsNot Nothing) Then
        For Each strCarriers As String In lstCarriers
          sCarrierPath = PlannerData.SimRoot & "\Simobjects\Boats\" & PlannerData.Ini.GetValue(strCarriers, "path").ToString
          If IO.Directory.Exists(sCarrierPath) Then
            cmbCarrier.Items.Add(strCarriers)
          Else
            MessageBox.Show("The " & strCarriers & " carrier seems not be installed in " & sCarrierPath, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
          End If
        Next

        If (cmbCarrier.Items.Count > 0) Then
          cmbCarrier.SelectedIndex = 0
        End If
      End If

    Else

      btnStartOnCarrier.Enabled = False
      btnValidChoice.Enabled = True

      InitAutoCompleteSource_withUFO()

    End If

  End Sub

  ''' <summary>
  ''' Close the form
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Me.Close()

  End Sub

  ''' <summary>
  ''' validate the choice
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub btnValidChoice_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    ' The order of CarrierStartItems forms a positional contract: model, position, latitude,
    ' longitude, altitude, heading, bank, 0, 0, 1, distance, angle.
    PlannerData.CarrierReady = True
    PlannerData.CarrierStartItems = New ArrayList

    PlannerData.CarrierStartItems.Add(cmbModel.Text)
    PlannerData.CarrierStartItems.Add(cmbPosition.Text)
    PlannerData.CarrierStartItems.Add(gLatitudeUser)
    PlannerData.CarrierStartItems.Add(gLongitudeUser)
    ' Lifts the start slightly above the deck. An altitude of 60 becomes 60.1.
    PlannerData.CarrierStartItems.Add(gAltitudeCarrier + 0.1)
    PlannerData.CarrierStartItems.Add(gCarrierHeading)
    PlannerData.CarrierStartItems.Add(gCarrierInitPosStruct.Bank)
    PlannerData.CarrierStartItems.Add(0)
    PlannerData.CarrierStartItems.Add(0)
    PlannerData.CarrierStartItems.Add(1)
    PlannerData.CarrierStartItems.Add(gProxAirportDiffUserPlane)
    PlannerData.CarrierStartItems.Add(gheadingDiffUserPlane)

    Me.Close()

  End Sub

  Private Sub cmbPosition_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    ' For carriers whose name contains "CVN6", the deck diagram replaces the map while a position
    ' is being chosen. cmbPosition_Validated swaps them back.
    If cmbCarrier.Text.Contains("CVN6") Then
      pictPosAircrafts.Image = My.Resources.CVN68Nimitz
      gMapControl1.Visible = False
      pictPosAircrafts.Visible = True
    End If

  End Sub

  Private Sub cmbPosition_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    If cmbCarrier.Text.Contains("CVN6") Then
      gMapControl1.Visible = True
      pictPosAircrafts.Visible = False
    End If
  End Sub

  ''' <summary>
  ''' Sequential with Pack 1, so the eight doubles lie back to back in 64 bytes when marshalled.
  ''' </summary>
  <StructLayout(LayoutKind.Sequential, Pack:=1)>
  Private Structure StructDatasCarriers
    Public altitude As Double
    Public Latitude As Double
    Public Longitude As Double
    Public pitch As Double
    Public bank As Double
    Public heading As Double
    Public groundSpeed As Double
    Public verticalSpeed As Double
  End Structure

  <StructLayout(LayoutKind.Sequential, Pack:=1)>
  Private Structure StructInitDatasCarriers
    ''' <summary>
    ''' A single 8-byte double.
    ''' </summary>
    Public init As Double
  End Structure

  Private Enum STCrequestID As Integer
    ''' <summary>
    ''' Request ID for the carrier position.
    ''' </summary>
    posCarrier = 0
  End Enum

  Private Enum DEFINITIONS As Integer
    Current = 0
    ''' <summary>
    ''' Data definition ID used by SetDataOnSimObject_Boat_WithDefinitions_Version1.
    ''' </summary>
    Altitude = 1
  End Enum

End Class
