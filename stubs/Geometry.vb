' Stand-in for the GIS host's ESRI.ArcGIS.Geometry library: points, envelopes, polygons and
' polylines in page units, with the members that DalsaLio calls.
Namespace ESRI.ArcGIS.Geometry

    Public Interface IGeometry
        ReadOnly Property Envelope As IEnvelope
    End Interface

    Public Interface IPoint
        Inherits IGeometry
        Property X As Double
        Property Y As Double
    End Interface

    Public Interface IEnvelope
        Inherits IGeometry
        ReadOnly Property XMin As Double
        ReadOnly Property YMin As Double
        ReadOnly Property XMax As Double
        ReadOnly Property YMax As Double
        ReadOnly Property Width As Double
        ReadOnly Property Height As Double
        ReadOnly Property LowerLeft As IPoint
        ReadOnly Property LowerRight As IPoint
        Sub PutCoords(ByVal XMin As Double, ByVal YMin As Double, ByVal XMax As Double, ByVal YMax As Double)
    End Interface

    Public Interface IArea
        ReadOnly Property Centroid As IPoint
    End Interface

    Public Interface IPolygon
        Inherits IGeometry
    End Interface

    Public Interface IPolyline
        Inherits IGeometry
        Property FromPoint As IPoint
        Property ToPoint As IPoint
    End Interface

    Public Interface ITransform2D
        Sub Move(ByVal dx As Double, ByVal dy As Double)
    End Interface

    Public Interface ITransformation
    End Interface

    Public Class Point
        Implements IPoint

        Public Property X As Double Implements IPoint.X
        Public Property Y As Double Implements IPoint.Y

        Public ReadOnly Property Envelope As IEnvelope Implements IGeometry.Envelope
            Get
                Return EnvelopeOf({Me})
            End Get
        End Property

        Friend Shared Function EnvelopeOf(ByVal Points As IEnumerable(Of IPoint)) As IEnvelope
            Dim pEnv As New Envelope()
            If Points.Any() Then pEnv.PutCoords(Points.Min(Function(p) p.X), Points.Min(Function(p) p.Y), Points.Max(Function(p) p.X), Points.Max(Function(p) p.Y))
            Return pEnv
        End Function
    End Class

    Public Class PointClass
        Inherits Point
    End Class

    ''' <summary>
    ''' A new Envelope here has all four coordinates at 0; in ArcObjects a new envelope is empty and
    ''' its coordinates read NaN.
    ''' </summary>
    Public Class Envelope
        Implements IEnvelope, IArea

        Public ReadOnly Property XMin As Double Implements IEnvelope.XMin
        Public ReadOnly Property YMin As Double Implements IEnvelope.YMin
        Public ReadOnly Property XMax As Double Implements IEnvelope.XMax
        Public ReadOnly Property YMax As Double Implements IEnvelope.YMax

        Public Sub PutCoords(ByVal XMin As Double, ByVal YMin As Double, ByVal XMax As Double, ByVal YMax As Double) Implements IEnvelope.PutCoords
            _XMin = XMin
            _YMin = YMin
            _XMax = XMax
            _YMax = YMax
        End Sub

        Public ReadOnly Property Width As Double Implements IEnvelope.Width
            Get
                Return XMax - XMin
            End Get
        End Property

        Public ReadOnly Property Height As Double Implements IEnvelope.Height
            Get
                Return YMax - YMin
            End Get
        End Property

        Public ReadOnly Property LowerLeft As IPoint Implements IEnvelope.LowerLeft
            Get
                Return New Point With {.X = XMin, .Y = YMin}
            End Get
        End Property

        Public ReadOnly Property LowerRight As IPoint Implements IEnvelope.LowerRight
            Get
                Return New Point With {.X = XMax, .Y = YMin}
            End Get
        End Property

        Public ReadOnly Property Centroid As IPoint Implements IArea.Centroid
            Get
                Return New Point With {.X = (XMin + XMax) / 2, .Y = (YMin + YMax) / 2}
            End Get
        End Property

        ' A copy, as the host gives.
        Public ReadOnly Property Envelope As IEnvelope Implements IGeometry.Envelope
            Get
                Dim pEnv As New Envelope()
                pEnv.PutCoords(XMin, YMin, XMax, YMax)
                Return pEnv
            End Get
        End Property
    End Class

    Public Class EnvelopeClass
        Inherits Envelope
    End Class

    Public Class Polygon
        Implements IPolygon

        Friend ReadOnly Points As New List(Of IPoint)

        Public ReadOnly Property Envelope As IEnvelope Implements IGeometry.Envelope
            Get
                Return Point.EnvelopeOf(Points)
            End Get
        End Property
    End Class

    Public Class PolygonClass
        Inherits Polygon
    End Class

    Public Class Polyline
        Implements IPolyline

        Public Property FromPoint As IPoint Implements IPolyline.FromPoint
        Public Property ToPoint As IPoint Implements IPolyline.ToPoint

        Public ReadOnly Property Envelope As IEnvelope Implements IGeometry.Envelope
            Get
                Return Point.EnvelopeOf({FromPoint, ToPoint})
            End Get
        End Property
    End Class

End Namespace
