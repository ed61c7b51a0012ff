Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry

' Plays the host's part. It puts one document into the stand-in host; with no argument it shows
' the Element Properties dialog for the anchored title, and with page numbers it anchors the
' title on each page and prints its bounds.
Module Program

    <STAThread>
    Sub Main(ByVal args As String())
        Dim pTitle As IElement = BuildDocument()
        ' The dialog runs its own message loop until it is closed; its constructor throws
        ' ArgumentException, before any window shows, when the Anchor page does not apply to the
        ' selection.
        If args.Length = 0 Then
            Dim pSelection As New SetClass()
            pSelection.Add(pTitle)
            Application.Run(New ElementPropertiesDialog(pSelection))
            Return
        End If
        ' The manager is created through COM by its ProgId, which needs the class to be
        ' registered.
        Dim pManager As DalsaLio.DalsaLioManager = CreateObject("DalsaLio.DalsaLioManager")
        For Each sPage As String In args
            pManager.SetAnchorElement(pTitle)
            ' CInt rounds numeric text to a whole number and throws InvalidCastException on any
            ' other text, which ends the run after the pages already printed.
            pManager.AnchorElement(CInt(sPage))
            Dim pEnv As New Envelope()
            pTitle.QueryBounds(Nothing, pEnv)
            Console.WriteLine("Page {0}: ({1:0.00}, {2:0.00}) - ({3:0.00}, {4:0.00})", sPage, pEnv.XMin, pEnv.YMin, pEnv.XMax, pEnv.YMax)
        Next
    End Sub

    ' An 8.5 x 11 page: the title, anchored above the map series frame "Main Map" at a height read
    ' from the index layer's VOFF field, to its left corner on odd pages and its right corner on
    ' even pages; a logo, a legend inside a group, and an unnamed element.
    Private Function BuildDocument() As IElement
        Dim pDoc As New MxDocument()
        Dim pLayout As PageLayout = CType(pDoc.PageLayout, PageLayout)
        Dim pIndex As New FeatureClass(New Fields(New Field("OBJECTID", esriFieldType.esriFieldTypeOID),
                                                  New Field("VOFF", esriFieldType.esriFieldTypeDouble)))
        ' Value(1) is VOFF because the fields are given as OBJECTID then VOFF; CreateFeature
        ' numbers OBJECTID from 1, so the features are 1 to 4 with VOFF 0.25, 0.5, 1.0 and 0.75.
        For Each dOffset As Double In {0.25, 0.5, 1.0, 0.75}
            pIndex.CreateFeature().Value(1) = dOffset
        Next
        Dim pMap As New Map With {.Name = "Layers"}
        ' The layer is named Index so that the IndexLayer setting below finds it by name.
        pMap.AddLayer(New FeatureLayer With {.Name = "Index", .FeatureClass = pIndex})
        CType(pDoc.Maps, Maps).Add(pMap)

        ' The settings nest three deep: the frame's CustomProperty holds SelriNexProperties, which
        ' holds MapSeriesProperties, which names the index layer and the starting page.
        Dim pSeries As New PropertySet()
        pSeries.SetProperty("IndexLayer", "Index")
        pSeries.SetProperty("StartingPage", 1)
        Dim pSelriNex As New PropertySet()
        pSelriNex.SetProperty("MapSeriesProperties", pSeries)
        Dim pFrameProps As New PropertySet()
        pFrameProps.SetProperty("SelriNexProperties", pSelriNex)

        Dim pTitle As New TextElement With {.Name = "Title"}
        Dim pGroup As New GroupElement With {.Name = "Legend Group"}
        ' The legend reaches the page only through the group, which has no rectangle of its own
        ' and takes its bounds from its children.
        pGroup.AddElement(Place(New TextElement With {.Name = "Legend"}, 6, 1, 7.5, 2.5))
        pLayout.AddElement(Place(pTitle, 3, 9.5, 5.5, 10), 0)
        ' This Name must match the ElementName given to the anchor properties below.
        pLayout.AddElement(Place(New MapFrame With {.Name = "Main Map", .Map = pMap, .CustomProperty = pFrameProps}, 1, 3, 7.5, 9), 0)
        pLayout.AddElement(Place(New TextElement With {.Name = "Logo"}, 1, 1, 2, 2), 0)
        pLayout.AddElement(pGroup, 0)
        pLayout.AddElement(Place(New TextElement(), 3, 1, 5, 2), 0)
        ' AppRef reads this shared field, so every AppRef from here on reaches this document.
        AppRef.RunningDocument = pDoc

        Dim pManager As New DalsaLio.DalsaLioManager()
        Dim pProps As IPropertySet = pManager.MakeAnchorProperties()
        pProps.SetProperty("AnchorElement", True)
        pProps.SetProperty("AnchorType", "NamedElement")
        pProps.SetProperty("ElementName", "Main Map")
        pProps.SetProperty("AnchorFromAll", 6)
        pProps.SetProperty("AnchorToAll", 0)
        pProps.SetProperty("VFromFieldAll", True)
        pProps.SetProperty("VFieldNameAll", "VOFF")
        pProps.SetProperty("UseAltAnchoring", True)
        pProps.SetProperty("AltAnchorType", 0)
        pProps.SetProperty("AnchorFromAlt", 8)
        pProps.SetProperty("AnchorToAlt", 2)
        pProps.SetProperty("VFromFieldAlt", True)
        pProps.SetProperty("VFieldNameAlt", "VOFF")
        pManager.AddAnchorProperties(pTitle, pProps)
        Return pTitle
    End Function

    ''' <summary>
    ''' The arguments are the lower-left and upper-right corners in page inches; the title's 3, 9.5,
    ''' 5.5, 10 gives a strip 2.5 wide and 0.5 high near the top of the 11-inch page. The element
    ''' itself is returned, so calls can nest inside AddElement.
    ''' </summary>
    Private Function Place(ByVal pElement As Element, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Element
        Dim pEnv As New Envelope()
        pEnv.PutCoords(x1, y1, x2, y2)
        pElement.Geometry = pEnv
        Return pElement
    End Function

End Module

' The host's Element Properties dialog, holding the Anchor page as the host does.
Public Class ElementPropertiesDialog
    Inherits Form
    Implements IComPropertyPageSite

    Private ReadOnly m_Page As New DalsaLio.AnchorPropertyPage()
    Private ReadOnly m_Apply As New Button With {.Text = "Apply", .Enabled = False}

    Public Sub New(ByVal pSelection As ISet)
        Text = "Element Properties"
        ' Applies is checked first, and PageSite is set before SetObjects and Activate, so the
        ' page already has its site if it reports a change while it loads.
        If Not m_Page.Applies(pSelection) Then Throw New ArgumentException("The Anchor page does not apply to the selection.")
        m_Page.PageSite = Me
        m_Page.SetObjects(pSelection)
        m_Page.Activate()
        Dim pOK As New Button With {.Text = "OK"}
        Dim pCancel As New Button With {.Text = "Cancel"}
        Dim pButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}
        ' A RightToLeft flow puts the first button added at the right, so from left to right the
        ' buttons read OK, Cancel, Apply.
        pButtons.Controls.AddRange({m_Apply, pCancel, pOK})
        Controls.Add(m_Page)
        Controls.Add(pButtons)
        ClientSize = New Size(m_Page.Width, m_Page.Height + pButtons.Height)
        AddHandler pOK.Click, Sub()
                                  m_Page.Apply()
                                  Close()
                              End Sub
        AddHandler pCancel.Click, Sub()
                                      m_Page.Cancel()
                                      Close()
                                  End Sub
        AddHandler m_Apply.Click, Sub()
                                      m_Page.Apply()
                                      ' Apply keeps the dialog open and leaves the button enabled
                                      ' only while the page still reports changes.
                                      m_Apply.Enabled = m_Page.IsPageDirty
                                  End Sub
        ' Every way of closing, whether through the two buttons or the window's close box,
        ' deactivates the page once.
        AddHandler FormClosed, Sub() m_Page.Deactivate()
    End Sub

    Public Sub PageChanged() Implements IComPropertyPageSite.PageChanged
        m_Apply.Enabled = m_Page.IsPageDirty
    End Sub
End Class
