' Stand-in for the GIS host's ESRI.ArcGIS.Carto library: elements with a rectangle on the page,
' map frames, group elements, the page layout with its page and element container, maps and
' feature layers, with the members that DalsaLio calls and that a host needs to lay out a page.
' Nothing is drawn: the host's renderer is not rebuilt.
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry

Namespace ESRI.ArcGIS.Carto

    Public Enum esriViewDrawPhase
        esriViewGraphics = 8
    End Enum

    Public Interface IElement
        Sub QueryBounds(ByVal Display As IScreenDisplay, ByVal Bounds As IEnvelope)
        Sub QueryOutline(ByVal Display As IScreenDisplay, ByVal Outline As IPolygon)
    End Interface

    Public Interface IElementProperties
        Property Name As String
        Property CustomProperty As Object
    End Interface

    Public Interface IFrameElement
    End Interface

    Public Interface IMapFrame
        Property Map As IMap
    End Interface

    Public Interface IGroupElement
        ReadOnly Property ElementCount As Integer
        ReadOnly Property Element(ByVal Index As Integer) As IElement
    End Interface

    Public Interface IEnumElement
        Sub Reset()
        Function [Next]() As IElement
    End Interface

    Public Interface IGraphicsContainer
        Sub Reset()
        Function [Next]() As IElement
        Function FindFrame(ByVal frameObject As Object) As IFrameElement
        Sub UpdateElement(ByVal Element As IElement)
    End Interface

    Public Interface IActiveView
        ReadOnly Property ScreenDisplay As IScreenDisplay
        Sub PartialRefresh(ByVal phase As esriViewDrawPhase, ByVal data As Object, ByVal envelope As IEnvelope)
    End Interface

    Public Interface IPage
        Sub QuerySize(ByRef Width As Double, ByRef Height As Double)
    End Interface

    Public Interface IPageLayout
        ReadOnly Property Page As IPage
    End Interface

    Public Interface IMap
        Property Name As String
        ReadOnly Property LayerCount As Integer
        ReadOnly Property Layer(ByVal Index As Integer) As ILayer
    End Interface

    Public Interface ILayer
        Property Name As String
    End Interface

    Public Interface IFeatureLayer
        Inherits ILayer
        Property FeatureClass As IFeatureClass
    End Interface

    ' An element placed on the page as a rectangle, in page units.
    Public Class Element
        Implements IElement, IElementProperties, ITransform2D

        Private ReadOnly m_Bounds As New Envelope()

        Public Property Name As String = "" Implements IElementProperties.Name
        Public Property CustomProperty As Object Implements IElementProperties.CustomProperty

        Public WriteOnly Property Geometry As IGeometry
            Set(ByVal value As IGeometry)
                Dim pEnv As IEnvelope = value.Envelope
                m_Bounds.PutCoords(pEnv.XMin, pEnv.YMin, pEnv.XMax, pEnv.YMax)
            End Set
        End Property

        Protected Overridable Function Extent() As IEnvelope
            Return m_Bounds.Envelope
        End Function

        ''' <summary>
        ''' Display is ignored and the stored rectangle is returned; in ArcMap an element's bounds
        ''' are measured through the display, so a text element's bounds follow its text and symbol.
        ''' </summary>
        Public Sub QueryBounds(ByVal Display As IScreenDisplay, ByVal Bounds As IEnvelope) Implements IElement.QueryBounds
            Dim pEnv As IEnvelope = Extent()
            Bounds.PutCoords(pEnv.XMin, pEnv.YMin, pEnv.XMax, pEnv.YMax)
        End Sub

        ' The outline of a rectangle is its four corners.
        Public Sub QueryOutline(ByVal Display As IScreenDisplay, ByVal Outline As IPolygon) Implements IElement.QueryOutline
            Dim pEnv As IEnvelope = Extent()
            Dim pPoints As List(Of IPoint) = CType(Outline, Polygon).Points
            pPoints.Clear()
            pPoints.Add(New Point With {.X = pEnv.XMin, .Y = pEnv.YMin})
            pPoints.Add(New Point With {.X = pEnv.XMin, .Y = pEnv.YMax})
            pPoints.Add(New Point With {.X = pEnv.XMax, .Y = pEnv.YMax})
            pPoints.Add(New Point With {.X = pEnv.XMax, .Y = pEnv.YMin})
        End Sub

        Public Overridable Sub Move(ByVal dx As Double, ByVal dy As Double) Implements ITransform2D.Move
            m_Bounds.PutCoords(m_Bounds.XMin + dx, m_Bounds.YMin + dy, m_Bounds.XMax + dx, m_Bounds.YMax + dy)
        End Sub
    End Class

    Public Class TextElement
        Inherits Element
    End Class

    Public Class MapFrame
        Inherits Element
        Implements IMapFrame, IFrameElement

        Public Property Map As IMap Implements IMapFrame.Map
    End Class

    ' A group spans its children and moves them together.
    Public Class GroupElement
        Inherits Element
        Implements IGroupElement, IEnumElement

        Private ReadOnly m_Elements As New List(Of IElement)
        Private m_iNext As Integer

        Public Sub AddElement(ByVal Element As IElement)
            m_Elements.Add(Element)
        End Sub

        Public ReadOnly Property ElementCount As Integer Implements IGroupElement.ElementCount
            Get
                Return m_Elements.Count
            End Get
        End Property

        Public ReadOnly Property Element(ByVal Index As Integer) As IElement Implements IGroupElement.Element
            Get
                Return m_Elements(Index)
            End Get
        End Property

        Public Sub Reset() Implements IEnumElement.Reset
            m_iNext = 0
        End Sub

        Public Function [Next]() As IElement Implements IEnumElement.Next
            If m_iNext >= m_Elements.Count Then Return Nothing
            m_iNext += 1
            Return m_Elements(m_iNext - 1)
        End Function

        Protected Overrides Function Extent() As IEnvelope
            Dim pCorners As New List(Of IPoint)
            For Each pElement As IElement In m_Elements
                Dim pEnv As New Envelope()
                pElement.QueryBounds(Nothing, pEnv)
                pCorners.Add(pEnv.LowerLeft)
                pCorners.Add(New Point With {.X = pEnv.XMax, .Y = pEnv.YMax})
            Next
            Return Point.EnvelopeOf(pCorners)
        End Function

        Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double)
            For Each pElement As ITransform2D In m_Elements
                pElement.Move(dx, dy)
            Next
        End Sub
    End Class

    ' A letter page, 8.5 x 11 inches.
    Public Class Page
        Implements IPage

        ''' <summary>
        ''' The size is always 8.5 by 11 here; ArcMap's page gives whatever size the page is set to.
        ''' </summary>
        Public Sub QuerySize(ByRef Width As Double, ByRef Height As Double) Implements IPage.QuerySize
            Width = 8.5
            Height = 11
        End Sub
    End Class

    ' The layout view: its page and its elements in drawing order. It has no screen display, and
    ' updating or refreshing draws nothing.
    Public Class PageLayout
        Implements IPageLayout, IGraphicsContainer, IActiveView

        Private ReadOnly m_Elements As New List(Of IElement)
        Private m_iNext As Integer

        Public ReadOnly Property Page As IPage = New Page() Implements IPageLayout.Page

        Public Sub AddElement(ByVal Element As IElement, ByVal zorder As Integer)
            m_Elements.Add(Element)
        End Sub

        Public Sub Reset() Implements IGraphicsContainer.Reset
            m_iNext = 0
        End Sub

        Public Function [Next]() As IElement Implements IGraphicsContainer.Next
            If m_iNext >= m_Elements.Count Then Return Nothing
            m_iNext += 1
            Return m_Elements(m_iNext - 1)
        End Function

        ' The frame on the page that shows the given map, or Nothing.
        Public Function FindFrame(ByVal frameObject As Object) As IFrameElement Implements IGraphicsContainer.FindFrame
            For Each pElement As IElement In m_Elements
                If TypeOf pElement Is MapFrame AndAlso CType(pElement, MapFrame).Map Is frameObject Then Return CType(pElement, MapFrame)
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' This does nothing here; in ArcMap it tells the container that the element changed.
        ''' </summary>
        Public Sub UpdateElement(ByVal Element As IElement) Implements IGraphicsContainer.UpdateElement
        End Sub

        ''' <summary>
        ''' This is always Nothing here; in ArcMap a layout view gives its screen display.
        ''' </summary>
        Public ReadOnly Property ScreenDisplay As IScreenDisplay Implements IActiveView.ScreenDisplay
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' This draws nothing here; in ArcMap it redraws the given phase within the envelope.
        ''' </summary>
        Public Sub PartialRefresh(ByVal phase As esriViewDrawPhase, ByVal data As Object, ByVal envelope As IEnvelope) Implements IActiveView.PartialRefresh
        End Sub
    End Class

    Public Class Map
        Implements IMap

        Private ReadOnly m_Layers As New List(Of ILayer)

        Public Property Name As String = "" Implements IMap.Name

        Public Sub AddLayer(ByVal Layer As ILayer)
            m_Layers.Add(Layer)
        End Sub

        Public ReadOnly Property LayerCount As Integer Implements IMap.LayerCount
            Get
                Return m_Layers.Count
            End Get
        End Property

        Public ReadOnly Property Layer(ByVal Index As Integer) As ILayer Implements IMap.Layer
            Get
                Return m_Layers(Index)
            End Get
        End Property
    End Class

    Public Class FeatureLayer
        Implements IFeatureLayer

        Public Property Name As String = "" Implements ILayer.Name
        Public Property FeatureClass As IFeatureClass Implements IFeatureLayer.FeatureClass
    End Class

End Namespace
