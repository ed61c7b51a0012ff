Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem
Imports NUnit.Framework

<TestFixture>
Public Class ManagerTests
    Private m_Host As HostDocument
    Private m_Manager As DalsaLioManager

    <SetUp>
    Public Sub SetUp()
        m_Host = New HostDocument()
        ' The manager is made through CreateObject with its ProgID rather than New, so
        ' "DalsaLio.DalsaLioManager" must resolve to this class.
        m_Manager = CType(CreateObject("DalsaLio.DalsaLioManager"), DalsaLioManager)
    End Sub

    ' Sets the element up and anchors it for each page, as a layout tool does.
    Private Sub AnchorOn(ByVal pElement As IElement, ByVal ParamArray Pages As Integer())
        ' SetAnchorElement comes before every AnchorElement, since AnchorElement shows a "has not
        ' been set" error without it.
        For Each iPage As Integer In Pages
            m_Manager.SetAnchorElement(pElement)
            m_Manager.AnchorElement(iPage)
        Next
    End Sub

    <Test>
    Public Sub MakeAnchorPropertiesGivesTheDefaults()
        Dim pProps As IPropertySet = m_Manager.MakeAnchorProperties()
        Dim pExpected As Object() = {"AnchorElement", False, "AnchorType", "Layout", "ElementName", "<None>",
            "UseAltAnchoring", False, "AltAnchorType", 0, "AltAnchorPageRange", "", "AnchorFromAll", 0, "AnchorToAll", 0,
            "HDistanceAll", 0, "HFromFieldAll", False, "HFieldNameAll", "<None>", "VDistanceAll", 0, "VFromFieldAll", False,
            "VFieldNameAll", "<None>", "AnchorFromAlt", 0, "AnchorToAlt", 0, "HDistanceAlt", 0, "HFromFieldAlt", False,
            "HFieldNameAlt", "<None>", "VDistanceAlt", 0, "VFromFieldAlt", False, "VFieldNameAlt", "<None>",
            "AnchorPriority", 1, "CanAnchor", False, "Version", 1}
        For i As Integer = 0 To pExpected.Length - 1 Step 2
            ' CTypeDynamic first turns the stored value into the expected value's type, so a
            ' default stored as another numeric type still compares equal.
            Assert.IsTrue(pExpected(i + 1).Equals(CTypeDynamic(pProps.GetProperty(CStr(pExpected(i))), pExpected(i + 1).GetType())), CStr(pExpected(i)))
        Next
    End Sub

    <Test>
    Public Sub AddedSettingsMakeAnAnchorElement()
        Assert.IsFalse(m_Manager.IsAnchorElement(m_Host.Title))
        ' Any settings, even the defaults with anchoring off, make the element an anchor element;
        ' the untouched Logo stays not one.
        m_Manager.AddAnchorProperties(m_Host.Title, m_Manager.MakeAnchorProperties())
        Assert.IsTrue(m_Manager.IsAnchorElement(m_Host.Title))
        Assert.IsFalse(m_Manager.IsAnchorElement(m_Host.Logo))
    End Sub

    <Test>
    Public Sub AddReplacesEarlierSettingsAndKeepsTheMapSeriesSettings()
        ' The frame already carries map series settings; the anchor settings go beside them, the
        ' second add replaces the first, and the series settings survive both.
        HostDocument.AnchorSettings(m_Host.Frame, "AnchorPriority", 2)
        HostDocument.AnchorSettings(m_Host.Frame, "AnchorPriority", 0)
        Assert.AreEqual(0, m_Manager.AnchorPriority(m_Host.Frame))
        Assert.IsTrue(New FENDEVEXMapSeries.FENDEVEXMapSeriesManager().IsMapSeriesFrame(m_Host.Frame))
    End Sub

    <Test>
    Public Sub AddReplacesACustomPropertyThatIsNotAPropertySet()
        ' A custom property that is a string, not a property set, is replaced rather than read.
        CType(m_Host.Logo, IElementProperties).CustomProperty = "other"
        HostDocument.AnchorSettings(m_Host.Logo)
        Assert.IsTrue(m_Manager.IsAnchorElement(m_Host.Logo))
    End Sub

    <Test>
    Public Sub RemoveTakesTheSettingsOff()
        HostDocument.AnchorSettings(m_Host.Frame, "AnchorPriority", 2)
        m_Manager.RemoveAnchorProperties(m_Host.Frame)
        Assert.IsFalse(m_Manager.IsAnchorElement(m_Host.Frame))
        Assert.IsTrue(New FENDEVEXMapSeries.FENDEVEXMapSeriesManager().IsMapSeriesFrame(m_Host.Frame))
        ' Removing from an element that never had settings leaves it as it was, with no error.
        m_Manager.RemoveAnchorProperties(m_Host.Logo)
        Assert.IsFalse(m_Manager.IsAnchorElement(m_Host.Logo))
    End Sub

    <Test>
    Public Sub AnchorPriorityIsTheStoredOneOrOne()
        Assert.AreEqual(1, m_Manager.AnchorPriority(m_Host.Title))
        HostDocument.AnchorSettings(m_Host.Title, "AnchorPriority", 2)
        Assert.AreEqual(2, m_Manager.AnchorPriority(m_Host.Title))
    End Sub

    <Test>
    Public Sub CanAnchorToANamedElementThatExists()
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Logo")
        Assert.IsTrue(m_Manager.CanAnchor(m_Host.Title))
    End Sub

    <Test>
    Public Sub CanAnchorNeedsTheFlagAndAFoundTarget()
        ' Each step replaces Title's settings: Layout needs no target, while NamedElement needs a
        ' name found on the layout, where the group member Legend counts but "<None>" and "Gone"
        ' do not; the unknown type Other does not anchor.
        Assert.IsFalse(m_Manager.CanAnchor(m_Host.Title), "no settings")
        HostDocument.AnchorSettings(m_Host.Title, "AnchorElement", False)
        Assert.IsFalse(m_Manager.CanAnchor(m_Host.Title), "flag off")
        HostDocument.AnchorSettings(m_Host.Title)
        Assert.IsTrue(m_Manager.CanAnchor(m_Host.Title), "Layout")
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement")
        Assert.IsFalse(m_Manager.CanAnchor(m_Host.Title), "<None>")
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Legend")
        Assert.IsTrue(m_Manager.CanAnchor(m_Host.Title), "group child")
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Gone")
        Assert.IsFalse(m_Manager.CanAnchor(m_Host.Title), "not found")
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "Other")
        Assert.IsFalse(m_Manager.CanAnchor(m_Host.Title), "other type")
    End Sub

    <Test>
    Public Sub CanAnchorFromFieldsNeedsAMapSeriesFrameThatDrawsPages()
        ' With a from-field flag on, the target must be a map series frame whose series can draw
        ' pages.
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Main Map", "VFromFieldAlt", True)
        Assert.IsTrue(m_Manager.CanAnchor(m_Host.Title), "series frame")
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Logo", "HFromFieldAll", True)
        Assert.IsFalse(m_Manager.CanAnchor(m_Host.Title), "not a map frame")
        Dim pSeries As IPropertySet = CType(CType(CType(m_Host.Frame.CustomProperty, IPropertySet).GetProperty("SelriNexProperties"), IPropertySet).GetProperty("MapSeriesProperties"), IPropertySet)
        ' Renaming the index layer makes FindIndexLayer find nothing, so CanDrawPages is False.
        pSeries.SetProperty("IndexLayer", "Missing")
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Main Map", "HFromFieldAll", True)
        Assert.IsFalse(m_Manager.CanAnchor(m_Host.Title), "series cannot draw pages")
        ' With no custom property the frame is no longer a map series frame at all; Title's
        ' settings are unchanged from the step above.
        m_Host.Frame.CustomProperty = Nothing
        Assert.IsFalse(m_Manager.CanAnchor(m_Host.Title), "map frame of no series")
    End Sub

    <Test>
    Public Sub AnchorElementMovesTheElementOnThePageGrid()
        ' Positions 0 to 8 run row by row from top left over a 3 by 3 grid of corners, edge
        ' middles and centre, and distances move right and up. Title's centre (4) goes to the
        ' page's bottom right (8) at (8.5, 0), shifted by (-0.5, 0.25) to (8, 0.25), so its left
        ' edge is 7 and its bottom -0.25.
        HostDocument.AnchorSettings(m_Host.Title, "AnchorFromAll", 4, "AnchorToAll", 8, "HDistanceAll", -0.5, "VDistanceAll", 0.25)
        AnchorOn(m_Host.Title, 1)
        HostDocument.AssertAt(m_Host.Title, 7, -0.25)
        ' Title's top left goes to the page centre (4.25, 5.5), so its bottom is 5.5 - 1 = 4.5.
        HostDocument.AnchorSettings(m_Host.Title, "AnchorFromAll", 0, "AnchorToAll", 4)
        AnchorOn(m_Host.Title, 1)
        HostDocument.AssertAt(m_Host.Title, 4.25, 4.5)
        ' Title's bottom right goes to the page's top left (0, 11) plus (3, -1), that is (3, 10),
        ' so its left edge is 1 and its bottom 10.
        HostDocument.AnchorSettings(m_Host.Title, "AnchorFromAll", 8, "AnchorToAll", 0, "HDistanceAll", 3, "VDistanceAll", -1)
        AnchorOn(m_Host.Title, 1)
        HostDocument.AssertAt(m_Host.Title, 1, 10)
        ' The 6 by 3 frame has its top right (2) put on the page's bottom left (6) at (0, 0), so
        ' it spans (-6, -3) to (0, 0).
        HostDocument.AnchorSettings(m_Host.Frame, "AnchorFromAll", 2, "AnchorToAll", 6)
        AnchorOn(m_Host.Frame, 1)
        HostDocument.AssertAt(m_Host.Frame, -6, -3)
    End Sub

    <Test>
    Public Sub AnchorToANamedElementOnEachRowAndColumn()
        ' Main Map spans (1, 3) - (7, 6); Title is 2 wide and 1 high.
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Main Map", "AnchorFromAll", 6, "AnchorToAll", 0, "VDistanceAll", 0.5)
        ' Title's bottom left goes to Main Map's top left (1, 6), raised by 0.5.
        AnchorOn(m_Host.Title, 1)
        HostDocument.AssertAt(m_Host.Title, 1, 6.5)
        ' Title's centre goes to the frame's centre right (7, 4.5) plus 1 across, giving (8, 4.5),
        ' left edge 7 and bottom 4.
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Main Map", "AnchorFromAll", 4, "AnchorToAll", 5, "HDistanceAll", 1)
        AnchorOn(m_Host.Title, 1)
        HostDocument.AssertAt(m_Host.Title, 7, 4)
        ' Title's top right goes to the frame's bottom centre (4, 3), so it spans (2, 2) to (4,
        ' 3).
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Main Map", "AnchorFromAll", 2, "AnchorToAll", 7)
        AnchorOn(m_Host.Title, 1)
        HostDocument.AssertAt(m_Host.Title, 2, 2)
    End Sub

    ' The All settings put the title's left edge at 1, the alternate ones at 3.
    Private Function XMinOnPage(ByVal iAltAnchorType As Integer, ByVal sPageRange As String, ByVal iPage As Integer) As Double
        ' The defaults put Title's top left on the page's top left (0, 11); the All distance 1 or
        ' the alternate 3 then sets the left edge. AltAnchorType 0 picks even pages, 1 odd pages
        ' and 2 listed pages.
        HostDocument.AnchorSettings(m_Host.Title, "HDistanceAll", 1, "UseAltAnchoring", True, "AltAnchorType", iAltAnchorType,
                                    "AltAnchorPageRange", sPageRange, "HDistanceAlt", 3)
        AnchorOn(m_Host.Title, iPage)
        Dim pEnv As New ESRI.ArcGIS.Geometry.Envelope()
        m_Host.Title.QueryBounds(Nothing, pEnv)
        Return pEnv.XMin
    End Function

    <Test>
    Public Sub AlternateSettingsOnEvenOddAndListedPages()
        Assert.AreEqual(3, XMinOnPage(0, "", 4), "even on an even page")
        Assert.AreEqual(1, XMinOnPage(0, "", 7), "even on an odd page")
        Assert.AreEqual(3, XMinOnPage(1, "", 7), "odd on an odd page")
        Assert.AreEqual(1, XMinOnPage(1, "", 4), "odd on an even page")
        ' UseAltAnchoring stays at its default False, so the alternate settings are ignored on
        ' page 7 though it is odd.
        HostDocument.AnchorSettings(m_Host.Title, "HDistanceAll", 1, "HDistanceAlt", 3, "AltAnchorType", 1)
        AnchorOn(m_Host.Title, 7)
        HostDocument.AssertAt(m_Host.Title, 1, 10)
    End Sub

    <Test>
    Public Sub ListedPagesTakeRangesAndSkipWhatIsNoPage()
        ' "2" and "4 - 6", spaces allowed, are listed; "x" is no number, "7-8-9" has three parts
        ' and "12-10" runs backwards, so 7, 8 and 11 are not listed.
        Const sRange As String = "2, 4 - 6,x,7-8-9,12-10"
        For Each iPage As Integer In {2, 4, 5, 6}
            Assert.AreEqual(3, XMinOnPage(2, sRange, iPage), "page " & iPage)
        Next
        For Each iPage As Integer In {1, 3, 7, 8, 11}
            Assert.AreEqual(1, XMinOnPage(2, sRange, iPage), "page " & iPage)
        Next
        Assert.AreEqual(1, XMinOnPage(2, "", 2), "empty list")
        Assert.AreEqual(1, XMinOnPage(2, "a, b-c", 2), "all skipped")
    End Sub

    <Test>
    Public Sub DistancesComeFromTheIndexFeatureOfThePage()
        ' Pages 5 to 7: HOFF 0.5, DBNull, 1.5; VOFF -0.25, 1, DBNull. Title goes to Main Map's top left.
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Main Map",
            "HFromFieldAll", True, "HFieldNameAll", "HOFF", "HDistanceAll", 0.1,
            "VFromFieldAll", True, "VFieldNameAll", "VOFF", "VDistanceAll", 0.2,
            "UseAltAnchoring", True, "AltAnchorType", 0, "HFromFieldAlt", True, "HFieldNameAlt", "HOFF", "HDistanceAlt", 0.3,
            "VFromFieldAlt", True, "VFieldNameAlt", "VOFF", "VDistanceAlt", 0.4)
        ' Page 5 is odd, so the All fields give HOFF 0.5 and VOFF -0.25 from Main Map's top left
        ' (1, 6): top left (1.5, 5.75), bottom 4.75.
        AnchorOn(m_Host.Title, 5)
        HostDocument.AssertAt(m_Host.Title, 1.5, 4.75)
        ' Page 6 is even, so the alternate set applies: HOFF is DBNull and the typed 0.3 gives
        ' 1.3, while VOFF 1 puts the top at 7 and the bottom at 6.
        AnchorOn(m_Host.Title, 6)
        HostDocument.AssertAt(m_Host.Title, 1.3, 6)
        ' Page 7 is odd again: HOFF 1.5 gives 2.5, and VOFF is DBNull, so the typed 0.2 puts the
        ' top at 6.2 and the bottom at 5.2.
        AnchorOn(m_Host.Title, 7)
        HostDocument.AssertAt(m_Host.Title, 2.5, 5.2)
    End Sub

    <Test>
    Public Sub FieldsAreOnlyReadWhenTheirFlagIsOnAndNamed()
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Main Map",
            "HFromFieldAll", True, "HDistanceAll", 0.1, "VFieldNameAll", "VOFF", "VDistanceAll", 0.2)
        ' HFromFieldAll is on but no field is named, and VOFF is named but VFromFieldAll is off,
        ' so the typed 0.1 and 0.2 are used.
        AnchorOn(m_Host.Title, 5)
        HostDocument.AssertAt(m_Host.Title, 1.1, 5.2)
    End Sub

    <Test>
    Public Sub ASectionTemplateCountsPagesFromItsSection()
        FENDEVEXBookLayouts.FENDEVEXBookLayoutManager.AddSection("Section", 10)
        FENDEVEXBookLayouts.FENDEVEXBookLayoutManager.AddTemplate("Template", "Section", 3)
        MLCTOCLayouts.MLCTOCLayoutsManager.SetActive("Template", "SectionTemplate")
        ' Page 12 is even, so the alternate distance 3 applies.
        Assert.AreEqual(3, XMinOnPage(0, "", 3), "page 3 of a section from page 10 is page 12")
    End Sub

    <Test>
    Public Sub AnchorElementBeforeSetOrAfterResetShowsAnErrorAndMovesNothing()
        HostDocument.AnchorSettings(m_Host.Title, "HDistanceAll", 1)
        StringAssert.Contains("has not been set", HostDocument.ErrorsShownBy(Sub() m_Manager.AnchorElement(1)))
        m_Manager.SetAnchorElement(m_Host.Title)
        m_Manager.Reset()
        StringAssert.Contains("has not been set", HostDocument.ErrorsShownBy(Sub() m_Manager.AnchorElement(1)))
        ' Neither failed call moved Title from where it was placed.
        HostDocument.AssertAt(m_Host.Title, 2, 7)
    End Sub

    <Test>
    Public Sub SetAnchorElementRefusesAnElementThatCannotAnchor()
        ' NamedElement with no element name cannot anchor, so SetAnchorElement refuses it and
        ' nothing is set.
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "HDistanceAll", 1)
        StringAssert.Contains("Error setting anchor properties", HostDocument.ErrorsShownBy(Sub() m_Manager.SetAnchorElement(m_Host.Title)))
        StringAssert.Contains("has not been set", HostDocument.ErrorsShownBy(Sub() m_Manager.AnchorElement(1)))
        HostDocument.AssertAt(m_Host.Title, 2, 7)
    End Sub

    <Test>
    Public Sub SetAnchorElementRefusesMissingOrTextIndexFields()
        For Each sField As String In {"NOPE", "LABEL"}
            ' NOPE is not a field of the index layer and LABEL is its text field; either name
            ' makes SetAnchorElement refuse, leaving nothing to anchor on page 5.
            HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Main Map", "VFromFieldAll", True, "VFieldNameAlt", sField)
            StringAssert.Contains("Map Series Frame fields", HostDocument.ErrorsShownBy(Sub() m_Manager.SetAnchorElement(m_Host.Title)), sField)
            StringAssert.Contains("has not been set", HostDocument.ErrorsShownBy(Sub() m_Manager.AnchorElement(5)), sField)
        Next
    End Sub
End Class
