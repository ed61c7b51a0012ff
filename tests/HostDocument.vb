Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports NUnit.Framework

' The document that the tests put into the stand-in host, as the host program would: an 8.5 x 11
' page with named, grouped, unnamed and adjacent-page-listing elements, and a map series frame
' whose index layer has three pages numbered from 5.
Public Class HostDocument
    ''' <summary>
    ''' Each test gets a new document from SetUp, so elements, index features and series settings
    ''' start from these values every time.
    ''' </summary>
    Public ReadOnly Doc As New MxDocument()
    ''' <summary>
    ''' Title spans (2, 7) to (4, 8), so it is 2 wide and 1 high; tests check its left and bottom
    ''' edges after each move.
    ''' </summary>
    Public ReadOnly Title As IElement = Place(New TextElement With {.Name = "Title"}, 2, 7, 4, 8)
    Public ReadOnly Logo As IElement = Place(New TextElement With {.Name = "Logo"}, 1, 1, 2, 2)
    Public ReadOnly Legend As IElement = Place(New TextElement With {.Name = "Legend"}, 5, 1, 6, 2)
    ''' <summary>
    ''' Placed at (1, 3) to (7, 6) below; its custom property carries the map series settings.
    ''' </summary>
    Public ReadOnly Frame As New MapFrame With {.Name = "Main Map", .Map = New Map With {.Name = "Layers"}}
    ''' <summary>
    ''' HOFF and VOFF are written by position, 1 and 2, below; LABEL is the one text field.
    ''' </summary>
    Public ReadOnly Index As New FeatureClass(New Fields(New Field("OBJECTID", esriFieldType.esriFieldTypeOID),
        New Field("HOFF", esriFieldType.esriFieldTypeDouble), New Field("VOFF", esriFieldType.esriFieldTypeDouble),
        New Field("LABEL", esriFieldType.esriFieldTypeString)))

    Public Sub New()
        Dim pLayout As PageLayout = CType(Doc.PageLayout, PageLayout)
        Dim pGroup As New GroupElement With {.Name = "Group"}
        ' Legend is only inside the group, so finding it by name means searching group members.
        pGroup.AddElement(Legend)
        pGroup.AddElement(Place(New TextElement(), 5, 3, 6, 4))
        Place(Frame, 1, 3, 7, 6)
        CType(Frame.Map, Map).AddLayer(New FeatureLayer With {.Name = "Index", .FeatureClass = Index})
        CType(Doc.Maps, Maps).Add(Frame.Map)
        ' The property page is expected to leave the unnamed element and the adjacent-page-listing
        ' one out of its element names.
        For Each pElement As IElement In {Title, Logo, pGroup, Frame, Place(New TextElement(), 0, 0, 1, 1),
                                          Place(New TextElement With {.Name = "MlcAdjacentPageListing 1"}, 0, 9, 1, 10)}
            pLayout.AddElement(pElement, 0)
        Next
        ' One feature each for pages 5, 6 and 7; the DBNull values let tests see the typed
        ' distance used instead.
        For Each pValues As Object() In {New Object() {0.5, -0.25}, New Object() {DBNull.Value, 1.0}, New Object() {1.5, DBNull.Value}}
            Dim pFeature As IFeature = Index.CreateFeature()
            pFeature.Value(1) = pValues(0)
            pFeature.Value(2) = pValues(1)
        Next
        ' FENDEVEXMapSeriesManager reads these under SelriNexProperties, then MapSeriesProperties;
        ' IndexLayer names the layer "Index" and StartingPage numbers the features from 5.
        Dim pSeries As New PropertySet()
        pSeries.SetProperty("IndexLayer", "Index")
        pSeries.SetProperty("StartingPage", 5)
        Dim pSelriNex As New PropertySet()
        pSelriNex.SetProperty("MapSeriesProperties", pSeries)
        Frame.CustomProperty = New PropertySet()
        CType(Frame.CustomProperty, IPropertySet).SetProperty("SelriNexProperties", pSelriNex)
        AppRef.RunningDocument = Doc
        ' Undoes any section or series template made active by an earlier test; with no active
        ' layout, Apply anchors on page 1.
        MLCTOCLayouts.MLCTOCLayoutsManager.SetActive("", "")
    End Sub

    Private Shared Function Place(ByVal pElement As Element, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Element
        Dim pEnv As New Envelope()
        pEnv.PutCoords(x1, y1, x2, y2)
        pElement.Geometry = pEnv
        Return pElement
    End Function

    ' Anchor settings made and added through the manager, with anchoring on and the given keys
    ' (name, value, name, value, ...) changed.
    Public Shared Function AnchorSettings(ByVal pElement As IElement, ByVal ParamArray KeysAndValues As Object()) As IPropertySet
        Dim pManager As New DalsaLioManager()
        ' Starts from the defaults and turns anchoring on first, so the listed keys, AnchorElement
        ' included, override both.
        Dim pProps As IPropertySet = pManager.MakeAnchorProperties()
        pProps.SetProperty("AnchorElement", True)
        ' Keys and values must come in pairs; an odd count runs KeysAndValues(i + 1) past the end.
        For i As Integer = 0 To KeysAndValues.Length - 1 Step 2
            pProps.SetProperty(CStr(KeysAndValues(i)), KeysAndValues(i + 1))
        Next
        pManager.AddAnchorProperties(pElement, pProps)
        Return pProps
    End Function

    ' The settings stored on the element.
    Public Shared Function StoredSettings(ByVal pElement As IElement) As IPropertySet
        Dim pProps As IPropertySet = CType(CType(pElement, IElementProperties).CustomProperty, IPropertySet)
        ' Throws when the element has no anchor settings, since the property set raises an error
        ' on a missing key.
        Return CType(CType(pProps.GetProperty("SelriNexProperties"), IPropertySet).GetProperty("AnchorProperties"), IPropertySet)
    End Function

    ' XMin and YMin of the element's bounds.
    Public Shared Sub AssertAt(ByVal pElement As IElement, ByVal x As Double, ByVal y As Double)
        Dim pEnv As New Envelope()
        pElement.QueryBounds(Nothing, pEnv)
        ' A tolerance is used because sums such as 6 + 0.2 need not be exact in floating point.
        Assert.AreEqual(x, pEnv.XMin, 0.000001, "XMin")
        Assert.AreEqual(y, pEnv.YMin, 0.000001, "YMin")
    End Sub

    ' What the code shows in the stand-in error dialog while the action runs.
    Public Shared Function ErrorsShownBy(ByVal pAction As Action) As String
        Dim pOld As IO.TextWriter = Console.Error
        Dim pErrors As New IO.StringWriter()
        Console.SetError(pErrors)
        Try
            pAction()
        Finally
            ' Restored in Finally, so a throwing action does not leave the error stream captured.
            Console.SetError(pOld)
        End Try
        Return pErrors.ToString()
    End Function
End Class
