' Stand-in for the GIS host's ESRI.ArcGIS.Display library. The host's renderer is not rebuilt:
' symbols are only the types that DalsaLio tests for, and a display transformation only holds
' what it is given.
Imports ESRI.ArcGIS.Geometry

Namespace ESRI.ArcGIS.Display

    Public Interface IScreenDisplay
    End Interface

    Public Interface ISymbol
        Sub SetupDC(ByVal hDC As Integer, ByVal Transformation As ITransformation)
        Sub Draw(ByVal Geometry As IGeometry)
        Sub ResetDC()
    End Interface

    Public Interface IMarkerSymbol
    End Interface

    Public Interface ITextSymbol
    End Interface

    Public Interface ILineSymbol
    End Interface

    Public Structure tagRECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure

    Public Interface IDisplayTransformation
        Inherits ITransformation
        Property VisibleBounds As IEnvelope
        Property DeviceFrame As tagRECT
        Property Resolution As Double
    End Interface

    Public Class DisplayTransformation
        Implements IDisplayTransformation

        Public Property VisibleBounds As IEnvelope Implements IDisplayTransformation.VisibleBounds
        Public Property DeviceFrame As tagRECT Implements IDisplayTransformation.DeviceFrame
        Public Property Resolution As Double Implements IDisplayTransformation.Resolution
    End Class

End Namespace
