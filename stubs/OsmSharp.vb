' Plain stand-in for the OsmSharp library (coordinates, router, map layers, MapCSS, PBF reading and the WinForms MapControl): only what the program calls; a clicked point resolves to itself, routes join the points in order, the PBF map is opened but not drawn.

Namespace OsmSharp.Math.Geo

    Public Class GeoCoordinate

        Private ReadOnly _latitude As Double
        Private ReadOnly _longitude As Double

        Public Sub New(ByVal latitude As Double, ByVal longitude As Double)
            _latitude = latitude
            _longitude = longitude
        End Sub

        Public ReadOnly Property Latitude As Double
            Get
                Return _latitude
            End Get
        End Property

        Public ReadOnly Property Longitude As Double
            Get
                Return _longitude
            End Get
        End Property

        ' Callers compare with Nothing, so Nothing equals only Nothing.
        Public Shared Operator =(ByVal a As GeoCoordinate, ByVal b As GeoCoordinate) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a.Latitude = b.Latitude AndAlso a.Longitude = b.Longitude
        End Operator

        Public Shared Operator <>(ByVal a As GeoCoordinate, ByVal b As GeoCoordinate) As Boolean
            Return Not a = b
        End Operator

    End Class

End Namespace

Namespace OsmSharp.Math.Geo.Projections

    ' Spherical Web Mercator: world pixels at a zoom level, 256 pixels a tile.
    Public Class WebMercator

        Friend Sub ToPixel(ByVal coordinate As GeoCoordinate, ByVal zoom As Double, ByRef x As Double, ByRef y As Double)
            Dim size As Double = 256.0 * System.Math.Pow(2.0, zoom)
            Dim lat As Double = System.Math.Max(-85.05112878, System.Math.Min(85.05112878, coordinate.Latitude))
            Dim sinLat As Double = System.Math.Sin(lat * System.Math.PI / 180.0)
            x = (coordinate.Longitude + 180.0) / 360.0 * size
            y = (0.5 - System.Math.Log((1.0 + sinLat) / (1.0 - sinLat)) / (4.0 * System.Math.PI)) * size
        End Sub

        Friend Function ToCoordinate(ByVal x As Double, ByVal y As Double, ByVal zoom As Double) As GeoCoordinate
            Dim size As Double = 256.0 * System.Math.Pow(2.0, zoom)
            Dim n As Double = System.Math.PI - 2.0 * System.Math.PI * y / size
            Dim lat As Double = System.Math.Atan(System.Math.Sinh(n)) * 180.0 / System.Math.PI
            Return New GeoCoordinate(lat, x / size * 360.0 - 180.0)
        End Function

    End Class

End Namespace

Namespace OsmSharp.Osm.PBF.Streams

    ' The map file is opened but not read: nothing routes on or draws its ways.
    Public Class PBFOsmStreamSource

        Public Sub New(ByVal stream As System.IO.Stream)
            stream.Close()
        End Sub

    End Class

End Namespace

Namespace OsmSharp.Osm.Data.Memory

    Public Class MemoryDataSource

        ' The map file is opened but not read: the map layer draws nothing.
        Public Shared Function CreateFromPBFStream(ByVal stream As System.IO.Stream) As MemoryDataSource
            stream.Close()
            Return New MemoryDataSource()
        End Function

    End Class

End Namespace

Namespace OsmSharp.Routing

    Public Class Vehicle

        Public Shared ReadOnly Car As New Vehicle()

    End Class

    Public Class RouterPoint

        Private ReadOnly _location As OsmSharp.Math.Geo.GeoCoordinate

        Friend Sub New(ByVal location As OsmSharp.Math.Geo.GeoCoordinate)
            _location = location
        End Sub

        Public ReadOnly Property Location As OsmSharp.Math.Geo.GeoCoordinate
            Get
                Return _location
            End Get
        End Property

    End Class

    Public Class Router

        ''' <summary>
        ''' Both arguments are ignored and no routing graph is built, unlike OsmSharp, whose
        ''' CreateLiveFrom builds its graph from the source's ways with the interpreter; the Resolve
        ''' and Calculate methods below therefore have no roads to work with.
        ''' </summary>
        Public Shared Function CreateLiveFrom(ByVal source As OsmSharp.Osm.PBF.Streams.PBFOsmStreamSource,
                                              ByVal interpreter As OsmSharp.Routing.Osm.Interpreter.OsmRoutingInterpreter) As Router
            Return New Router()
        End Function

        ' With no road network, every point resolves to itself.
        Public Function Resolve(ByVal vehicle As Vehicle, ByVal coordinate As OsmSharp.Math.Geo.GeoCoordinate) As RouterPoint
            If coordinate Is Nothing Then Return Nothing
            Return New RouterPoint(coordinate)
        End Function

        ''' <summary>
        ''' searchDistance is ignored, so a point that is not Nothing always resolves, to itself.
        ''' OsmSharp's Resolve gives Nothing when no routable point lies within the search distance.
        ''' </summary>
        Public Function Resolve(ByVal vehicle As Vehicle, ByVal searchDistance As Single, ByVal coordinate As OsmSharp.Math.Geo.GeoCoordinate) As RouterPoint
            Return Resolve(vehicle, coordinate)
        End Function

        ' The route goes straight from point to point in the order given.
        Friend Function Calculate(ByVal vehicle As Vehicle, ByVal points As RouterPoint()) As Route
            Dim locations = (From p In points Where p IsNot Nothing Select p.Location).ToList()
            If locations.Count = 0 Then Return Nothing
            Return New Route(locations)
        End Function

    End Class

    Public Class Route

        Friend ReadOnly Points As List(Of OsmSharp.Math.Geo.GeoCoordinate)

        Friend Sub New(ByVal points As List(Of OsmSharp.Math.Geo.GeoCoordinate))
            Me.Points = points
        End Sub

        ' Writes the points as one GPX 1.1 track; the stream stays open for the caller to close.
        Public Sub SaveAsGpx(ByVal stream As System.IO.Stream)
            Dim ns As System.Xml.Linq.XNamespace = "http://www.topografix.com/GPX/1/1"
            Dim inv As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
            Dim segment As New System.Xml.Linq.XElement(ns + "trkseg")
            For Each p As OsmSharp.Math.Geo.GeoCoordinate In Points
                segment.Add(New System.Xml.Linq.XElement(ns + "trkpt",
                                                         New System.Xml.Linq.XAttribute("lat", p.Latitude.ToString("R", inv)),
                                                         New System.Xml.Linq.XAttribute("lon", p.Longitude.ToString("R", inv))))
            Next
            Dim gpx As New System.Xml.Linq.XElement(ns + "gpx",
                                                    New System.Xml.Linq.XAttribute("version", "1.1"),
                                                    New System.Xml.Linq.XAttribute("creator", "Stubs"),
                                                    New System.Xml.Linq.XElement(ns + "trk", segment))
            Dim doc As New System.Xml.Linq.XDocument(New System.Xml.Linq.XDeclaration("1.0", "utf-8", Nothing), gpx)
            doc.Save(stream)
            stream.Flush()
        End Sub

    End Class

End Namespace

Namespace OsmSharp.Routing.Osm.Interpreter

    Public Class OsmRoutingInterpreter
    End Class

End Namespace

Namespace OsmSharp.Routing.TSP.Genetic

    Public Class RouterTSPAEXGenetic
    End Class

End Namespace

Namespace OsmSharp.Routing.TSP

    Public Class RouterTSPWrapper(Of T)

        Private ReadOnly _router As Router

        Public Sub New(ByVal solver As T, ByVal router As Router)
            _router = router
        End Sub

        ' No tour is searched: the route keeps the points' order (first and isRound are not used).
        Public Function CalculateTSP(ByVal vehicle As Vehicle, ByVal points As RouterPoint(), ByVal first As Integer, ByVal isRound As Boolean) As Route
            Return _router.Calculate(vehicle, points)
        End Function

        Public Function CalculateTSP(ByVal vehicle As Vehicle, ByVal points As RouterPoint(), ByVal isRound As Boolean) As Route
            Return _router.Calculate(vehicle, points)
        End Function

    End Class

End Namespace

Namespace OsmSharp.UI

    Public Enum KnownColor
        Black
        Blue
        Fuchsia
        Green
        Red
    End Enum

    Public Structure SimpleColor

        Private _value As Integer

        ' The ARGB value.
        Public ReadOnly Property Value As Integer
            Get
                Return _value
            End Get
        End Property

        Public Shared Function FromKnownColor(ByVal color As KnownColor) As SimpleColor
            Return New SimpleColor With {._value = System.Drawing.Color.FromName(color.ToString()).ToArgb()}
        End Function

    End Structure

End Namespace

Namespace OsmSharp.UI.Map

    Public Class Map

        Friend ReadOnly Layers As New List(Of OsmSharp.UI.Map.Layers.Layer)
        Private ReadOnly _projection As New OsmSharp.Math.Geo.Projections.WebMercator()

        Friend Event Changed As EventHandler

        Public ReadOnly Property Projection As OsmSharp.Math.Geo.Projections.WebMercator
            Get
                Return _projection
            End Get
        End Property

        Public Sub AddLayer(ByVal layer As OsmSharp.UI.Map.Layers.Layer)
            layer.Owner = Me
            Layers.Add(layer)
            OnChanged()
        End Sub

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace

Namespace OsmSharp.UI.Map.Styles.MapCSS

    Public Class MapCSSDictionaryImageSource
    End Class

    ' The style sheet is opened but not applied: the map layer draws nothing.
    Public Class MapCSSInterpreter

        Public Sub New(ByVal stream As System.IO.Stream, ByVal imageSource As MapCSSDictionaryImageSource)
            stream.Close()
        End Sub

    End Class

End Namespace

Namespace OsmSharp.UI.Map.Layers

    Public MustInherit Class Layer

        Friend Owner As Global.OsmSharp.UI.Map.Map

        Friend MustOverride Sub Draw(ByVal g As Graphics, ByVal toScreen As Func(Of OsmSharp.Math.Geo.GeoCoordinate, PointF))

        Protected Sub OnChanged()
            If Owner IsNot Nothing Then Owner.OnChanged()
        End Sub

    End Class

    ' The map's own ways are not drawn.
    Public Class LayerOsm
        Inherits Layer

        Public Sub New(ByVal dataSource As OsmSharp.Osm.Data.Memory.MemoryDataSource,
                       ByVal interpreter As OsmSharp.UI.Map.Styles.MapCSS.MapCSSInterpreter,
                       ByVal projection As OsmSharp.Math.Geo.Projections.WebMercator)
        End Sub

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal toScreen As Func(Of OsmSharp.Math.Geo.GeoCoordinate, PointF))
        End Sub

    End Class

    Public Class LayerRoute
        Inherits Layer

        Private ReadOnly _routes As New List(Of OsmSharp.Routing.Route)

        Public Sub New(ByVal projection As OsmSharp.Math.Geo.Projections.WebMercator)
        End Sub

        Public Sub AddRoute(ByVal route As OsmSharp.Routing.Route)
            _routes.Add(route)
            OnChanged()
        End Sub

        Public Sub Clear()
            _routes.Clear()
            OnChanged()
        End Sub

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal toScreen As Func(Of OsmSharp.Math.Geo.GeoCoordinate, PointF))
            Using pen As New Pen(Color.Blue, 4.0F)
                For Each r As OsmSharp.Routing.Route In _routes
                    If r.Points.Count > 1 Then g.DrawLines(pen, r.Points.Select(toScreen).ToArray())
                Next
            End Using
        End Sub

    End Class

    Public Class LayerPrimitives
        Inherits Layer

        Private ReadOnly _points As New List(Of Tuple(Of OsmSharp.Math.Geo.GeoCoordinate, Single, Integer))

        Public Sub New(ByVal projection As OsmSharp.Math.Geo.Projections.WebMercator)
        End Sub

        ' size is the dot's diameter in pixels, color an ARGB value; later dots are drawn on top.
        Public Sub AddPoint(ByVal coordinate As OsmSharp.Math.Geo.GeoCoordinate, ByVal size As Single, ByVal color As Integer)
            _points.Add(Tuple.Create(coordinate, size, color))
            OnChanged()
        End Sub

        Public Sub Clear()
            _points.Clear()
            OnChanged()
        End Sub

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal toScreen As Func(Of OsmSharp.Math.Geo.GeoCoordinate, PointF))
            For Each p In _points
                Dim c As PointF = toScreen(p.Item1)
                Using brush As New SolidBrush(Color.FromArgb(p.Item3))
                    g.FillEllipse(brush, c.X - p.Item2 / 2, c.Y - p.Item2 / 2, p.Item2, p.Item2)
                End Using
            Next
        End Sub

    End Class

End Namespace

Namespace OsmSharp.WinForms.UI

    Public Class MapControlEventArgs
        Inherits EventArgs

        Private ReadOnly _mouseEventArgs As MouseEventArgs
        Private ReadOnly _position As OsmSharp.Math.Geo.GeoCoordinate

        Friend Sub New(ByVal mouseEventArgs As MouseEventArgs, ByVal position As OsmSharp.Math.Geo.GeoCoordinate)
            _mouseEventArgs = mouseEventArgs
            _position = position
        End Sub

        Public ReadOnly Property MouseEventArgs As MouseEventArgs
            Get
                Return _mouseEventArgs
            End Get
        End Property

        Public ReadOnly Property Position As OsmSharp.Math.Geo.GeoCoordinate
            Get
                Return _position
            End Get
        End Property

    End Class

    ' Shows the map layers around MapCenter at MapZoom (Web Mercator); no tiles, no pan, zoom or tilt.
    Public Class MapControl
        Inherits Control

        Private ReadOnly _projection As New OsmSharp.Math.Geo.Projections.WebMercator()
        Private _map As Global.OsmSharp.UI.Map.Map
        Private _mapCenter As OsmSharp.Math.Geo.GeoCoordinate
        Private _mapZoom As Single

        Public Event MapMouseClick(ByVal e As MapControlEventArgs)
        Public Event MapMouseMove(ByVal e As MapControlEventArgs)

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public Property MapAllowPan As Boolean
        Public Property MapAllowTilt As Boolean
        Public Property MapAllowZoom As Boolean
        Public Property MapBoundingBox As Object
        Public Property MapMaxZoomLevel As Single
        Public Property MapMinZoomLevel As Single
        Public Property MapTilt As Double

        Public Property Map As Global.OsmSharp.UI.Map.Map
            Get
                Return _map
            End Get
            Set(ByVal value As Global.OsmSharp.UI.Map.Map)
                If _map IsNot Nothing Then RemoveHandler _map.Changed, AddressOf Map_Changed
                _map = value
                If _map IsNot Nothing Then AddHandler _map.Changed, AddressOf Map_Changed
                Invalidate()
            End Set
        End Property

        Public Property MapCenter As OsmSharp.Math.Geo.GeoCoordinate
            Get
                Return _mapCenter
            End Get
            Set(ByVal value As OsmSharp.Math.Geo.GeoCoordinate)
                _mapCenter = value
                Invalidate()
            End Set
        End Property

        Public Property MapZoom As Single
            Get
                Return _mapZoom
            End Get
            Set(ByVal value As Single)
                _mapZoom = value
                Invalidate()
            End Set
        End Property

        Private Sub Map_Changed(ByVal sender As Object, ByVal e As EventArgs)
            Invalidate()
        End Sub

        Private Sub CenterPixel(ByRef x As Double, ByRef y As Double)
            _projection.ToPixel(If(_mapCenter, New OsmSharp.Math.Geo.GeoCoordinate(0, 0)), _mapZoom, x, y)
        End Sub

        Private Function ToScreen(ByVal coordinate As OsmSharp.Math.Geo.GeoCoordinate) As PointF
            Dim cx, cy, x, y As Double
            CenterPixel(cx, cy)
            _projection.ToPixel(coordinate, _mapZoom, x, y)
            Return New PointF(CSng(x - cx + Width / 2.0), CSng(y - cy + Height / 2.0))
        End Function

        Private Function ToCoordinate(ByVal x As Integer, ByVal y As Integer) As OsmSharp.Math.Geo.GeoCoordinate
            Dim cx, cy As Double
            CenterPixel(cx, cy)
            Return _projection.ToCoordinate(cx + x - Width / 2.0, cy + y - Height / 2.0, _mapZoom)
        End Function

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            RaiseEvent MapMouseClick(New MapControlEventArgs(e, ToCoordinate(e.X, e.Y)))
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            RaiseEvent MapMouseMove(New MapControlEventArgs(e, ToCoordinate(e.X, e.Y)))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _map Is Nothing Then Return
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            For Each layer In _map.Layers
                layer.Draw(e.Graphics, AddressOf ToScreen)
            Next
        End Sub

    End Class

End Namespace
