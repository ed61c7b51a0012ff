Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Framework
Imports Microsoft.Win32
Imports NUnit.Framework

<TestFixture>
Public Class PropertyPageTests
    Implements IComPropertyPageSite

    Private m_Host As HostDocument
    Private m_Form As Form
    Private m_Page As AnchorPropertyPage
    ''' <summary>
    ''' Reset in SetUp; each edit is expected to raise it by one.
    ''' </summary>
    Private m_iPageChanged As Integer

    Public Sub PageChanged() Implements IComPropertyPageSite.PageChanged
        m_iPageChanged += 1
    End Sub

    <SetUp>
    Public Sub SetUp()
        m_Host = New HostDocument()
        m_iPageChanged = 0
    End Sub

    <TearDown>
    Public Sub TearDown()
        ' Only Open makes a form, so tests that never open a page leave it Nothing.
        If m_Form IsNot Nothing Then m_Form.Dispose()
    End Sub

    ''' <summary>
    ''' Wraps the given objects in the set that a property page receives, such as the selected
    ''' elements.
    ''' </summary>
    Private Shared Function Selection(ByVal ParamArray pObjects As Object()) As ISet
        Dim pSet As New SetClass()
        For Each pObject As Object In pObjects
            pSet.Add(pObject)
        Next
        Return pSet
    End Function

    ' Opens the Anchor page for the element in a dialog, as the host does. The licence check
    ' leaves the tabs disabled; the test then enables them itself.
    Private Sub Open(ByVal pElement As IElement)
        m_Page = New AnchorPropertyPage()
        m_Form = New Form()
        m_Form.Controls.Add(m_Page)
        ' The page sits on a shown form before it gets its site, then its objects, and is then
        ' activated.
        m_Form.Show()
        m_Page.PageSite = Me
        m_Page.SetObjects(Selection(pElement))
        m_Page.Activate()
        ' LicenseServer answers level 0 and not free, so the tabs start disabled; loading the
        ' element's settings does not mark the page dirty.
        Assert.IsFalse(m_Page.sstabAnchorProperties.Enabled, "the licence check disables the tabs")
        Assert.IsFalse(m_Page.IsPageDirty)
        m_Page.sstabAnchorProperties.Enabled = True
    End Sub

    Private Shared Function Items(ByVal pItems As IList) As String
        Return String.Join(",", pItems.Cast(Of Object)())
    End Function

    <Test>
    Public Sub RegistrationAddsAndRemovesTheElementPropertyPageCategory()
        ' RegisterFunction is expected to add exactly one category key under this class ID, and
        ' UnregisterFunction to take it off again.
        Const sCategories As String = "CLSID\{45d014e4-4362-4415-ad20-c188df2dcc33}\Implemented Categories"
        AnchorPropertyPage.RegisterFunction(GetType(AnchorPropertyPage))
        Assert.AreEqual(1, Registry.ClassesRoot.OpenSubKey(sCategories).SubKeyCount)
        AnchorPropertyPage.UnregisterFunction(GetType(AnchorPropertyPage))
        Assert.AreEqual(0, Registry.ClassesRoot.OpenSubKey(sCategories).SubKeyCount)
    End Sub

    <Test>
    Public Sub AppliesOnlyToASelectionHoldingAnAnchoredElement()
        Dim pPage As New AnchorPropertyPage()
        ' Nothing, an empty selection, and a selection with no element holding anchor settings
        ' give False; one anchored element among other objects is enough.
        Assert.IsFalse(pPage.Applies(Nothing))
        Assert.IsFalse(pPage.Applies(Selection()))
        Assert.IsFalse(pPage.Applies(Selection("text", m_Host.Logo)))
        HostDocument.AnchorSettings(m_Host.Title)
        Assert.IsTrue(pPage.Applies(Selection("text", m_Host.Logo, m_Host.Title)))
        pPage.Dispose()
    End Sub

    <Test>
    Public Sub ActivateShowsTheElementsSettings()
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Main Map",
            "UseAltAnchoring", True, "AltAnchorType", 2, "AltAnchorPageRange", "2-4", "AnchorFromAll", 3, "AnchorToAll", 5,
            "HDistanceAll", 1.5, "VFromFieldAll", True, "VFieldNameAll", "VOFF", "HFieldNameAlt", "LABEL", "AnchorPriority", 2)
        Open(m_Host.Title)
        ' Title itself, the group and the group member Legend are listed, while the unnamed
        ' element and the adjacent-page-listing one are not.
        Assert.AreEqual("Title,Logo,Group,Legend,Main Map", Items(m_Page.lstElementNames.Items))
        Assert.AreEqual("Main Map", m_Page.lstElementNames.Text)
        Assert.IsTrue(m_Page.chkAnchor.Checked AndAlso m_Page.OptAnchorToElement.Checked AndAlso m_Page.lstElementNames.Enabled)
        ' UseAltAnchoring True checks the alternate option and enables the third tab;
        ' AltAnchorType 2 shows as "Page Range".
        Assert.IsTrue(m_Page.optMultiPageAlternate.Checked AndAlso m_Page.sstabAnchorProperties.TabPages(2).Enabled)
        Assert.AreEqual("Page Range", m_Page.cmbAlternateType.Text)
        Assert.AreEqual("2-4", m_Page.txtPageRange.Text)
        ' AnchorFromAll 3 and AnchorToAll 5 show as "Center Left" and "Center Right", as the
        ' positions run row by row from Top Left.
        Assert.AreEqual("Center Left", m_Page.cmbAnchorFromAll.Text)
        Assert.AreEqual("Center Right", m_Page.cmbAnchorToAll.Text)
        Assert.AreEqual("1.5", m_Page.txtHDistanceAll.Text)
        ' The field list offers "<None>" and the index layer's non-text fields, so LABEL is
        ' missing and the stored HFieldNameAlt "LABEL" shows as "<None>".
        Assert.AreEqual("<None>,OBJECTID,HOFF,VOFF", Items(m_Page.cmbVFieldAll.Items))
        Assert.AreEqual("VOFF", m_Page.cmbVFieldAll.Text)
        Assert.IsTrue(m_Page.chkVDistanceFieldAll.Checked AndAlso m_Page.chkVDistanceFieldAll.Enabled)
        Assert.AreEqual("<None>", m_Page.cmbHFieldAlt.Text)
        Assert.AreEqual("HIGH", m_Page.cmbAnchorPriority.Text)
    End Sub

    <Test>
    Public Sub EditingWritesEveryKeyAndMarksThePageDirty()
        HostDocument.AnchorSettings(m_Host.Title, "HDistanceAll", 1.5)
        Open(m_Host.Title)
        ' Each edit marks the page dirty and calls PageChanged once: one call for the priority, a
        ' second for the distance.
        m_Page.cmbAnchorPriority.SelectedIndex = 2
        Assert.IsTrue(m_Page.IsPageDirty)
        Assert.AreEqual(1, m_iPageChanged)
        m_Page.txtVDistanceAll.Text = "0.5"
        Assert.AreEqual(2, m_iPageChanged)
        m_Page.Apply()
        Dim pStored As IPropertySet = HostDocument.StoredSettings(m_Host.Title)
        Assert.AreEqual(2, pStored.GetProperty("AnchorPriority"))
        Assert.AreEqual(1.5, pStored.GetProperty("HDistanceAll"))
        Assert.AreEqual(0.5, pStored.GetProperty("VDistanceAll"))
        ' Apply writes every key; CanAnchor is stored as True because a Layout anchor with the
        ' flag on needs no target.
        Assert.AreEqual(True, pStored.GetProperty("CanAnchor"))
        ' A box left empty or holding no number stores 0, and the page opens again.
        m_Page.txtHDistanceAll.Text = ""
        m_Page.txtVDistanceAlt.Text = "abc"
        ' An empty box or "abc" stores 0, and opening the page again shows "0".
        m_Page.Apply()
        Assert.AreEqual(0, HostDocument.StoredSettings(m_Host.Title).GetProperty("HDistanceAll"))
        m_Form.Dispose()
        Open(m_Host.Title)
        Assert.AreEqual("0", m_Page.txtHDistanceAll.Text)
        Assert.AreEqual("0", m_Page.txtVDistanceAlt.Text)
    End Sub

    <Test>
    Public Sub ChoosingTheTargetRecomputesTheFieldLists()
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Logo")
        Open(m_Host.Title)
        ' Logo is no map frame, so the field lists hold only "<None>" and the from-field boxes are
        ' disabled.
        Assert.AreEqual("<None>", Items(m_Page.cmbHFieldAll.Items))
        Assert.IsFalse(m_Page.chkHDistanceFieldAll.Enabled)
        ' Picking Main Map, a map series frame, refills the field lists from its index layer and
        ' enables the field controls.
        m_Page.lstElementNames.SelectedItem = "Main Map"
        Assert.AreEqual("<None>,OBJECTID,HOFF,VOFF", Items(m_Page.cmbHFieldAll.Items))
        Assert.IsTrue(m_Page.chkHDistanceFieldAll.Enabled AndAlso m_Page.cmbVFieldAll.Enabled)
        m_Page.Apply()
        Assert.AreEqual("Main Map", HostDocument.StoredSettings(m_Host.Title).GetProperty("ElementName"))
        ' Anchoring to the page disables the element list and field controls and cuts the field
        ' lists back to "<None>".
        m_Page.OptAnchorToPage.Checked = True
        Assert.IsFalse(m_Page.lstElementNames.Enabled OrElse m_Page.chkVDistanceFieldAll.Enabled)
        Assert.AreEqual("<None>", Items(m_Page.cmbHFieldAll.Items))
        m_Page.Apply()
        Assert.AreEqual("Layout", HostDocument.StoredSettings(m_Host.Title).GetProperty("AnchorType"))
        ' With no element picked, anchoring to an element stores ElementName "<None>".
        m_Page.lstElementNames.ClearSelected()
        m_Page.OptAnchorToElement.Checked = True
        m_Page.Apply()
        Assert.AreEqual("NamedElement", HostDocument.StoredSettings(m_Host.Title).GetProperty("AnchorType"))
        Assert.AreEqual("<None>", HostDocument.StoredSettings(m_Host.Title).GetProperty("ElementName"))
    End Sub

    <Test>
    Public Sub MultiPageOptionsEnableTheAlternateTab()
        HostDocument.AnchorSettings(m_Host.Title)
        Open(m_Host.Title)
        Assert.IsFalse(m_Page.sstabAnchorProperties.TabPages(2).Enabled OrElse m_Page.cmbAlternateType.Enabled)
        m_Page.optMultiPageAlternate.Checked = True
        Assert.IsTrue(m_Page.sstabAnchorProperties.TabPages(2).Enabled AndAlso m_Page.cmbAlternateType.Enabled)
        ' Index 1 of the alternate type is odd pages, which takes no page range, so the range box
        ' is disabled.
        m_Page.cmbAlternateType.SelectedIndex = 1
        Assert.IsFalse(m_Page.txtPageRange.Enabled)
        m_Page.optMultiPageUniform.Checked = True
        Assert.IsFalse(m_Page.sstabAnchorProperties.TabPages(2).Enabled OrElse m_Page.cmbAlternateType.Enabled)
    End Sub

    <Test>
    Public Sub GetCurrentDistancesFromThePageKeepTheElementWhereItIs()
        HostDocument.AnchorSettings(m_Host.Title, "AnchorFromAll", 8, "AnchorToAll", 4)
        Open(m_Host.Title)
        ' From 8 is Title's bottom right (4, 7) and To 4 the page centre (4.25, 5.5), so the
        ' button fills -0.25 and 1.50, with two decimals; applying them leaves Title at (2, 7).
        m_Page.sstabAnchorProperties.SelectedIndex = 1
        m_Page.cmdGetCurrentXYPrimary.PerformClick()
        Assert.AreEqual("-0.25", m_Page.txtHDistanceAll.Text)
        Assert.AreEqual("1.50", m_Page.txtVDistanceAll.Text)
        m_Page.Apply()
        HostDocument.AssertAt(m_Host.Title, 2, 7)
    End Sub

    <Test>
    Public Sub GetCurrentAlternateDistancesFromAnElementKeepTheElementWhereItIs()
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Main Map",
                                    "UseAltAnchoring", True, "AltAnchorType", 1, "AnchorFromAlt", 3, "AnchorToAlt", 1)
        Open(m_Host.Title)
        m_Page.sstabAnchorProperties.SelectedIndex = 2
        ' From 3 is Title's centre left (2, 7.5) and To 1 Main Map's top centre (4, 6), so the
        ' alternate distances are -2.00 and 1.50.
        m_Page.cmdGetCurrentXYAlternate.PerformClick()
        Assert.AreEqual("-2.00", m_Page.txtHDistanceAlt.Text)
        Assert.AreEqual("1.50", m_Page.txtVDistanceAlt.Text)
        m_Page.Apply()
        HostDocument.AssertAt(m_Host.Title, 2, 7)
    End Sub

    <Test>
    Public Sub HorizontalOppositeMirrorsThePrimarySettings()
        HostDocument.AnchorSettings(m_Host.Title, "AnchorFromAll", 0, "AnchorToAll", 5, "HDistanceAll", 1.5, "VDistanceAll", 2, "UseAltAnchoring", True)
        Open(m_Host.Title)
        m_Page.sstabAnchorProperties.SelectedIndex = 2
        ' Mirroring keeps each row and swaps the left and right columns: Top Left (0) becomes Top
        ' Right (2) and Center Right (5) becomes Center Left (3); the horizontal distance changes
        ' sign and the vertical one is kept.
        m_Page.cmdMakeHorizontalOpposite.PerformClick()
        Assert.AreEqual("Top Right", m_Page.cmbAnchorFromAlt.Text)
        Assert.AreEqual("Center Left", m_Page.cmbAnchorToAlt.Text)
        Assert.AreEqual("-1.5", m_Page.txtHDistanceAlt.Text)
        Assert.AreEqual("2", m_Page.txtVDistanceAlt.Text)
        m_Page.cmbAnchorFromAll.SelectedIndex = 7
        m_Page.cmbAnchorToAll.SelectedIndex = 6
        ' Bottom Center (7) mirrors to itself and Bottom Left (6) to Bottom Right (8).
        m_Page.cmdMakeHorizontalOpposite.PerformClick()
        Assert.AreEqual("Bottom Center", m_Page.cmbAnchorFromAlt.Text)
        Assert.AreEqual("Bottom Right", m_Page.cmbAnchorToAlt.Text)
        m_Page.txtHDistanceAll.Text = ""
        ' An empty horizontal distance is read as 0.
        m_Page.cmdMakeHorizontalOpposite.PerformClick()
        Assert.AreEqual("0", m_Page.txtHDistanceAlt.Text)
    End Sub

    ' Applies an edit with the given layout active; the All settings put the title's left edge at
    ' 1, the alternate ones, on even pages, at 3.
    Private Function XMinAfterApplyIn(ByVal sKey As String, ByVal sType As String) As Double
        MLCTOCLayouts.MLCTOCLayoutsManager.SetActive(sKey, sType)
        ' Cycling the priority through its three entries always makes an edit, so Apply has
        ' something to store; a successful Apply leaves the page clean.
        m_Page.cmbAnchorPriority.SelectedIndex = (m_Page.cmbAnchorPriority.SelectedIndex + 1) Mod 3
        m_Page.Apply()
        Assert.IsFalse(m_Page.IsPageDirty)
        Dim pEnv As New ESRI.ArcGIS.Geometry.Envelope()
        m_Host.Title.QueryBounds(Nothing, pEnv)
        Return pEnv.XMin
    End Function

    <Test>
    Public Sub ApplyAnchorsOnTheActiveLayoutsDefaultPage()
        HostDocument.AnchorSettings(m_Host.Title, "HDistanceAll", 1, "UseAltAnchoring", True, "AltAnchorType", 0, "HDistanceAlt", 3)
        Open(m_Host.Title)
        ' With no active layout Apply anchors on page 1, which is odd, so the All distance 1
        ' holds.
        Assert.AreEqual(1, XMinAfterApplyIn("", ""), "page 1")
        ' A series template at page 2 and page 12 of the section are both even, so the alternate
        ' distance 3 holds.
        FENDEVEXSeriesLayouts.FENDEVEXSeriesLayoutManager.AddTemplate("Series", 2)
        Assert.AreEqual(3, XMinAfterApplyIn("Series", "SeriesLayout"), "series layout, page 2")
        FENDEVEXBookLayouts.FENDEVEXBookLayoutManager.AddSection("Section", 10)
        FENDEVEXBookLayouts.FENDEVEXBookLayoutManager.AddTemplate("Template", "Section", 3)
        Assert.AreEqual(3, XMinAfterApplyIn("Template", "SectionTemplate"), "page 3 of a section from page 10 is page 12")
    End Sub

    <Test>
    Public Sub ApplyLeavesThePageDirtyWhenTheElementCannotAnchor()
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Logo", "HDistanceAll", 1)
        Open(m_Host.Title)
        ' Turning the flag off is stored on Apply, but the page stays dirty because the element
        ' cannot anchor.
        m_Page.chkAnchor.CheckState = CheckState.Unchecked
        Assert.IsTrue(m_Page.IsPageDirty, "edited")
        m_Page.Apply()
        Assert.IsTrue(m_Page.IsPageDirty, "flag off")
        Assert.AreEqual(False, HostDocument.StoredSettings(m_Host.Title).GetProperty("AnchorElement"))
        m_Page.chkAnchor.CheckState = CheckState.Checked
        ' Renaming Logo leaves the named target missing, so Apply again leaves the page dirty and
        ' Title unmoved at (2, 7).
        CType(m_Host.Logo, IElementProperties).Name = "Renamed"
        m_Page.Apply()
        Assert.IsTrue(m_Page.IsPageDirty, "target renamed")
        HostDocument.AssertAt(m_Host.Title, 2, 7)
    End Sub

    <Test>
    Public Sub CancelKeepsTheElementsSettingsAndDeactivateDisposesThePage()
        HostDocument.AnchorSettings(m_Host.Title)
        Open(m_Host.Title)
        m_Page.cmbAnchorPriority.SelectedIndex = 0
        ' Cancel drops the edit, so the page is clean and the stored priority is still the default
        ' 1.
        m_Page.Cancel()
        Assert.IsFalse(m_Page.IsPageDirty)
        Assert.AreEqual(1, HostDocument.StoredSettings(m_Host.Title).GetProperty("AnchorPriority"))
        m_Page.Deactivate()
        ' Deactivate is expected to dispose the page.
        Assert.IsTrue(m_Page.IsDisposed)
    End Sub
End Class
