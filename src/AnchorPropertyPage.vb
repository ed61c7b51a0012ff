' Provides an ArcMap property page, registered as a COM component in the ArcGIS element property
' page category, that edits an element's anchoring settings held in an ArcObjects property set.
' The host calls Applies to decide whether to offer the page, then SetObjects, which keeps the
' element and a private copy of its anchor properties. Activate fills the controls from that copy,
' and Apply writes a further copy back and anchors the element. Every control event after
' activation goes through UpdateProperties, which rewrites the whole working set from the controls
' and marks the page dirty. Two helpers measure the element on the page layout so its current
' offset can be read into the distance boxes.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.ADF.CatIDs
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Display
Imports System.Windows.Forms

''' <summary>
''' The three ComClass GUIDs are, in order, the class, interface and events IDs. The class ID is the
''' value RegisterFunction reads from registerType.GUID to build the category key, so changing it
''' registers the page as a different component.
''' </summary>
<ProgId("DalsaLio.AnchorPropertyPage"), ComClass("45D014E4-4362-4415-AD20-C188DF2DCC33", "EC2B2B08-32EB-4B61-8E8B-BDF2B9F03637", "D3BD92CB-3BB2-498B-A8B8-5D9544723310")> _
Public Class AnchorPropertyPage
    Inherits System.Windows.Forms.UserControl
    Implements ESRI.ArcGIS.Framework.IComPropertyPage

#Region "Component Category Registration"

    ''' <summary>
    ''' Runs when the assembly is registered for COM. It adds the class to the element property page
    ''' category, which is how ArcMap finds this page for elements.
    ''' </summary>
    <ComRegisterFunction(), ComVisible(False)> Shared Sub RegisterFunction(ByVal registerType As Type)
        ArcGISCategoryRegistration(registerType)
    End Sub

    ''' <summary>
    ''' Runs on COM unregistration and removes the class from the same category key that
    ''' registration wrote.
    ''' </summary>
    <ComUnregisterFunction(), ComVisible(False)> Shared Sub UnregisterFunction(ByVal registerType As Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' The doubled braces are escapes for literal braces, so a class GUID g gives the key
        ' HKEY_CLASSES_ROOT\CLSID\{g}, in the form COM uses for CLSID keys.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ESRI.ArcGIS.ADF.CATIDs.ElementPropertyPages.Register(regKey)
    End Sub
    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        ' Builds the same key as registration so the category entry it removes is the one that was
        ' added.
        Dim regKey As String = String.Format("HKEY_CLASSES_ROOT\CLSID\{{{0}}}", registerType.GUID)
        ESRI.ArcGIS.ADF.CATIDs.ElementPropertyPages.Unregister(regKey)
    End Sub

#End Region
    ''' <summary>
    ''' Caption returned by Title. It is set once in the constructor and never changes, because the
    ''' Title setter ignores its value.
    ''' </summary>
    Dim m_pageTitle As String
    Dim m_pageSite As ESRI.ArcGIS.Framework.IComPropertyPageSite
    ''' <summary>
    ''' True while the working property set holds edits not yet applied. IsPageDirty reports it, and
    ''' Apply and Cancel test it.
    ''' </summary>
    Dim m_dirtyFlag As Boolean = False
    ''' <summary>
    ''' Starts True so that handlers fired while the designer builds the controls, or while
    ''' PopulateForm fills them, return without writing to the property set. SetupForActivation
    ''' clears it only after the form is filled.
    ''' </summary>
    Dim m_bInitializing As Boolean = True

    ''' <summary>
    ''' These fields are loaded from m_AnchorProperties in SetupForActivation and used to fill the
    ''' controls. After that the page changes only m_sAnchorType and m_sElementName.
    ''' UpdateProperties reads every other value back from the controls instead.
    ''' </summary>
    Dim m_bAnchorElement As Boolean
    Dim m_sAnchorType As String
    Dim m_sElementName As String
    Dim m_bUseAltAnchoring As Boolean
    ''' <summary>
    ''' Index into cmbAlternateType: 0 Even Pages, 1 Odd Pages, 2 Page Range.
    ''' </summary>
    Dim m_iAltAnchorType As Short
    Dim m_sAltAnchorPageRange As String
    ''' <summary>
    ''' The From and To indices all pick one of nine positions, ordered row by row. Index = row*3 +
    ''' column, with rows top, center, bottom and columns left, center, right, so 5 is Center Right.
    ''' </summary>
    Dim m_iAnchorFromAll As Short
    Dim m_iAnchorToAll As Short
    Dim m_dHDistanceAll As Double
    Dim m_bHFromFieldAll As Boolean
    Dim m_sHFieldNameAll As String
    Dim m_dVDistanceAll As Double
    Dim m_bVFromFieldAll As Boolean
    Dim m_sVFieldNameAll As String
    Dim m_iAnchorFromAlt As Short
    Dim m_iAnchorToAlt As Short
    Dim m_dHDistanceAlt As Double
    Dim m_bHFromFieldAlt As Boolean
    Dim m_sHFieldNameAlt As String
    Dim m_dVDistanceAlt As Double
    Dim m_bVFromFieldAlt As Boolean
    Dim m_sVFieldNameAlt As String
    ''' <summary>
    ''' Index into cmbAnchorPriority: 0 LOW, 1 MEDIUM, 2 HIGH.
    ''' </summary>
    Dim m_iAnchorPriority As Short

    ''' <summary>
    ''' The element being edited, chosen in SetObjects. Apply writes to it and the measuring helpers
    ''' read its envelope.
    ''' </summary>
    Dim m_AnchorElement As IElement
    ''' <summary>
    ''' Working copy of the element's anchor settings. Edits go here, so the element itself is
    ''' untouched until Apply.
    ''' </summary>
    Dim m_AnchorProperties As IPropertySet

    ''' <summary>
    ''' The three fields below are filled only when the named target element is a map frame that the
    ''' map series manager accepts. m_pIndexLayer supplies the fields offered in the distance field
    ''' combos.
    ''' </summary>
    Dim m_pDataFrame As IMapFrame
    ''' <summary>
    ''' Gates the four "distance from field" check boxes and the field combos. It is recomputed
    ''' whenever the target element is looked up again.
    ''' </summary>
    Dim m_bIsValidMapSeriesFrame As Boolean
    Dim m_pMapSeriesManager As FENDEVEXMapSeries.FENDEVEXMapSeriesManager
    Dim m_pIndexLayer As IFeatureLayer

    ''' <summary>
    ''' Result of the anchoring rule in UpdateProperties, stored under the "CanAnchor" key.
    ''' </summary>
    Dim m_bCanAnchor As Boolean

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        System.Windows.Forms.Application.EnableVisualStyles()
        'Add any initialization after the InitializeComponent() call

        m_pageTitle = "Anchor"


    End Sub

    ' Called by the form to enable the Apply button
    Private Sub SetPageDirty(ByVal dirty As Boolean)

        ' Returns early when the flag is unchanged, so the site hears PageChanged only on a real
        ' transition.
        If (m_dirtyFlag = dirty) Then Return

        m_dirtyFlag = dirty

        ' The site may not be assigned yet. The host sets it through PageSite.
        If (Not (m_pageSite Is Nothing)) Then
            m_pageSite.PageChanged()
        End If


    End Sub

    ''' <summary>
    ''' Fills the controls from the working set, clears the dirty flag and returns the control's
    ''' window handle for the host to embed.
    ''' </summary>
    Public Function Activate() As Integer Implements ESRI.ArcGIS.Framework.IComPropertyPage.Activate

        ' SetupForActivation reads m_AnchorProperties with no check, so SetObjects must already
        ' have found an element with anchor properties.
        SetupForActivation()

        ' Clears any flag left from an earlier round. Filling the controls sets nothing, because
        ' the handlers are guarded by m_bInitializing.
        SetPageDirty(False)

        ' The interface takes the handle as a 32-bit integer. IntPtr.ToInt32 raises
        ' OverflowException if the handle value does not fit.
        Return Me.Handle.ToInt32()


    End Function

    ''' <summary>
    ''' Returns True as soon as any IElement in the set passes HasAnchorProperties. Objects that are
    ''' not elements are skipped.
    ''' </summary>
    Public Function Applies(ByVal objects As ESRI.ArcGIS.esriSystem.ISet) As Boolean Implements ESRI.ArcGIS.Framework.IComPropertyPage.Applies
        ' A null or empty set never shows the page.
        If objects Is Nothing Then Return False
        If objects.Count = 0 Then Return False
        Dim bHasAnchorProperties As Boolean = False
        Dim vObject As Object
        ' Rewinds the enumerator so the scan starts at the first item, whatever position earlier
        ' callers left it at.
        objects.Reset()
        vObject = objects.Next()
        Do While Not vObject Is Nothing
            If TypeOf vObject Is ESRI.ArcGIS.Carto.IElement Then
                Dim pElement As ESRI.ArcGIS.Carto.IElement = DirectCast(vObject, ESRI.ArcGIS.Carto.IElement)
                bHasAnchorProperties = HasAnchorProperties(pElement)
                If bHasAnchorProperties = True Then
                    Applies = True
                    Exit Function
                End If
            End If
            vObject = objects.Next()
        Loop

        ' The loop only ends here when no element passed, so this assigns False.
        Applies = bHasAnchorProperties

    End Function
    Public Sub Apply() Implements ESRI.ArcGIS.Framework.IComPropertyPage.Apply
        ' Does nothing unless something was edited since activation or the last successful apply.
        If m_dirtyFlag = True Then
            'AnchorElement
            Dim objCopy As ESRI.ArcGIS.esriSystem.IObjectCopy = New ESRI.ArcGIS.esriSystem.ObjectCopyClass
            ' Gives the element its own copy, so later edits on the page cannot reach the settings
            ' the element now holds.
            Dim anchorProperties As IPropertySet = CType(objCopy.Copy(m_AnchorProperties), IPropertySet)
            SetAnchorProperties(m_AnchorElement, anchorProperties)
            Dim anchorElement As New DalsaLioManager

            ' Anchoring happens only when CanAnchor returns True. Otherwise the properties are
            ' still stored on the element, but the dirty flag stays set.
            If anchorElement.CanAnchor(m_AnchorElement) = True Then
                anchorElement.SetAnchorElement(m_AnchorElement)

                ' The active table-of-contents entry's type and key decide which template default
                ' page is passed to AnchorElement.
                Dim lTOC As New MLCTOCLayouts.MLCTOCLayoutsManager
                Dim sKey As String = lTOC.ActiveKey
                Dim sType As String = lTOC.ActiveType
                ' "SeriesLayout" and "SectionTemplate" each look up the default page of the
                ' template under sKey through their own layout manager. Any other type, including
                ' an empty one, uses page 1.
                Select Case sType
                    Case "SeriesLayout"
                        Dim Layout As New FENDEVEXSeriesLayouts.FENDEVEXSeriesLayoutManager
                        Dim lDefaultPage As Int32 = Layout.TemplateDefaultPage(sKey)
                        anchorElement.AnchorElement(lDefaultPage)
                        Layout = Nothing
                    Case "SectionTemplate"
                        Dim Layout As New FENDEVEXBookLayouts.FENDEVEXBookLayoutManager
                        Dim lDefaultPage As Int32 = Layout.TemplateDefaultPage(sKey)
                        ' A section template's default page is counted from its section's first
                        ' page; AnchorElement adds the section's start, so start 10 and default
                        ' page 3 give page 12.
                        anchorElement.AnchorElement(lDefaultPage)
                        Layout = Nothing
                    Case Else
                        anchorElement.AnchorElement(1)
                End Select
                lTOC = Nothing

                anchorElement = Nothing

                ' The flag is cleared only on this path, so after an apply that could not anchor,
                ' IsPageDirty still reports True.
                SetPageDirty(False)
            End If
        End If

    End Sub

    Public Sub Cancel() Implements ESRI.ArcGIS.Framework.IComPropertyPage.Cancel

        ' Only the flag is reset. The working set keeps its edits until SetObjects replaces it
        ' with a fresh copy.
        If m_dirtyFlag Then

            SetPageDirty(False)

        End If


    End Sub


    ''' <summary>
    ''' Releases the COM references the page took, then disposes the control. After this, this
    ''' instance's controls and window handle are released.
    ''' </summary>
    Public Sub Deactivate() Implements ESRI.ArcGIS.Framework.IComPropertyPage.Deactivate

        ' Clean up references 

        m_AnchorElement = Nothing
        m_AnchorProperties = Nothing
        m_pDataFrame = Nothing
        m_pMapSeriesManager = Nothing
        m_pIndexLayer = Nothing

        Dispose(True)


    End Sub

    ''' <summary>
    ''' The 1 suffix on Height1, Hide1, Show1 and Width1 keeps these interface members apart from
    ''' the UserControl members of the same name. Each returns or affects only the control's own
    ''' size or nothing.
    ''' </summary>
    Public ReadOnly Property Height1() As Integer Implements ESRI.ArcGIS.Framework.IComPropertyPage.Height

        Get

            Return Me.Height


        End Get
    End Property

    ''' <summary>
    ''' The page offers no help: the context ID is always 0 and the help file is empty.
    ''' </summary>
    Public ReadOnly Property HelpContextID(ByVal controlID As Integer) As Integer Implements ESRI.ArcGIS.Framework.IComPropertyPage.HelpContextID

        Get

            Return 0

        End Get
    End Property

    Public ReadOnly Property HelpFile() As String Implements ESRI.ArcGIS.Framework.IComPropertyPage.HelpFile

        Get

            Return String.Empty

        End Get
    End Property

    ''' <summary>
    ''' Hide and Show both do nothing. The page keeps no state tied to its visibility.
    ''' </summary>
    Public Sub Hide1() Implements ESRI.ArcGIS.Framework.IComPropertyPage.Hide


    End Sub

    ''' <summary>
    ''' Polled by the host to decide whether Apply has work to do.
    ''' </summary>
    Public ReadOnly Property IsPageDirty() As Boolean Implements ESRI.ArcGIS.Framework.IComPropertyPage.IsPageDirty

        Get

            Return m_dirtyFlag

        End Get
    End Property

    ''' <summary>
    ''' Kept only so SetPageDirty and UpdateProperties can call PageChanged.
    ''' </summary>
    Public WriteOnly Property PageSite() As ESRI.ArcGIS.Framework.IComPropertyPageSite Implements ESRI.ArcGIS.Framework.IComPropertyPage.PageSite

        Set(ByVal value As ESRI.ArcGIS.Framework.IComPropertyPageSite)

            m_pageSite = value

        End Set
    End Property

    ''' <summary>
    ''' Always 0. The setter discards the value.
    ''' </summary>
    Public Property Priority() As Integer Implements ESRI.ArcGIS.Framework.IComPropertyPage.Priority

        Get

            Return 0

        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' Scans the whole set. Each element that passes HasAnchorProperties replaces the previous
    ''' choice, so with several such elements the last one in enumeration order is edited. If none
    ''' passes, the fields keep whatever they held before.
    ''' </summary>
    Public Sub SetObjects(ByVal objects As ESRI.ArcGIS.esriSystem.ISet) Implements ESRI.ArcGIS.Framework.IComPropertyPage.SetObjects

        If objects Is Nothing Then Return
        If objects.Count = 0 Then Return

        objects.Reset()

        Dim vObject As Object
        Dim bHasAnchorProperties As Boolean

        vObject = objects.Next()

        Do While Not vObject Is Nothing
            If TypeOf vObject Is ESRI.ArcGIS.Carto.IElement Then
                Dim pElement As ESRI.ArcGIS.Carto.IElement = DirectCast(vObject, ESRI.ArcGIS.Carto.IElement)
                bHasAnchorProperties = HasAnchorProperties(pElement)
                If bHasAnchorProperties = True Then
                    m_AnchorElement = pElement

                    ' Load up m_AnchorProperties
                    Dim anchorProperties As IPropertySet = GetAnchorProperties(pElement)
                    ' Get a copy of the property set
                    Dim objCopy As ESRI.ArcGIS.esriSystem.IObjectCopy = New ESRI.ArcGIS.esriSystem.ObjectCopyClass
                    ' Copying keeps the element's own property set unchanged while the user edits,
                    ' and makes Cancel need no undo.
                    m_AnchorProperties = CType(objCopy.Copy(anchorProperties), IPropertySet)
                End If
            End If
            vObject = objects.Next()
        Loop


    End Sub

    Public Sub Show1() Implements ESRI.ArcGIS.Framework.IComPropertyPage.Show


    End Sub

    Public Property Title() As String Implements ESRI.ArcGIS.Framework.IComPropertyPage.Title

        Get

            Return m_pageTitle

        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public ReadOnly Property Width1() As Integer Implements ESRI.ArcGIS.Framework.IComPropertyPage.Width

        Get

            Return Me.Width


        End Get
    End Property

    Private Sub SetupForActivation()

        ' Initialize the form here, once m_AnchorProperties is set by SetObjects

        m_bInitializing = True

        ' Initialize local variables

        m_bAnchorElement = CBool(m_AnchorProperties.GetProperty("AnchorElement"))
        ' The values are converted with VB's CBool, CStr, CShort and CDbl. A stored "2.5" becomes
        ' 2.5 as a Double, but text that is not a number raises InvalidCastException at that key.
        m_sAnchorType = CStr(m_AnchorProperties.GetProperty("AnchorType"))
        m_sElementName = CStr(m_AnchorProperties.GetProperty("ElementName"))
        m_bUseAltAnchoring = CBool(m_AnchorProperties.GetProperty("UseAltAnchoring"))
        ' The Short indices become SelectedIndex values in PopulateForm. Anything outside -1 up to
        ' the list count minus one makes ComboBox raise ArgumentOutOfRangeException, for example 9
        ' for a nine-item position list.
        m_iAltAnchorType = CShort(m_AnchorProperties.GetProperty("AltAnchorType"))
        m_sAltAnchorPageRange = CStr(m_AnchorProperties.GetProperty("AltAnchorPageRange"))
        m_iAnchorFromAll = CShort(m_AnchorProperties.GetProperty("AnchorFromAll"))
        m_iAnchorToAll = CShort(m_AnchorProperties.GetProperty("AnchorToAll"))
        ' UpdateProperties stores distances as numbers.
        m_dHDistanceAll = CDbl(m_AnchorProperties.GetProperty("HDistanceAll"))
        m_bHFromFieldAll = CBool(m_AnchorProperties.GetProperty("HFromFieldAll"))
        m_sHFieldNameAll = CStr(m_AnchorProperties.GetProperty("HFieldNameAll"))
        m_dVDistanceAll = CDbl(m_AnchorProperties.GetProperty("VDistanceAll"))
        m_bVFromFieldAll = CBool(m_AnchorProperties.GetProperty("VFromFieldAll"))
        m_sVFieldNameAll = CStr(m_AnchorProperties.GetProperty("VFieldNameAll"))
        m_iAnchorFromAlt = CShort(m_AnchorProperties.GetProperty("AnchorFromAlt"))
        m_iAnchorToAlt = CShort(m_AnchorProperties.GetProperty("AnchorToAlt"))
        m_dHDistanceAlt = CDbl(m_AnchorProperties.GetProperty("HDistanceAlt"))
        m_bHFromFieldAlt = CBool(m_AnchorProperties.GetProperty("HFromFieldAlt"))
        m_sHFieldNameAlt = CStr(m_AnchorProperties.GetProperty("HFieldNameAlt"))
        m_dVDistanceAlt = CDbl(m_AnchorProperties.GetProperty("VDistanceAlt"))
        m_bVFromFieldAlt = CBool(m_AnchorProperties.GetProperty("VFromFieldAlt"))
        m_sVFieldNameAlt = CStr(m_AnchorProperties.GetProperty("VFieldNameAlt"))
        m_iAnchorPriority = CShort(m_AnchorProperties.GetProperty("AnchorPriority"))

        ' Both version branches are empty, and UpdateProperties always writes 1, so the stored
        ' version does not change how the page loads.
        Dim lVersion As Integer = CInt(m_AnchorProperties.GetProperty("Version"))
        If lVersion = 1 Then
            ' any lVersion 1 specific code
        ElseIf lVersion >= 2 Then
            ' any Version 2 specific code
        End If

        ' Runs while m_bInitializing is True. Every SelectedIndex, Checked and Text assignment
        ' inside fires a handler that returns at once.
        PopulateForm()

        Dim bIsFree As Boolean = False
        ' A license level below 1 disables the whole tab control, so values are shown but cannot
        ' be edited. The ByRef bIsFree result is not used afterwards.
        If LicenseLevel(bIsFree) < 1 Then
            sstabAnchorProperties.Enabled = False
        Else
            sstabAnchorProperties.Enabled = True
        End If

        Me.Refresh()

        ' From here on, control events write through UpdateProperties.
        m_bInitializing = False

    End Sub

    ''' <summary>
    ''' Lists the page layout's element names, sets the option buttons and the list selection, and
    ''' tests whether the target is a usable map series frame. It then fills every combo and sets
    ''' its stored selection. Each combo is cleared first, so repeated activations do not duplicate
    ''' items.
    ''' </summary>
    Private Sub PopulateForm()
        ' Populate the element list box with all element names in the page layout.
        Dim pObj As Object
        Dim pApp As IApplication
        Dim pElement As IElement
        Dim pElementProperties As IElementProperties
        Dim pElement2 As IElement
        Dim pEnumElement As IEnumElement
        Dim pGraphicsContainer As IGraphicsContainer
        Dim pMxDoc As IMxDocument
        Dim sName As String

        ' AppRef returns the running ArcMap application, whose document supplies the page layout.
        pObj = CreateObject("esriFramework.AppRef")
        pApp = DirectCast(pObj, IApplication)
        pMxDoc = DirectCast(pApp.Document, IMxDocument)

        pGraphicsContainer = DirectCast(pMxDoc.PageLayout, IGraphicsContainer)
        ' Reset followed by Next until Nothing visits every top-level element once.
        pGraphicsContainer.Reset()
        pElement = pGraphicsContainer.Next
        Dim bSelectedElementInLayout As Boolean = False
        Do While Not pElement Is Nothing
            pElementProperties = DirectCast(pElement, IElementProperties)

            sName = pElementProperties.Name
            ' Unnamed elements are skipped, as are names that contain "MLCADJACENTPAGELISTING"
            ' anywhere, in any case. For example, "mlcAdjacentPageListing_2" is left out. InStr
            ' returns 0 when the text is absent, hence the test for <= 0.
            If Len(sName) > 0 Then
                If InStr(1, sName, "MLCADJACENTPAGELISTING", CompareMethod.Text) <= 0 Then
                    lstElementNames.Items.Add(sName)
                    If StrComp(m_sElementName, sName, CompareMethod.Text) = 0 Then
                        bSelectedElementInLayout = True
                    End If
                End If
            End If

            ' Elements that enumerate members, such as group elements, have their direct members
            ' listed too. Members of a group nested inside a group are not visited.
            If TypeOf pElement Is IEnumElement Then
                pEnumElement = DirectCast(pElement, IEnumElement)
                pEnumElement.Reset()
                pElement2 = pEnumElement.Next
                Do While Not pElement2 Is Nothing
                    pElementProperties = DirectCast(pElement2, IElementProperties)

                    sName = pElementProperties.Name
                    If Len(sName) > 0 Then
                        If InStr(1, sName, "MLCADJACENTPAGELISTING", CompareMethod.Text) <= 0 Then
                            lstElementNames.Items.Add(sName)
                            If StrComp(m_sElementName, sName, CompareMethod.Text) = 0 Then
                                bSelectedElementInLayout = True
                            End If
                        End If
                    End If

                    pElement2 = pEnumElement.Next

                Loop
            End If
            pElement = pGraphicsContainer.Next

        Loop

        If m_bAnchorElement = True Then
            chkAnchor.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkAnchor.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' With no named elements, the option to anchor to an element is disabled.
        If lstElementNames.Items.Count < 1 Then
            lstElementNames.Enabled = False
            OptAnchorToElement.Enabled = False
        Else
            lstElementNames.Enabled = True
            OptAnchorToElement.Enabled = True
        End If

        OptAnchorToPage.Checked = (m_sAnchorType = "Layout")
        OptAnchorToElement.Checked = (m_sAnchorType = "NamedElement")
        ' This overrides the list's Enabled state set by the count check above, so the list
        ' follows the anchor type while the option button keeps the count-based state. A type that
        ' is neither value leaves both options unchecked.
        lstElementNames.Enabled = (m_sAnchorType = "NamedElement")

        Dim j As Integer

        ' Case-insensitive match against the stored name. With duplicate names the last match
        ' stays selected, because the loop does not stop. The list handler is guarded, so
        ' m_sElementName keeps its stored text even when only the case differs.
        For j = 0 To lstElementNames.Items.Count - 1
            If StrComp(m_sElementName, Compatibility.VB6.Support.GetItemString(lstElementNames, j), CompareMethod.Text) = 0 Then

                lstElementNames.SelectedIndex = j

            End If
        Next j

        ' Test if m_sElementName references a valid FENDEVEX MapSeries Frame
        m_bIsValidMapSeriesFrame = False
        ' Only a "NamedElement" target with a real name gets the map series test. "Layout" and
        ' "<None>" leave the flag False, which later disables the field controls.
        If m_sAnchorType = "Layout" Then
            ' Do nothing
        ElseIf m_sAnchorType = "NamedElement" Then
            If m_sElementName <> "<None>" Then
                pElement = FindElementByName(pMxDoc, m_sElementName)
                If pElement Is Nothing Then
                    ' A name no longer present in the layout skips the frame test, leaving the
                    ' flag False.
                    GoTo SkipTestingFrameForMapSeries
                End If

                If TypeOf pElement Is IMapFrame Then
                    ' Extract Data Frame, Index Layer and check if its part of a map series
                    m_pDataFrame = DirectCast(pElement, IMapFrame)
                    m_pMapSeriesManager = New FENDEVEXMapSeries.FENDEVEXMapSeriesManager
                    ' Both checks must pass before SetMapFrame. The index layer is read after
                    ' SetMapFrame, and its fields are what PopulateFieldCombos offers.
                    If m_pMapSeriesManager.IsMapSeriesFrame(m_pDataFrame) = True AndAlso m_pMapSeriesManager.CanDrawPages(m_pDataFrame) = True Then
                        m_pMapSeriesManager.SetMapFrame(m_pDataFrame)

                        m_pIndexLayer = m_pMapSeriesManager.IndexLayer
                        m_bIsValidMapSeriesFrame = True
                        m_pMapSeriesManager = Nothing
                    End If
                End If
            End If
        End If
SkipTestingFrameForMapSeries:


        ' Tab 2 holds the alternate settings and is enabled only in alternate mode. Here the page
        ' range box follows the mode alone, while the cmbAlternateType handler later ties it to
        ' the Page Range choice.
        If m_bUseAltAnchoring = True Then
            optMultiPageAlternate.Checked = True
            sstabAnchorProperties.TabPages(2).Enabled = True
            cmbAlternateType.Enabled = True
            txtPageRange.Enabled = True
        Else
            optMultiPageUniform.Checked = True
            sstabAnchorProperties.TabPages(2).Enabled = False
            cmbAlternateType.Enabled = False
            txtPageRange.Enabled = False
        End If

        ' Item order must match the stored indices: 0 Even Pages, 1 Odd Pages, 2 Page Range.
        cmbAlternateType.Items.Clear()
        cmbAlternateType.Items.Add("Even Pages")
        cmbAlternateType.Items.Add("Odd Pages")
        cmbAlternateType.Items.Add("Page Range")
        cmbAlternateType.SelectedIndex = m_iAltAnchorType
        txtPageRange.Text = m_sAltAnchorPageRange

        ' The four position lists share one order, and the measuring helpers and
        ' cmdMakeHorizontalOpposite depend on it through index = row*3 + column.
        cmbAnchorFromAll.Items.Clear()
        cmbAnchorFromAll.Items.Add("Top Left")
        cmbAnchorFromAll.Items.Add("Top Center")
        cmbAnchorFromAll.Items.Add("Top Right")
        cmbAnchorFromAll.Items.Add("Center Left")
        cmbAnchorFromAll.Items.Add("Center")
        cmbAnchorFromAll.Items.Add("Center Right")
        cmbAnchorFromAll.Items.Add("Bottom Left")
        cmbAnchorFromAll.Items.Add("Bottom Center")
        cmbAnchorFromAll.Items.Add("Bottom Right")

        cmbAnchorToAll.Items.Clear()
        cmbAnchorToAll.Items.Add("Top Left")
        cmbAnchorToAll.Items.Add("Top Center")
        cmbAnchorToAll.Items.Add("Top Right")
        cmbAnchorToAll.Items.Add("Center Left")
        cmbAnchorToAll.Items.Add("Center")
        cmbAnchorToAll.Items.Add("Center Right")
        cmbAnchorToAll.Items.Add("Bottom Left")
        cmbAnchorToAll.Items.Add("Bottom Center")
        cmbAnchorToAll.Items.Add("Bottom Right")

        cmbAnchorFromAlt.Items.Clear()
        cmbAnchorFromAlt.Items.Add("Top Left")
        cmbAnchorFromAlt.Items.Add("Top Center")
        cmbAnchorFromAlt.Items.Add("Top Right")
        cmbAnchorFromAlt.Items.Add("Center Left")
        cmbAnchorFromAlt.Items.Add("Center")
        cmbAnchorFromAlt.Items.Add("Center Right")
        cmbAnchorFromAlt.Items.Add("Bottom Left")
        cmbAnchorFromAlt.Items.Add("Bottom Center")
        cmbAnchorFromAlt.Items.Add("Bottom Right")

        cmbAnchorToAlt.Items.Clear()
        cmbAnchorToAlt.Items.Add("Top Left")
        cmbAnchorToAlt.Items.Add("Top Center")
        cmbAnchorToAlt.Items.Add("Top Right")
        cmbAnchorToAlt.Items.Add("Center Left")
        cmbAnchorToAlt.Items.Add("Center")
        cmbAnchorToAlt.Items.Add("Center Right")
        cmbAnchorToAlt.Items.Add("Bottom Left")
        cmbAnchorToAlt.Items.Add("Bottom Center")
        cmbAnchorToAlt.Items.Add("Bottom Right")

        ' Selections are set only after all four lists are filled, because an index is valid only
        ' against a filled list.
        cmbAnchorFromAll.SelectedIndex = m_iAnchorFromAll
        cmbAnchorToAll.SelectedIndex = m_iAnchorToAll
        cmbAnchorFromAlt.SelectedIndex = m_iAnchorFromAlt
        cmbAnchorToAlt.SelectedIndex = m_iAnchorToAlt

        ' CStr formats with the current culture. For example, 1.5 shows as "1,5" where the comma
        ' is the decimal separator, and the CDbl in UpdateProperties reads it back with the same
        ' culture.
        txtHDistanceAll.Text = CStr(m_dHDistanceAll)
        txtVDistanceAll.Text = CStr(m_dVDistanceAll)
        txtHDistanceAlt.Text = CStr(m_dHDistanceAlt)
        txtVDistanceAlt.Text = CStr(m_dVDistanceAlt)

        ' The field check boxes start enabled only for a valid map series frame.
        ' PopulateFieldCombos may disable them again when the index layer has no numeric field.
        chkHDistanceFieldAll.Enabled = m_bIsValidMapSeriesFrame
        chkVDistanceFieldAll.Enabled = m_bIsValidMapSeriesFrame
        chkHDistanceFieldAlt.Enabled = m_bIsValidMapSeriesFrame
        chkVDistanceFieldAlt.Enabled = m_bIsValidMapSeriesFrame

        ' Stored states are applied here, but PopulateFieldCombos unchecks all four when no usable
        ' field exists. A stored True then shows unchecked, and the next UpdateProperties writes
        ' False.
        If m_bHFromFieldAll = True Then
            chkHDistanceFieldAll.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkHDistanceFieldAll.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If m_bVFromFieldAll = True Then
            chkVDistanceFieldAll.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkVDistanceFieldAll.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If m_bHFromFieldAlt = True Then
            chkHDistanceFieldAlt.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkHDistanceFieldAlt.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        If m_bVFromFieldAlt = True Then
            chkVDistanceFieldAlt.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkVDistanceFieldAlt.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        PopulateFieldCombos()

        ' Priority items follow the stored index: 0 LOW, 1 MEDIUM, 2 HIGH.
        cmbAnchorPriority.Items.Clear()
        cmbAnchorPriority.Items.Add("LOW")
        cmbAnchorPriority.Items.Add("MEDIUM")
        cmbAnchorPriority.Items.Add("HIGH")
        cmbAnchorPriority.SelectedIndex = m_iAnchorPriority

    End Sub
    ''' <summary>
    ''' Rewrites every key from the current controls, not only the one that changed. Anchor type and
    ''' element name come from the fields the option and list handlers maintain. Indices are written
    ''' as Integer, and -1 is written when a combo has no selection.
    ''' </summary>
    Private Sub UpdateProperties()
        ' Repeats the handlers' guard, so direct callers such as the option handlers also write
        ' nothing during loading.
        If m_bInitializing = True Then Exit Sub

        m_AnchorProperties.SetProperty("AnchorElement", (chkAnchor.CheckState = System.Windows.Forms.CheckState.Checked))
        m_AnchorProperties.SetProperty("AnchorType", m_sAnchorType)
        m_AnchorProperties.SetProperty("ElementName", m_sElementName)
        m_AnchorProperties.SetProperty("UseAltAnchoring", optMultiPageAlternate.Checked)
        m_AnchorProperties.SetProperty("AltAnchorType", cmbAlternateType.SelectedIndex)
        m_AnchorProperties.SetProperty("AltAnchorPageRange", Me.txtPageRange.Text)
        m_AnchorProperties.SetProperty("AnchorFromAll", cmbAnchorFromAll.SelectedIndex)
        m_AnchorProperties.SetProperty("AnchorToAll", cmbAnchorToAll.SelectedIndex)
        ' Distances are stored as numbers; a box that is empty or holds no number stores 0.
        m_AnchorProperties.SetProperty("HDistanceAll", If(IsNumeric(txtHDistanceAll.Text), CDbl(txtHDistanceAll.Text), 0))
        m_AnchorProperties.SetProperty("HFromFieldAll", (chkHDistanceFieldAll.CheckState = System.Windows.Forms.CheckState.Checked))
        ' The combo's text is stored, which is "<None>" when no field is chosen.
        m_AnchorProperties.SetProperty("HFieldNameAll", cmbHFieldAll.Text)
        m_AnchorProperties.SetProperty("VDistanceAll", If(IsNumeric(txtVDistanceAll.Text), CDbl(txtVDistanceAll.Text), 0))
        m_AnchorProperties.SetProperty("VFromFieldAll", (chkVDistanceFieldAll.CheckState = System.Windows.Forms.CheckState.Checked))
        m_AnchorProperties.SetProperty("VFieldNameAll", cmbVFieldAll.Text)
        m_AnchorProperties.SetProperty("AnchorFromAlt", cmbAnchorFromAlt.SelectedIndex)
        m_AnchorProperties.SetProperty("AnchorToAlt", cmbAnchorToAlt.SelectedIndex)
        m_AnchorProperties.SetProperty("HDistanceAlt", If(IsNumeric(txtHDistanceAlt.Text), CDbl(txtHDistanceAlt.Text), 0))
        m_AnchorProperties.SetProperty("HFromFieldAlt", (chkHDistanceFieldAlt.CheckState = System.Windows.Forms.CheckState.Checked))
        m_AnchorProperties.SetProperty("HFieldNameAlt", cmbHFieldAlt.Text)
        m_AnchorProperties.SetProperty("VDistanceAlt", If(IsNumeric(txtVDistanceAlt.Text), CDbl(txtVDistanceAlt.Text), 0))
        m_AnchorProperties.SetProperty("VFromFieldAlt", (chkVDistanceFieldAlt.CheckState = System.Windows.Forms.CheckState.Checked))
        m_AnchorProperties.SetProperty("VFieldNameAlt", cmbVFieldAlt.Text)
        m_AnchorProperties.SetProperty("AnchorPriority", cmbAnchorPriority.SelectedIndex)

        ' Anchoring is possible only when the box is checked and the target is not a named element
        ' without a name. Checked with "Layout" gives True, checked with "NamedElement" and
        ' "<None>" gives False, and unchecked is always False.
        If chkAnchor.CheckState = System.Windows.Forms.CheckState.Checked Then
            If m_sAnchorType = "NamedElement" And m_sElementName = "<None>" Then
                m_bCanAnchor = False
            Else
                m_bCanAnchor = True
            End If
        Else
            m_bCanAnchor = False
        End If

        m_AnchorProperties.SetProperty("CanAnchor", m_bCanAnchor)
        ' Always written as version 1, whatever version was loaded.
        m_AnchorProperties.SetProperty("Version", 1)

        ' Sets the flag directly instead of through SetPageDirty, so PageChanged is raised on
        ' every edit, even when the page is already dirty.
        m_dirtyFlag = True

        If (Not m_pageSite Is Nothing) Then
            m_pageSite.PageChanged()
        End If

    End Sub
    ''' <summary>
    ''' Each field combo starts with "&lt;None&gt;". For a valid map series frame, each numeric
    ''' field of the index layer (small integer, integer, single, double or object ID) is added to
    ''' all four combos. A saved field name is reselected only if an added field matches it exactly.
    ''' </summary>
    Private Sub PopulateFieldCombos()

        Dim bHDistanceAllFound As Boolean = False
        Dim bHDistanceAltFound As Boolean = False
        Dim bVDistanceAllFound As Boolean = False
        Dim bVDistanceAltFound As Boolean = False

        cmbHFieldAll.Items.Clear()
        cmbVFieldAll.Items.Clear()
        cmbHFieldAlt.Items.Clear()
        cmbVFieldAlt.Items.Clear()

        cmbHFieldAll.Items.Add("<None>")
        cmbVFieldAll.Items.Add("<None>")
        cmbHFieldAlt.Items.Add("<None>")
        cmbVFieldAlt.Items.Add("<None>")

        If m_bIsValidMapSeriesFrame = True Then
            Dim pIFields As IFields
            ' Relies on m_pIndexLayer, which is assigned in the same step that sets
            ' m_bIsValidMapSeriesFrame to True.
            pIFields = m_pIndexLayer.FeatureClass.Fields
            Dim j As Integer

            For j = 0 To pIFields.FieldCount - 1
                Select Case pIFields.Field(j).Type
                    Case esriFieldType.esriFieldTypeSmallInteger, esriFieldType.esriFieldTypeInteger, esriFieldType.esriFieldTypeSingle, esriFieldType.esriFieldTypeDouble, esriFieldType.esriFieldTypeOID
                        cmbHFieldAll.Items.Add(pIFields.Field(j).Name)
                        cmbVFieldAll.Items.Add(pIFields.Field(j).Name)
                        cmbHFieldAlt.Items.Add(pIFields.Field(j).Name)
                        cmbVFieldAlt.Items.Add(pIFields.Field(j).Name)

                        ' The = comparison is case-sensitive under the default binary compare. For
                        ' example, a saved "ROTATION" does not match a field "Rotation" and falls
                        ' back to "<None>".
                        If m_sHFieldNameAll = pIFields.Field(j).Name Then
                            bHDistanceAllFound = True
                        End If
                        If m_sVFieldNameAll = pIFields.Field(j).Name Then
                            bVDistanceAllFound = True
                        End If
                        If m_sHFieldNameAlt = pIFields.Field(j).Name Then
                            bHDistanceAltFound = True
                        End If
                        If m_sVFieldNameAlt = pIFields.Field(j).Name Then
                            bVDistanceAltFound = True
                        End If
                End Select
            Next j

            ' All four combos get the same items, so one count is enough. A count of 1 means only
            ' "<None>", so no numeric field exists and the field options are switched off and
            ' unchecked.
            If cmbVFieldAlt.Items.Count <= 1 Then
                cmbHFieldAll.Enabled = False
                cmbVFieldAll.Enabled = False
                cmbHFieldAlt.Enabled = False
                cmbVFieldAlt.Enabled = False
                chkHDistanceFieldAll.Enabled = False
                chkVDistanceFieldAll.Enabled = False
                chkHDistanceFieldAlt.Enabled = False
                chkVDistanceFieldAlt.Enabled = False

                chkHDistanceFieldAll.CheckState = System.Windows.Forms.CheckState.Unchecked
                chkVDistanceFieldAll.CheckState = System.Windows.Forms.CheckState.Unchecked
                chkHDistanceFieldAlt.CheckState = System.Windows.Forms.CheckState.Unchecked
                chkVDistanceFieldAlt.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                cmbHFieldAll.Enabled = True
                cmbVFieldAll.Enabled = True
                cmbHFieldAlt.Enabled = True
                cmbVFieldAlt.Enabled = True
                chkHDistanceFieldAll.Enabled = True
                chkVDistanceFieldAll.Enabled = True
                chkHDistanceFieldAlt.Enabled = True
                chkVDistanceFieldAlt.Enabled = True
            End If
        Else
            ' Without a usable frame, every field control is disabled and every field check box is
            ' cleared.
            cmbHFieldAll.Enabled = False
            cmbVFieldAll.Enabled = False
            cmbHFieldAlt.Enabled = False
            cmbVFieldAlt.Enabled = False
            chkHDistanceFieldAll.Enabled = False
            chkVDistanceFieldAll.Enabled = False
            chkHDistanceFieldAlt.Enabled = False
            chkVDistanceFieldAlt.Enabled = False

            chkHDistanceFieldAll.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkVDistanceFieldAll.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkHDistanceFieldAlt.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkVDistanceFieldAlt.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If


        ' Each combo shows its saved field only when that field was found among the numeric
        ' fields. Otherwise it shows "<None>", which UpdateProperties stores on the next edit.
        If bHDistanceAllFound = True Then
            cmbHFieldAll.Text = m_sHFieldNameAll
        Else
            cmbHFieldAll.Text = "<None>"
        End If
        If bVDistanceAllFound = True Then
            cmbVFieldAll.Text = m_sVFieldNameAll
        Else
            cmbVFieldAll.Text = "<None>"
        End If
        If bHDistanceAltFound = True Then
            cmbHFieldAlt.Text = m_sHFieldNameAlt
        Else
            cmbHFieldAlt.Text = "<None>"
        End If
        If bVDistanceAltFound = True Then
            cmbVFieldAlt.Text = m_sVFieldNameAlt
        Else
            cmbVFieldAlt.Text = "<None>"
        End If
    End Sub

    ''' <summary>
    ''' Returns the offset from a reference point on the page to a reference point on the anchor
    ''' element, in the page's units. Positive X is to the right and positive Y is upward. The To
    ''' index picks the page point and the From index picks the element point. IsPrimary chooses the
    ''' primary combos or the alternate ones and is only read.
    ''' </summary>
    Private Function GetXYDistanceFromPage(ByRef IsPrimary As Boolean) As IPoint


        ' Determine pagesize
        Dim pObj As Object
        Dim pApp As IApplication
        Dim pAV As IActiveView
        Dim pMxDoc As IMxDocument

        Dim XDist As Double
        Dim YDist As Double

        pObj = CreateObject("esriFramework.AppRef")
        pApp = DirectCast(pObj, IApplication)
        pMxDoc = DirectCast(pApp.Document, IMxDocument)
        pAV = DirectCast(pMxDoc.PageLayout, IActiveView)

        Dim pPageLayout As IPageLayout
        Dim pPage As IPage
        pPageLayout = DirectCast(pAV, IPageLayout)
        pPage = pPageLayout.Page
        ' QuerySize returns the page width and height, which give the page's center and right or
        ' top edges.
        pPage.QuerySize(XDist, YDist)

        Dim pElementEnv As IEnvelope ' In PageUnits
        pElementEnv = New EnvelopeClass
        ' Map frames are measured by the envelope of their outline; other elements by QueryBounds.
        ' Both use the page layout's screen display, whichever view is active.
        If (TypeOf m_AnchorElement Is IMapFrame) Then
            Dim PolygonOutline As IPolygon ' In PageUnits
            PolygonOutline = New PolygonClass
            m_AnchorElement.QueryOutline(pAV.ScreenDisplay, PolygonOutline)
            pElementEnv = PolygonOutline.Envelope.Envelope
        Else
            m_AnchorElement.QueryBounds(pAV.ScreenDisplay, pElementEnv)
        End If

        Dim iTmpAnchor As Short
        Dim iTmpSnap As Short
        If IsPrimary = True Then
            iTmpAnchor = cmbAnchorFromAll.SelectedIndex
            iTmpSnap = cmbAnchorToAll.SelectedIndex
        Else
            iTmpAnchor = cmbAnchorFromAlt.SelectedIndex
            iTmpSnap = cmbAnchorToAlt.SelectedIndex
        End If


        Dim pAnchor As IPoint
        pAnchor = New PointClass

        ' Based on anchor from and anchor to set the distances


        If iTmpSnap = 0 Or iTmpSnap = 1 Or iTmpSnap = 2 Then
            pAnchor.Y = YDist - pElementEnv.YMax
        ElseIf iTmpSnap = 3 Or iTmpSnap = 4 Or iTmpSnap = 5 Then
            pAnchor.Y = ((YDist / 2) - pElementEnv.YMax)
        ElseIf iTmpSnap = 6 Or iTmpSnap = 7 Or iTmpSnap = 8 Then
            pAnchor.Y = -pElementEnv.YMax
        End If

        ' Same for columns: the left, center or right column gives 0, XDist/2 or XDist minus XMin.
        ' An index outside 0 to 8, such as -1, sets neither coordinate, and the point keeps its
        ' initial values.
        If iTmpSnap = 0 Or iTmpSnap = 3 Or iTmpSnap = 6 Then
            pAnchor.X = -pElementEnv.XMin
        ElseIf iTmpSnap = 1 Or iTmpSnap = 4 Or iTmpSnap = 7 Then
            pAnchor.X = (XDist / 2) - pElementEnv.XMin
        ElseIf iTmpSnap = 2 Or iTmpSnap = 5 Or iTmpSnap = 8 Then
            pAnchor.X = XDist - pElementEnv.XMin
        End If

        ' Moves from the element's top-left corner to the chosen element point: down by half or
        ' all of its height, right by half or all of its width.
        If iTmpAnchor = 0 Or iTmpAnchor = 1 Or iTmpAnchor = 2 Then

        ElseIf iTmpAnchor = 3 Or iTmpAnchor = 4 Or iTmpAnchor = 5 Then
            pAnchor.Y = pAnchor.Y + (pElementEnv.Height / 2)
        ElseIf iTmpAnchor = 6 Or iTmpAnchor = 7 Or iTmpAnchor = 8 Then
            pAnchor.Y = pAnchor.Y + pElementEnv.Height
        End If

        If iTmpAnchor = 0 Or iTmpAnchor = 3 Or iTmpAnchor = 6 Then

        ElseIf iTmpAnchor = 1 Or iTmpAnchor = 4 Or iTmpAnchor = 7 Then
            pAnchor.X = pAnchor.X - (pElementEnv.Width / 2)
        ElseIf iTmpAnchor = 2 Or iTmpAnchor = 5 Or iTmpAnchor = 8 Then
            pAnchor.X = pAnchor.X - pElementEnv.Width
        End If

        ' Negating turns "page point minus element point" into "element point minus page point".
        ' For example, with an 8.5 by 11 page, an element spanning X 1 to 3 and Y 7 to 9, and Top
        ' Left to Top Left, the result is X 1 and Y -2: the element's corner sits 1 right of and 2
        ' below the page's corner.
        pAnchor.X = -pAnchor.X
        pAnchor.Y = -pAnchor.Y

        ' This function always returns a point, so the callers' Nothing checks matter only for the
        ' element version.
        GetXYDistanceFromPage = pAnchor

        pApp = Nothing
        pMxDoc = Nothing
        pAV = Nothing
        pPageLayout = Nothing
        pPage = Nothing


    End Function

    ''' <summary>
    ''' Works like GetXYDistanceFromPage, but the reference point is taken on the envelope of the
    ''' element named by m_sElementName instead of on the page. The result is the chosen point on
    ''' the anchor element minus the chosen point on that target. It returns Nothing when no element
    ''' has that name.
    ''' </summary>
    Private Function GetXYDistanceFromElement(ByRef IsPrimary As Boolean) As IPoint

        Dim pObj As Object
        Dim pApp As IApplication
        Dim pMxDoc As IMxDocument
        Dim pAV As IActiveView

        pObj = CreateObject("esriFramework.AppRef")
        pApp = DirectCast(pObj, IApplication)
        pMxDoc = DirectCast(pApp.Document, IMxDocument)

        ' Both envelopes are queried against the page layout's display, the same one
        ' GetXYDistanceFromPage uses, so both are in the same units.
        pAV = DirectCast(pMxDoc.PageLayout, IActiveView)

        Dim pElementToEnv As IEnvelope ' In MapUnits
        pElementToEnv = New EnvelopeClass

        Dim pElementFromEnv As IEnvelope ' In MapUnits
        pElementFromEnv = New EnvelopeClass

        Dim pElement2 As IElement
        pElement2 = FindElementByName(pMxDoc, m_sElementName)
        ' The callers test for Nothing and then leave the distance boxes unchanged.
        If pElement2 Is Nothing Then
            GetXYDistanceFromElement = Nothing
        Else

            If (TypeOf m_AnchorElement Is IMapFrame) Then
                Dim PolygonOutline As IPolygon ' In PageUnits
                PolygonOutline = New PolygonClass
                m_AnchorElement.QueryOutline(pAV.ScreenDisplay, PolygonOutline)
                pElementFromEnv = PolygonOutline.Envelope.Envelope
            Else
                m_AnchorElement.QueryBounds(pAV.ScreenDisplay, pElementFromEnv)
            End If


            ' A target map frame is measured by its outline's envelope, like the anchor element.
            If (TypeOf pElement2 Is IMapFrame) Then
                Dim PolygonOutline As IPolygon ' In PageUnits
                PolygonOutline = New PolygonClass
                pElement2.QueryOutline(pAV.ScreenDisplay, PolygonOutline)
                pElementToEnv = PolygonOutline.Envelope.Envelope
            Else
                pElement2.QueryBounds(pAV.ScreenDisplay, pElementToEnv)
            End If

            Dim iTmpAnchor As Short
            Dim iTmpSnap As Short
            If IsPrimary = True Then
                iTmpAnchor = cmbAnchorFromAll.SelectedIndex
                iTmpSnap = cmbAnchorToAll.SelectedIndex
            Else
                iTmpAnchor = cmbAnchorFromAlt.SelectedIndex
                iTmpSnap = cmbAnchorToAlt.SelectedIndex
            End If


            Dim pAnchor As IPoint
            pAnchor = New PointClass

            ' Based on anchor from and anchor to set the distances


            If iTmpSnap = 0 Or iTmpSnap = 1 Or iTmpSnap = 2 Then

                pAnchor.Y = pElementToEnv.YMax - pElementFromEnv.YMax

            ElseIf iTmpSnap = 3 Or iTmpSnap = 4 Or iTmpSnap = 5 Then
                pAnchor.Y = ((pElementToEnv.YMax + pElementToEnv.YMin) / 2) - pElementFromEnv.YMax
            ElseIf iTmpSnap = 6 Or iTmpSnap = 7 Or iTmpSnap = 8 Then
                pAnchor.Y = pElementToEnv.YMin - pElementFromEnv.YMax
            End If

            If iTmpSnap = 0 Or iTmpSnap = 3 Or iTmpSnap = 6 Then
                pAnchor.X = pElementToEnv.XMin - pElementFromEnv.XMin
            ElseIf iTmpSnap = 1 Or iTmpSnap = 4 Or iTmpSnap = 7 Then
                pAnchor.X = ((pElementToEnv.XMin + pElementToEnv.XMax) / 2) - pElementFromEnv.XMin
            ElseIf iTmpSnap = 2 Or iTmpSnap = 5 Or iTmpSnap = 8 Then
                pAnchor.X = pElementToEnv.XMax - pElementFromEnv.XMin
            End If

            If iTmpAnchor = 0 Or iTmpAnchor = 1 Or iTmpAnchor = 2 Then

            ElseIf iTmpAnchor = 3 Or iTmpAnchor = 4 Or iTmpAnchor = 5 Then
                pAnchor.Y = pAnchor.Y + (pElementFromEnv.Height / 2)
            ElseIf iTmpAnchor = 6 Or iTmpAnchor = 7 Or iTmpAnchor = 8 Then
                pAnchor.Y = pAnchor.Y + pElementFromEnv.Height
            End If

            If iTmpAnchor = 0 Or iTmpAnchor = 3 Or iTmpAnchor = 6 Then

            ElseIf iTmpAnchor = 1 Or iTmpAnchor = 4 Or iTmpAnchor = 7 Then
                pAnchor.X = pAnchor.X - (pElementFromEnv.Width / 2)
            ElseIf iTmpAnchor = 2 Or iTmpAnchor = 5 Or iTmpAnchor = 8 Then
                pAnchor.X = pAnchor.X - pElementFromEnv.Width
            End If

            ' Worked example: a target spanning X 4 to 6 and Y 2 to 5, an element spanning X 1 to
            ' 3 and Y 7 to 9, and Bottom Right to Top Left give X -1 and Y 2. That is the element
            ' corner (3, 7) minus the target corner (4, 5).
            pAnchor.X = -pAnchor.X
            pAnchor.Y = -pAnchor.Y

            GetXYDistanceFromElement = pAnchor

            pApp = Nothing
            pMxDoc = Nothing
            pAV = Nothing


        End If
    End Function
    ''' <summary>
    ''' This check box handler, and the similar combo and text box handlers below, ignore events
    ''' during loading and otherwise rewrite the whole property set.
    ''' </summary>
    Private Sub chkAnchor_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAnchor.CheckStateChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub chkHDistanceFieldAll_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkHDistanceFieldAll.CheckStateChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub chkHDistanceFieldAlt_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkHDistanceFieldAlt.CheckStateChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub chkVDistanceFieldAll_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDistanceFieldAll.CheckStateChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub chkVDistanceFieldAlt_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDistanceFieldAlt.CheckStateChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    ''' <summary>
    ''' Only Page Range (index 2) enables the page range text. The range text is stored whatever the
    ''' choice.
    ''' </summary>
    Private Sub cmbAlternateType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAlternateType.SelectedIndexChanged
        If m_bInitializing = True Then Exit Sub
        If cmbAlternateType.SelectedIndex = 2 Then
            txtPageRange.Enabled = True
        Else
            txtPageRange.Enabled = False
        End If
        UpdateProperties()
    End Sub
    Private Sub cmbAnchorFromAll_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAnchorFromAll.SelectedIndexChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub cmbAnchorFromAlt_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAnchorFromAlt.SelectedIndexChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub cmbAnchorPriority_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAnchorPriority.SelectedIndexChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub cmbAnchorToAll_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAnchorToAll.SelectedIndexChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub cmbAnchorToAlt_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAnchorToAlt.SelectedIndexChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    ''' <summary>
    ''' Measures the current position using the alternate From and To combos and writes it into the
    ''' alternate distance boxes. Any anchor type other than "Layout" is measured against the named
    ''' element, and nothing happens when no element is named.
    ''' </summary>
    Private Sub cmdGetCurrentXYAlternate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGetCurrentXYAlternate.Click
        If m_bInitializing = True Then Exit Sub

        Dim pPoint As IPoint
        Dim bIsPrimary As Boolean

        If m_sAnchorType = "Layout" Then
            bIsPrimary = False
            pPoint = GetXYDistanceFromPage(bIsPrimary)
            If pPoint Is Nothing Then Exit Sub
            ' FormatNumber rounds to two decimals with the culture's grouping, so 1234.567 shows
            ' as "1,234.57" in a culture using comma grouping. Each Text assignment fires
            ' TextChanged, so the set is rewritten once per box and again below.
            txtHDistanceAlt.Text = FormatNumber(pPoint.X, 2)
            txtVDistanceAlt.Text = FormatNumber(pPoint.Y, 2)
        Else
            If m_sElementName = "<None>" Then Exit Sub
            bIsPrimary = False
            pPoint = GetXYDistanceFromElement(bIsPrimary)
            If pPoint Is Nothing Then Exit Sub
            txtHDistanceAlt.Text = FormatNumber(pPoint.X, 2)
            txtVDistanceAlt.Text = FormatNumber(pPoint.Y, 2)
        End If

        UpdateProperties()

    End Sub
    ''' <summary>
    ''' Same as the alternate button, but it reads the primary From and To combos and writes the
    ''' primary distance boxes.
    ''' </summary>
    Private Sub cmdGetCurrentXYPrimary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGetCurrentXYPrimary.Click
        If m_bInitializing = True Then Exit Sub

        Dim pPoint As IPoint
        Dim bIsPrimary As Boolean

        If m_sAnchorType = "Layout" Then
            bIsPrimary = True
            pPoint = GetXYDistanceFromPage(bIsPrimary)
            If pPoint Is Nothing Then Exit Sub
            txtHDistanceAll.Text = FormatNumber(pPoint.X, 2)
            txtVDistanceAll.Text = FormatNumber(pPoint.Y, 2)
        Else
            If m_sElementName = "<None>" Then Exit Sub
            bIsPrimary = True
            pPoint = GetXYDistanceFromElement(bIsPrimary)
            If pPoint Is Nothing Then Exit Sub
            txtHDistanceAll.Text = FormatNumber(pPoint.X, 2)
            txtVDistanceAll.Text = FormatNumber(pPoint.Y, 2)
        End If

        UpdateProperties()

    End Sub
    Private Sub cmbHFieldAll_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbHFieldAll.SelectedIndexChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub cmbHFieldAlt_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbHFieldAlt.SelectedIndexChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    ''' <summary>
    ''' Copies the primary positions to the alternate tab mirrored left to right. Index row*3 + col
    ''' becomes row*3 + (2 - col), so 0 becomes 2, 4 stays 4 and 6 becomes 8. A primary combo with
    ''' no selection leaves its alternate combo unchanged. Each SelectedIndex assignment fires its
    ''' handler, which rewrites the set.
    ''' </summary>
    Private Sub cmdMakeHorizontalOpposite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMakeHorizontalOpposite.Click
        If m_bInitializing = True Then Exit Sub
        ' Opposite Sides
        Select Case cmbAnchorFromAll.SelectedIndex
            Case 0
                cmbAnchorFromAlt.SelectedIndex = 2
            Case 1
                cmbAnchorFromAlt.SelectedIndex = 1
            Case 2
                cmbAnchorFromAlt.SelectedIndex = 0
            Case 3
                cmbAnchorFromAlt.SelectedIndex = 5
            Case 4
                cmbAnchorFromAlt.SelectedIndex = 4
            Case 5
                cmbAnchorFromAlt.SelectedIndex = 3
            Case 6
                cmbAnchorFromAlt.SelectedIndex = 8
            Case 7
                cmbAnchorFromAlt.SelectedIndex = 7
            Case 8
                cmbAnchorFromAlt.SelectedIndex = 6
        End Select
        Select Case cmbAnchorToAll.SelectedIndex
            Case 0
                cmbAnchorToAlt.SelectedIndex = 2
            Case 1
                cmbAnchorToAlt.SelectedIndex = 1
            Case 2
                cmbAnchorToAlt.SelectedIndex = 0
            Case 3
                cmbAnchorToAlt.SelectedIndex = 5
            Case 4
                cmbAnchorToAlt.SelectedIndex = 4
            Case 5
                cmbAnchorToAlt.SelectedIndex = 3
            Case 6
                cmbAnchorToAlt.SelectedIndex = 8
            Case 7
                cmbAnchorToAlt.SelectedIndex = 7
            Case 8
                cmbAnchorToAlt.SelectedIndex = 6
        End Select
        ' The horizontal distance is negated and the vertical one copied, so 1.5 on the primary
        ' tab becomes -1.5 here. A primary text that is not a number counts as 0.
        txtHDistanceAlt.Text = CStr(-If(IsNumeric(txtHDistanceAll.Text), CDbl(txtHDistanceAll.Text), 0))
        ' The vertical text is copied as typed, including text that is not a number.
        txtVDistanceAlt.Text = txtVDistanceAll.Text
        UpdateProperties()
    End Sub
    Private Sub cmbVFieldAll_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbVFieldAll.SelectedIndexChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub cmbVFieldAlt_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbVFieldAlt.SelectedIndexChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    ''' <summary>
    ''' Records the chosen target name, tests again whether it is a usable map series frame, and
    ''' rebuilds the field combos to match before writing the set. The option handlers also call it
    ''' directly.
    ''' </summary>
    Private Sub lstElementNames_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstElementNames.SelectedIndexChanged
        If m_bInitializing = True Then Exit Sub

        ' No selected item, or an empty item text, is treated as no target.
        If lstElementNames.SelectedIndex >= 0 AndAlso Len(Compatibility.VB6.Support.GetItemString(lstElementNames, lstElementNames.SelectedIndex)) > 0 Then
            m_sElementName = Compatibility.VB6.Support.GetItemString(lstElementNames, lstElementNames.SelectedIndex)
        Else
            m_sElementName = "<None>"
        End If

        ' Test if m_sElementName references a valid FENDEVEX MapSeries Frame
        m_bIsValidMapSeriesFrame = False
        Dim pTmpElement As IElement

        Dim pObj As Object
        Dim pApp As IApplication
        ' The application reference is taken even for a "Layout" target, where it is not used.
        pObj = CreateObject("esriFramework.AppRef")
        pApp = DirectCast(pObj, IApplication)

        If m_sAnchorType = "Layout" Then
            ' Do nothing
        ElseIf m_sAnchorType = "NamedElement" Then
            Dim pMxDoc As IMxDocument
            If m_sElementName <> "<None>" Then
                pMxDoc = DirectCast(pApp.Document, IMxDocument)
                pTmpElement = FindElementByName(pMxDoc, m_sElementName)
                ' TypeOf on Nothing is False, so a name that no longer exists in the layout simply
                ' leaves the frame flag False.
                If TypeOf pTmpElement Is IMapFrame Then
                    ' Extract Data Frame, Index Layer and check if its part of a map series
                    m_pDataFrame = DirectCast(pTmpElement, IMapFrame)
                    m_pMapSeriesManager = New FENDEVEXMapSeries.FENDEVEXMapSeriesManager
                    If m_pMapSeriesManager.IsMapSeriesFrame(m_pDataFrame) = True AndAlso m_pMapSeriesManager.CanDrawPages(m_pDataFrame) = True Then
                        m_pMapSeriesManager.SetMapFrame(m_pDataFrame)

                        m_pIndexLayer = m_pMapSeriesManager.IndexLayer

                        m_bIsValidMapSeriesFrame = True
                        m_pMapSeriesManager = Nothing
                    End If
                End If
            End If
        End If

        ' Rebuilding the field combos can uncheck the field boxes. The set written next reflects
        ' that, so switching to a target that is not a map series frame clears the "from field"
        ' settings.
        PopulateFieldCombos()
        UpdateProperties()
    End Sub
    Private Sub txtHDistanceAll_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHDistanceAll.TextChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub txtHDistanceAlt_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHDistanceAlt.TextChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub txtPageRange_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPageRange.TextChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub txtVDistanceAll_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtVDistanceAll.TextChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub txtVDistanceAlt_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtVDistanceAlt.TextChanged
        If m_bInitializing = True Then Exit Sub
        UpdateProperties()
    End Sub
    Private Sub OptAnchorToPage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptAnchorToPage.CheckedChanged
        ' Checked is read late-bound from sender, which Option Strict Off allows. CheckedChanged
        ' fires for the button being cleared as well as the one being set, and this test keeps
        ' only the newly checked one, so a switch is handled once.
        If CBool(sender.Checked) Then
            ' The sender item is now checked

            If m_bInitializing = True Then Exit Sub

            ' The anchor type is taken from whichever option is now checked, not from which
            ' handler runs. The element option handler below uses the same logic.
            If OptAnchorToPage.Checked = True Then
                m_sAnchorType = "Layout"
                lstElementNames.Enabled = False
            ElseIf OptAnchorToElement.Checked = True Then
                m_sAnchorType = "NamedElement"
                lstElementNames.Enabled = True
            End If
            ' Calling the list handler again updates the element name, the frame test and the
            ' field combos for the new type. With "Layout" the field controls end up disabled. The
            ' set is then written a second time here.
            lstElementNames_SelectedIndexChanged(lstElementNames, New System.EventArgs())
            UpdateProperties()

        End If
    End Sub

    Private Sub OptAnchorToElement_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptAnchorToElement.CheckedChanged
        If CBool(sender.Checked) Then
            ' The sender item is now checked

            If m_bInitializing = True Then Exit Sub

            If OptAnchorToPage.Checked = True Then
                m_sAnchorType = "Layout"
                lstElementNames.Enabled = False
            ElseIf OptAnchorToElement.Checked = True Then
                m_sAnchorType = "NamedElement"
                lstElementNames.Enabled = True
            End If

            ' Same refresh as in the page option handler.
            lstElementNames_SelectedIndexChanged(lstElementNames, New System.EventArgs())
            UpdateProperties()

        End If
    End Sub
    ''' <summary>
    ''' Both multi-page handlers enable the alternate tab, the alternate type combo and the page
    ''' range box only when the alternate option is checked. Here the page range box follows the
    ''' mode, not the Page Range choice.
    ''' </summary>
    Private Sub optMultiPageUniform_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMultiPageUniform.CheckedChanged

        If CBool(sender.Checked) Then
            ' The sender item is now checked

            If m_bInitializing = True Then Exit Sub

            If optMultiPageAlternate.Checked = True Then
                sstabAnchorProperties.TabPages(2).Enabled = True
                cmbAlternateType.Enabled = True
                txtPageRange.Enabled = True
            Else
                sstabAnchorProperties.TabPages(2).Enabled = False
                cmbAlternateType.Enabled = False
                txtPageRange.Enabled = False
            End If

            UpdateProperties()

        End If
    End Sub
    ''' <summary>
    ''' Same enabling rule as the uniform handler. Only the option being checked runs it.
    ''' </summary>
    Private Sub optMultiPageAlternate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMultiPageAlternate.CheckedChanged

        If CBool(sender.Checked) Then
            ' The sender item is now checked

            If m_bInitializing = True Then Exit Sub

            If optMultiPageAlternate.Checked = True Then
                sstabAnchorProperties.TabPages(2).Enabled = True
                cmbAlternateType.Enabled = True
                txtPageRange.Enabled = True
            Else
                sstabAnchorProperties.TabPages(2).Enabled = False
                cmbAlternateType.Enabled = False
                txtPageRange.Enabled = False
            End If

            UpdateProperties()

        End If
    End Sub

End Class
