' Stand-in for the maker's map series library (FENDEVEXMapSeries), with the members that
' DalsaLio calls. A map frame is a map series frame when its custom properties hold
' "SelriNexProperties" -> "MapSeriesProperties" with "IndexLayer" (the name of a feature layer of
' the frame's map) and "StartingPage". Its pages are the index layer's features in order,
' numbered from the starting page.
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase

Namespace FENDEVEXMapSeries

    Public Class FENDEVEXMapSeriesManager

        Private m_pMapFrame As IMapFrame

        Public Function IsMapSeriesFrame(ByVal pMapFrame As IMapFrame) As Boolean
            Return SeriesProperties(pMapFrame) IsNot Nothing
        End Function

        ' A series can draw pages when its index layer is found and has features.
        Public Function CanDrawPages(ByVal pMapFrame As IMapFrame) As Boolean
            Dim pLayer As IFeatureLayer = FindIndexLayer(pMapFrame)
            Return pLayer IsNot Nothing AndAlso Features(pLayer).Count > 0
        End Function

        Public Sub SetMapFrame(ByVal pMapFrame As IMapFrame)
            m_pMapFrame = pMapFrame
        End Sub

        Public ReadOnly Property IndexLayer As IFeatureLayer
            Get
                Return FindIndexLayer(m_pMapFrame)
            End Get
        End Property

        Public ReadOnly Property StartingPage As Integer
            Get
                Return CInt(SeriesProperties(m_pMapFrame).GetProperty("StartingPage"))
            End Get
        End Property

        Public ReadOnly Property PageCount As Integer
            Get
                Return Features(IndexLayer).Count
            End Get
        End Property

        ' PageIndex counts the series' pages from 1.
        Public Function GetPageFeature(ByVal PageIndex As Integer) As IFeature
            Return Features(IndexLayer)(PageIndex - 1)
        End Function

        Public Function GetPageNumber(ByVal pFeature As IFeature) As Integer
            Return Features(IndexLayer).IndexOf(pFeature) + StartingPage
        End Function

        Private Shared Function Features(ByVal pLayer As IFeatureLayer) As List(Of IFeature)
            Return CType(pLayer.FeatureClass, FeatureClass).Features
        End Function

        ' Nothing when the frame carries no map series settings.
        Private Shared Function SeriesProperties(ByVal pMapFrame As IMapFrame) As IPropertySet
            Try
                Dim pProps As IPropertySet = CType(CType(pMapFrame, IElementProperties).CustomProperty, IPropertySet)
                pProps = CType(CType(pProps.GetProperty("SelriNexProperties"), IPropertySet).GetProperty("MapSeriesProperties"), IPropertySet)
                pProps.GetProperty("IndexLayer")
                pProps.GetProperty("StartingPage")
                Return pProps
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Private Shared Function FindIndexLayer(ByVal pMapFrame As IMapFrame) As IFeatureLayer
            Dim pProps As IPropertySet = SeriesProperties(pMapFrame)
            If pProps Is Nothing Then Return Nothing
            Dim sName As String = CStr(pProps.GetProperty("IndexLayer"))
            For i As Integer = 0 To pMapFrame.Map.LayerCount - 1
                Dim pLayer As IFeatureLayer = TryCast(pMapFrame.Map.Layer(i), IFeatureLayer)
                If pLayer IsNot Nothing AndAlso String.Equals(pLayer.Name, sName, StringComparison.OrdinalIgnoreCase) Then Return pLayer
            Next
            Return Nothing
        End Function
    End Class

End Namespace
