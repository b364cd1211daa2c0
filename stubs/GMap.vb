' Plain stand-in for the GMap.NET map control library: a control with Web Mercator coordinates, overlays and markers drawn as dots, no tiles, no geocoder.

Namespace GMap.NET

  ''' <summary>
  ''' A point in degrees. ToString gives "{Lat=..., Lng=...}".
  ''' </summary>
  Public Structure PointLatLng
    Public Property Lat As Double
    Public Property Lng As Double

    Public Sub New(ByVal lat As Double, ByVal lng As Double)
      Me.Lat = lat
      Me.Lng = lng
    End Sub

    Public Overrides Function ToString() As String
      Return "{Lat=" & Lat.ToString() & ", Lng=" & Lng.ToString() & "}"
    End Function
  End Structure

  Public Enum AccessMode
    ServerAndCache
    ServerOnly
  End Enum

  Public Enum MouseWheelZoomType
    MousePositionAndCenter
  End Enum

  Public Enum GeoCoderStatusCode
    OK
    ZERO_RESULTS
  End Enum

  ''' <summary>
  ''' The control's tile manager. Only the access mode is kept; no tile is ever fetched.
  ''' </summary>
  Public Class GMaps
    Public Property Mode As AccessMode
  End Class

End Namespace

Namespace GMap.NET.MapProviders

  Public Class GMapProvider
    Public Property Copyright As String = ""
  End Class

  Public Class GMapProviders
    Public Shared ReadOnly OpenStreetMap As New GMapProvider
  End Class

End Namespace

Namespace GMap.NET.WindowsForms

  Public Enum HelperLineOptions
    DontShow
  End Enum

  Public Enum ScaleModes
    [Integer]
  End Enum

  Public Enum MarkerTooltipMode
    OnMouseOver
    Always
  End Enum

  ''' <summary>
  ''' A point shown on the map as a dot of DotColor.
  ''' </summary>
  Public MustInherit Class GMapMarker
    Public Property Position As PointLatLng
    Public Property Tag As Object
    Public Property ToolTipMode As MarkerTooltipMode
    Friend DotColor As Color = Color.Red

    Protected Sub New(ByVal position As PointLatLng)
      Me.Position = position
    End Sub
  End Class

  ''' <summary>
  ''' A named layer of markers. Adding or removing markers repaints the control it is on.
  ''' </summary>
  Public Class GMapOverlay
    Public ReadOnly Property Markers As New System.Collections.ObjectModel.ObservableCollection(Of GMapMarker)
    Friend Control As GMapControl

    ' The id names the overlay; nothing here looks overlays up by it.
    Public Sub New(ByVal id As String)
      AddHandler Markers.CollectionChanged, Sub(sender, e)
                                              If Control IsNot Nothing Then Control.Invalidate()
                                            End Sub
    End Sub

    Public Sub Clear()
      Markers.Clear()
    End Sub
  End Class

  ''' <summary>
  ''' A map with no tiles: the world square (256 px at zoom 0, doubling each level, Web Mercator)
  ''' is filled with EmptyTileColor, centred on Position, and every overlay's markers are drawn
  ''' over it as dots. A press and release on a dot raises OnMarkerClick.
  ''' </summary>
  Public Class GMapControl
    Inherits UserControl

    Private Const DotRadius As Integer = 5
    Private Const MaxLat As Double = 85.05112878

    Private mPosition As PointLatLng
    Private mZoom As Double
    Private pressedMarker As GMapMarker

    Public Event OnMarkerClick(ByVal item As GMapMarker, ByVal e As MouseEventArgs)

    Public Property Bearing As Single
    Public Property CanDragMap As Boolean
    Public Property EmptyTileColor As Color = Color.Navy
    Public Property GrayScaleMode As Boolean
    Public Property HelperLineOption As HelperLineOptions
    Public Property LevelsKeepInMemmory As Integer
    Public Property MarkersEnabled As Boolean
    Public Property MaxZoom As Integer
    Public Property MinZoom As Integer
    Public Property MouseWheelZoomType As MouseWheelZoomType
    Public Property NegativeMode As Boolean
    Public Property PolygonsEnabled As Boolean
    Public Property RetryLoadTile As Integer
    Public Property RoutesEnabled As Boolean
    Public Property ScaleMode As ScaleModes
    Public Property SelectedAreaFillColor As Color
    Public Property ShowTileGridLines As Boolean
    Public Property ShowCenter As Boolean
    Public Property MapProvider As GMap.NET.MapProviders.GMapProvider
    Public ReadOnly Property Manager As New GMaps
    Public ReadOnly Property Overlays As New System.Collections.ObjectModel.ObservableCollection(Of GMapOverlay)

    Public Sub New()
      DoubleBuffered = True
      AddHandler Overlays.CollectionChanged, AddressOf Overlays_CollectionChanged
    End Sub

    ''' <summary>
    ''' The point shown at the centre of the control.
    ''' </summary>
    Public Property Position As PointLatLng
      Get
        Return mPosition
      End Get
      Set(ByVal value As PointLatLng)
        mPosition = value
        Invalidate()
      End Set
    End Property

    Public Property Zoom As Double
      Get
        Return mZoom
      End Get
      Set(ByVal value As Double)
        mZoom = value
        Invalidate()
      End Set
    End Property

    ''' <summary>
    ''' There is no geocoder: nothing is found and Position stays where it is.
    ''' </summary>
    Public Function SetPositionByKeywords(ByVal keys As String) As GeoCoderStatusCode
      Return GeoCoderStatusCode.ZERO_RESULTS
    End Function

    Public Function FromLocalToLatLng(ByVal x As Integer, ByVal y As Integer) As PointLatLng
      Dim size As Double = WorldSize()
      Dim wx As Double = WorldX(mPosition.Lng, size) + x - Width / 2
      Dim wy As Double = WorldY(mPosition.Lat, size) + y - Height / 2
      Dim lat As Double = Math.Atan(Math.Sinh(Math.PI * (1 - 2 * wy / size))) * 180 / Math.PI
      Return New PointLatLng(lat, wx / size * 360 - 180)
    End Function

    Private Function WorldSize() As Double
      Return 256 * Math.Pow(2, mZoom)
    End Function

    Private Shared Function WorldX(ByVal lng As Double, ByVal size As Double) As Double
      Return (lng + 180) / 360 * size
    End Function

    Private Shared Function WorldY(ByVal lat As Double, ByVal size As Double) As Double
      Dim s As Double = Math.Sin(Math.Max(-MaxLat, Math.Min(MaxLat, lat)) * Math.PI / 180)
      Return (0.5 - Math.Log((1 + s) / (1 - s)) / (4 * Math.PI)) * size
    End Function

    Private Function ToLocal(ByVal p As PointLatLng) As PointF
      Dim size As Double = WorldSize()
      Return New PointF(CSng(WorldX(p.Lng, size) - WorldX(mPosition.Lng, size) + Width / 2),
                        CSng(WorldY(p.Lat, size) - WorldY(mPosition.Lat, size) + Height / 2))
    End Function

    Private Function Hits(ByVal marker As GMapMarker, ByVal x As Integer, ByVal y As Integer) As Boolean
      Dim p As PointF = ToLocal(marker.Position)
      Return (p.X - x) ^ 2 + (p.Y - y) ^ 2 <= DotRadius ^ 2
    End Function

    Private Sub Overlays_CollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
      If e.NewItems IsNot Nothing Then
        For Each overlay As GMapOverlay In e.NewItems
          overlay.Control = Me
        Next
      End If
      Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
      MyBase.OnPaint(e)
      Dim size As Double = WorldSize()
      Dim world As New RectangleF(CSng(Width / 2 - WorldX(mPosition.Lng, size)), CSng(Height / 2 - WorldY(mPosition.Lat, size)), CSng(size), CSng(size))
      world.Intersect(ClientRectangle)
      Using brush As New SolidBrush(EmptyTileColor)
        e.Graphics.FillRectangle(brush, world)
      End Using
      For Each overlay As GMapOverlay In Overlays
        For Each marker As GMapMarker In overlay.Markers
          Dim p As PointF = ToLocal(marker.Position)
          Using brush As New SolidBrush(marker.DotColor)
            e.Graphics.FillEllipse(brush, p.X - DotRadius, p.Y - DotRadius, 2 * DotRadius, 2 * DotRadius)
          End Using
          e.Graphics.DrawEllipse(Pens.White, p.X - DotRadius, p.Y - DotRadius, 2 * DotRadius, 2 * DotRadius)
        Next
      Next
    End Sub

    ' The marker under the press is found before the MouseDown handlers run, so a marker they add
    ' at that point is not taken for the clicked one.
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
      pressedMarker = Nothing
      For Each overlay As GMapOverlay In Overlays
        For Each marker As GMapMarker In overlay.Markers
          If Hits(marker, e.X, e.Y) Then pressedMarker = marker
        Next
      Next
      MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
      Dim clicked As GMapMarker = pressedMarker
      pressedMarker = Nothing
      If clicked IsNot Nothing AndAlso Hits(clicked, e.X, e.Y) Then
        RaiseEvent OnMarkerClick(clicked, e)
      End If
      MyBase.OnMouseUp(e)
    End Sub
  End Class

End Namespace

Namespace GMap.NET.WindowsForms.Markers

  Public Enum GMarkerGoogleType
    green_dot
    blue_dot
    red_pushpin
  End Enum

  ''' <summary>
  ''' A marker drawn as a dot in the colour its type names.
  ''' </summary>
  Public Class GMarkerGoogle
    Inherits GMapMarker

    Public Sub New(ByVal position As PointLatLng, ByVal type As GMarkerGoogleType)
      MyBase.New(position)
      Select Case type
        Case GMarkerGoogleType.green_dot
          DotColor = Color.LimeGreen
        Case GMarkerGoogleType.blue_dot
          DotColor = Color.DodgerBlue
        Case Else
          DotColor = Color.Red
      End Select
    End Sub
  End Class

End Namespace
