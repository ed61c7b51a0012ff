Imports System.Windows.Forms
Imports esriCarto = ESRI.ArcGIS.Carto
Imports esriFramework = ESRI.ArcGIS.Framework
Imports esriSystem = ESRI.ArcGIS.esriSystem
Imports esriGeometry = ESRI.ArcGIS.Geometry
Imports esriGeodatabase = ESRI.ArcGIS.Geodatabase
Imports esriArcMapUI = ESRI.ArcGIS.ArcMapUI

''' <summary>
''' ComClass exposes the public members to COM under the three ids below. Changing any id breaks
''' clients registered against the old one.
''' </summary>
<ComClass(DalsaLioManager.ClassId, DalsaLioManager.InterfaceId, DalsaLioManager.EventsId), _
 Runtime.InteropServices.ProgId("DalsaLio.DalsaLioManager")> _
Public Class DalsaLioManager

#Region "COM Registration Function(s)"
    <Runtime.InteropServices.ComRegisterFunction(), Runtime.InteropServices.ComVisibleAttribute(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
    End Sub

    <Runtime.InteropServices.ComUnregisterFunction(), Runtime.InteropServices.ComVisibleAttribute(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
    End Sub
#End Region

#Region "Objects and Variables"
    ' CLSIDs for COM component
    Public Const ClassId As String = "E02BCFEC-F513-491A-A939-F3A4FD1E4437"
    Public Const InterfaceId As String = "DAE5F60B-3EAE-498E-8C12-B9CD418AC5CA"
    Public Const EventsId As String = "892B256E-47BC-4016-9CD9-1AEB5428ECCD"

    ' Inferface variables
    Private m_pElement As esriCarto.IElement

    ' Module level variables
    ' Anchor Properties
    Private m_bAnchorElement As Boolean
    Private m_sAnchorType As String
    Private m_sElementName As String
    Private m_bUseAltAnchoring As Boolean
    Private m_iAltAnchorType As Short
    Private m_sAltAnchorPageRange As String
    Private m_iAnchorFromAll As Short
    Private m_iAnchorToAll As Short
    Private m_dHDistanceAll As Double
    Private m_bHFromFieldAll As Boolean
    Private m_sHFieldNameAll As String
    Private m_dVDistanceAll As Double
    Private m_bVFromFieldAll As Boolean
    Private m_sVFieldNameAll As String
    Private m_iAnchorFromAlt As Short
    Private m_iAnchorToAlt As Short
    Private m_dHDistanceAlt As Double
    Private m_bHFromFieldAlt As Boolean
    Private m_sHFieldNameAlt As String
    Private m_dVDistanceAlt As Double
    Private m_bVFromFieldAlt As Boolean
    Private m_sVFieldNameAlt As String
    Private m_iAnchorPriority As Short

    ' Anchor Element Properties
    Private m_pMapSeriesManager As FENDEVEXMapSeries.FENDEVEXMapSeriesManager
    Private m_pDataFrame As esriCarto.IMapFrame
    Private m_bIsFromMapSeriesFrame As Boolean
    Private m_pAnchorToElement As esriCarto.IElement
    Private m_pIndexLayer As esriCarto.IFeatureLayer
    Private m_pFields As esriGeodatabase.IFields
    Private m_pFeature As esriGeodatabase.IFeature

    Private m_bCanAnchor As Boolean

    ' Setter Variables
    Private m_bAnchorSet As Boolean
#End Region

#Region "DalsaLioManager Members"
    Public Sub New()
        MyBase.New()

        ' Class constructor code
        m_bAnchorSet = False

    End Sub

    ''' <summary>
    ''' Releases the object references and clears m_bAnchorSet, so AnchorElement refuses to run
    ''' until SetAnchorElement is called again. The scalar settings are left as they are and are
    ''' overwritten by the next SetAnchorElement.
    ''' </summary>
    Public Sub Reset()
        '**************************************************************************
        'Subroutine   : Reset 
        'Purpose      : Resets Class
        '**************************************************************************
        ' Remove member objects and variables
        m_pElement = Nothing
        m_pAnchorToElement = Nothing
        m_pFeature = Nothing
        m_pIndexLayer = Nothing
        m_pFields = Nothing
        m_pMapSeriesManager = Nothing
        m_pDataFrame = Nothing
        ' Setter Variable
        m_bAnchorSet = False
    End Sub

    Public Sub SetAnchorElement(ByRef pElement As esriCarto.IElement)
        '**************************************************************************
        'Subroutine   : SetAnchorElement 
        'Purpose      : Sets anchor properties for an element
        '**************************************************************************
        Try
            ' Cleared first, so any failure below leaves the flag False and AnchorElement refuses
            ' to run until this method succeeds.
            m_bAnchorSet = False

            Dim oObject As Object
            Dim pApplication As esriFramework.IApplication
            Dim pMxDoc As esriArcMapUI.IMxDocument

            ' Get handle on MxDocument
            oObject = CreateObject("esriFramework.AppRef")
            pApplication = oObject
            pMxDoc = pApplication.Document

            If Not General_Functions.HasAnchorProperties(pElement) Then
                Err.Raise(vbObjectError + 513, "DalsaLio.SetAnchorElement", _
                    "Element no longer has anchor properties.")
            End If

            Dim pElementProperties As esriCarto.IElementProperties
            Dim pCustomPropertySet As esriSystem.IPropertySet
            Dim pSelriNexPropertySet As esriSystem.IPropertySet
            Dim pAnchorPropertySet As esriSystem.IPropertySet
            Dim iVersion As Integer
            Dim var As Object

            m_pElement = pElement
            pElementProperties = pElement
            pCustomPropertySet = pElementProperties.CustomProperty
            pSelriNexPropertySet = pCustomPropertySet.GetProperty("SelriNexProperties")
            pAnchorPropertySet = pSelriNexPropertySet.GetProperty("AnchorProperties")

            ' Get element properties
            m_sAnchorType = pAnchorPropertySet.GetProperty("AnchorType")
            m_sElementName = pAnchorPropertySet.GetProperty("ElementName")
            m_bUseAltAnchoring = pAnchorPropertySet.GetProperty("UseAltAnchoring")
            m_iAltAnchorType = pAnchorPropertySet.GetProperty("AltAnchorType")
            m_sAltAnchorPageRange = pAnchorPropertySet.GetProperty("AltAnchorPageRange")

            ' Anchor Properties for All pages
            m_iAnchorFromAll = pAnchorPropertySet.GetProperty("AnchorFromAll")
            m_iAnchorToAll = pAnchorPropertySet.GetProperty("AnchorToAll")
            m_dHDistanceAll = pAnchorPropertySet.GetProperty("HDistanceAll")
            m_bHFromFieldAll = pAnchorPropertySet.GetProperty("HFromFieldAll")
            m_sHFieldNameAll = pAnchorPropertySet.GetProperty("HFieldNameAll")
            m_dVDistanceAll = pAnchorPropertySet.GetProperty("VDistanceAll")
            m_bVFromFieldAll = pAnchorPropertySet.GetProperty("VFromFieldAll")
            m_sVFieldNameAll = pAnchorPropertySet.GetProperty("VFieldNameAll")

            ' Anchor Properties for Alternate pages
            m_iAnchorFromAlt = pAnchorPropertySet.GetProperty("AnchorFromAlt")
            m_iAnchorToAlt = pAnchorPropertySet.GetProperty("AnchorToAlt")
            m_dHDistanceAlt = pAnchorPropertySet.GetProperty("HDistanceAlt")
            m_bHFromFieldAlt = pAnchorPropertySet.GetProperty("HFromFieldAlt")
            m_sHFieldNameAlt = pAnchorPropertySet.GetProperty("HFieldNameAlt")
            m_dVDistanceAlt = pAnchorPropertySet.GetProperty("VDistanceAlt")
            m_bVFromFieldAlt = pAnchorPropertySet.GetProperty("VFromFieldAlt")
            m_sVFieldNameAlt = pAnchorPropertySet.GetProperty("VFieldNameAlt")
            m_iAnchorPriority = pAnchorPropertySet.GetProperty("AnchorPriority")


            ' Get custom property: Version
            ' Version 1 Property Set

            iVersion = pAnchorPropertySet.GetProperty("Version")

            ' Version 2, 3, etc... Properties go below here
            If iVersion = 1 Then
            ElseIf iVersion >= 2 Then

            End If

            ' Determine if an Element can Anchor.
            ' Set m_bCanAnchor
            m_bCanAnchor = CanAnchor(m_pElement)

            ' Check to see if element is from a Map Series Frame.  If from a
            ' Map Series Frame, get needed properties and validate information
            m_bIsFromMapSeriesFrame = False

            Dim bValid As Boolean
            bValid = True
            ' An element that cannot anchor reaches the Else branch and raises there. The Catch
            ' shows the dialog and m_bAnchorSet stays False.
            If m_bCanAnchor Then
                If m_sAnchorType = "NamedElement" Then
                    m_pAnchorToElement = General_Functions.FindElementByName(pMxDoc, m_sElementName)

                    ' Set properties needed to anchor based on page

                    ' Check if parent path isn't from Map Series Frame
                    If m_bHFromFieldAll = True Or m_bVFromFieldAll = True Or m_bHFromFieldAlt = True Or m_bVFromFieldAlt = True Then
                        ' Get parent Map Series Manager
                        m_pMapSeriesManager = New FENDEVEXMapSeries.FENDEVEXMapSeriesManager
                        ' CanAnchor returns True with a FromField flag set only when the named
                        ' element is an IMapFrame of a map series that can draw pages, so this
                        ' cast holds on this path.
                        m_pDataFrame = m_pAnchorToElement

                        ' Set Map Series Frame
                        m_pMapSeriesManager.SetMapFrame(m_pDataFrame)

                        ' Get Index layer
                        m_pIndexLayer = m_pMapSeriesManager.IndexLayer

                        ' Get Fields
                        m_pFields = m_pIndexLayer.FeatureClass.Fields

                        ' Check horizontal and vertical field validity
                        Dim bHDist1 As Boolean
                        Dim bVDist1 As Boolean
                        Dim bHDist2 As Boolean
                        Dim bVDist2 As Boolean

                        bHDist1 = False
                        bVDist1 = False
                        bHDist2 = False
                        bVDist2 = False

                        ' Only numeric field types, including the OID, count as a match. A field
                        ' of any other type with the configured name leaves its flag False.
                        For var = 0 To (m_pFields.FieldCount - 1)
                            Select Case m_pFields.Field(var).Type
                                Case esriGeodatabase.esriFieldType.esriFieldTypeSmallInteger, esriGeodatabase.esriFieldType.esriFieldTypeInteger, esriGeodatabase.esriFieldType.esriFieldTypeSingle, esriGeodatabase.esriFieldType.esriFieldTypeDouble, esriGeodatabase.esriFieldType.esriFieldTypeOID
                                    If m_sHFieldNameAll = m_pFields.Field(var).Name Then bHDist1 = True
                                    If m_sVFieldNameAll = m_pFields.Field(var).Name Then bVDist1 = True
                                    If m_sHFieldNameAlt = m_pFields.Field(var).Name Then bHDist2 = True
                                    If m_sVFieldNameAlt = m_pFields.Field(var).Name Then bVDist2 = True
                            End Select
                        Next

                        ' Error if needed fields cannot be found
                        If m_sHFieldNameAll <> "<None>" And bHDist1 = False Then bValid = False
                        If m_sVFieldNameAll <> "<None>" And bVDist1 = False Then bValid = False
                        If m_sHFieldNameAlt <> "<None>" And bHDist2 = False Then bValid = False
                        If m_sVFieldNameAlt <> "<None>" And bVDist2 = False Then bValid = False

                        ' Clean up if an error occurs
                        If bValid = False Then
                            m_pFields = Nothing
                            m_pIndexLayer = Nothing
                            m_pDataFrame = Nothing
                            m_pMapSeriesManager = Nothing

                            Err.Raise(vbObjectError + 513, "DalsaLioManager.SetAnchorElement", _
                                "Error accessing parent Map Series Frame fields.")

                            m_bCanAnchor = False
                            Exit Sub
                        End If

                        ' Set bIsFromMapSeriesFrame
                        m_bIsFromMapSeriesFrame = True

                    End If
                End If
            Else
                Err.Raise(vbObjectError + 513, "DalsaLioManager.SetAnchorElement", _
                    "Error setting anchor properties.")
                m_bCanAnchor = False
            End If
            ' Set property setter value
            m_bAnchorSet = True

        Catch ex As Exception
            ' handle exception
            FENDEVEXExceptionHandler.HandledExceptionManager.ShowDialog("An error has occured while attempting to initialize anchor properties." + Chr(13) + Chr(10), "", "", ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, FENDEVEXExceptionHandler.HandledExceptionManager.UserErrorDefaultButton.Default)
        End Try
    End Sub

    ''' <summary>
    ''' Checks only that the property set exists. The stored AnchorElement flag is not consulted, so
    ''' this can be True where CanAnchor is False.
    ''' </summary>
    Public Function IsAnchorElement(ByRef pElement As esriCarto.IElement) As Boolean
        '**************************************************************************
        'Function     : IsAnchorElement 
        'Purpose      : Returns whether the pElement has anchor properties
        '**************************************************************************
        ' Define return type
        Dim bIsAnchor As Boolean
        bIsAnchor = False

        ' Check input
        If Not General_Functions.HasAnchorProperties(pElement) Then
            bIsAnchor = False
            Exit Function
        End If

        bIsAnchor = True

        ' Return result
        IsAnchorElement = bIsAnchor
    End Function

    ''' <summary>
    ''' Reads the stored settings afresh rather than using the members. It returns True for
    ''' AnchorType "Layout". For "NamedElement" the name must not be "&lt;None&gt;" and must be
    ''' found in the document. If any FromField flag in either page set is on, the target must also
    ''' be a map frame of a map series that can draw pages. Any other AnchorType returns False.
    ''' </summary>
    Public Function CanAnchor(ByRef pElement As esriCarto.IElement) As Boolean
        '**************************************************************************
        'Function     : CanAnchor 
        'Purpose      : 
        '   Determines if Element can be anchored.
        '   Checks:
        '   1) If element is an anchor element
        '   2) If Element has null horizontal and/or vertical distances AND
        '      Element is from a MapSeriesFrame
        '   3) If element is a named element, and named element exists
        '      If NamedElementHasNullDist AND NamedElementNotOnMapSeriesFrame
        '         Can't anchor
        '**************************************************************************
        ' Define Variable Types
        Dim pElementProperties As esriCarto.IElementProperties
        Dim pCustomPropertySet As esriSystem.IPropertySet
        Dim pSelriNexPropertySet As esriSystem.IPropertySet
        Dim pAnchorPropertySet As esriSystem.IPropertySet

        ' Define Variables
        Dim bAnchorElement As Boolean
        Dim sAnchorType As String
        Dim sElementName As String
        Dim bUseAltAnchoring As Boolean
        Dim iAltAnchorType As Short
        Dim sAltAnchorPageRange As String
        Dim iAnchorFromAll As Short
        Dim iAnchorToAll As Short
        Dim dHDistanceAll As Double
        Dim bHFromFieldAll As Boolean
        Dim sHFieldNameAll As String
        Dim dVDistanceAll As Double
        Dim bVFromFieldAll As Boolean
        Dim sVFieldNameAll As String
        Dim iAnchorFromAlt As Short
        Dim iAnchorToAlt As Short
        Dim dHDistanceAlt As Double
        Dim bHFromFieldAlt As Boolean
        Dim sHFieldNameAlt As String
        Dim dVDistanceAlt As Double
        Dim bVFromFieldAlt As Boolean
        Dim sVFieldNameAlt As String
        Dim iAnchorPriority As Short
        Dim bCanAnchor As Boolean

        ' Set Return Value to false;
        Dim bReturnValue As Boolean
        bReturnValue = False

        ' Check function input
        If Not General_Functions.HasAnchorProperties(pElement) Then
            bReturnValue = False
            CanAnchor = bReturnValue
            Exit Function
        End If

        ' Get element properties
        pElementProperties = pElement
        pCustomPropertySet = pElementProperties.CustomProperty
        pSelriNexPropertySet = pCustomPropertySet.GetProperty("SelriNexProperties")
        pAnchorPropertySet = pSelriNexPropertySet.GetProperty("AnchorProperties")

        ' Get element properties
        bAnchorElement = pAnchorPropertySet.GetProperty("AnchorElement")
        sAnchorType = pAnchorPropertySet.GetProperty("AnchorType")
        sElementName = pAnchorPropertySet.GetProperty("ElementName")
        bUseAltAnchoring = pAnchorPropertySet.GetProperty("UseAltAnchoring")
        iAltAnchorType = pAnchorPropertySet.GetProperty("AltAnchorType")
        sAltAnchorPageRange = pAnchorPropertySet.GetProperty("AltAnchorPageRange")

        ' Anchor Properties for All pages
        iAnchorFromAll = pAnchorPropertySet.GetProperty("AnchorFromAll")
        iAnchorToAll = pAnchorPropertySet.GetProperty("AnchorToAll")
        dHDistanceAll = pAnchorPropertySet.GetProperty("HDistanceAll")
        bHFromFieldAll = pAnchorPropertySet.GetProperty("HFromFieldAll")
        sHFieldNameAll = pAnchorPropertySet.GetProperty("HFieldNameAll")
        dVDistanceAll = pAnchorPropertySet.GetProperty("VDistanceAll")
        bVFromFieldAll = pAnchorPropertySet.GetProperty("VFromFieldAll")
        sVFieldNameAll = pAnchorPropertySet.GetProperty("VFieldNameAll")

        ' Anchor Properties for Alternate pages
        iAnchorFromAlt = pAnchorPropertySet.GetProperty("AnchorFromAlt")
        iAnchorToAlt = pAnchorPropertySet.GetProperty("AnchorToAlt")
        dHDistanceAlt = pAnchorPropertySet.GetProperty("HDistanceAlt")
        bHFromFieldAlt = pAnchorPropertySet.GetProperty("HFromFieldAlt")
        sHFieldNameAlt = pAnchorPropertySet.GetProperty("HFieldNameAlt")
        dVDistanceAlt = pAnchorPropertySet.GetProperty("VDistanceAlt")
        bVFromFieldAlt = pAnchorPropertySet.GetProperty("VFromFieldAlt")
        sVFieldNameAlt = pAnchorPropertySet.GetProperty("VFieldNameAlt")
        iAnchorPriority = pAnchorPropertySet.GetProperty("AnchorPriority")

        bCanAnchor = pAnchorPropertySet.GetProperty("CanAnchor")

        ' Check if element has anchor properties.  Also, if element is not an anchor element, return false
        If bAnchorElement = False Then
            bReturnValue = False
            CanAnchor = bReturnValue
            Exit Function
        Else

            Dim oObject As Object
            Dim pApplication As esriFramework.IApplication
            Dim pMxDoc As esriArcMapUI.IMxDocument

            ' Get handle on MxDocument
            oObject = CreateObject("esriFramework.AppRef")
            pApplication = oObject
            pMxDoc = pApplication.Document

            If sAnchorType = "Layout" Then
                bReturnValue = True
                CanAnchor = bReturnValue
                Exit Function
            ElseIf sAnchorType = "NamedElement" Then
                If sElementName = "<None>" Then
                    bReturnValue = False
                    CanAnchor = bReturnValue
                    Exit Function
                Else
                    ' Find Anchor To Element
                    Dim pAnchorToElement As esriCarto.IElement

                    pAnchorToElement = General_Functions.FindElementByName(pMxDoc, sElementName)

                    If pAnchorToElement Is Nothing Then
                        bReturnValue = False
                        CanAnchor = bReturnValue
                        Exit Function
                    Else
                        ' Check if element has no Horizontal or Vertical Distances (only checks for "All" property set,
                        ' if currently using an "Alternate" page set, then need to check for current page)
                        ' AND Check if element is on a Map Series Frame
                        If bHFromFieldAll = True Or bVFromFieldAll = True Or bHFromFieldAlt = True Or bVFromFieldAlt = True Then
                            If TypeOf pAnchorToElement Is esriCarto.IMapFrame Then
                                ' Get parent Map Series Manager
                                Dim pTempMapSeriesManager As FENDEVEXMapSeries.FENDEVEXMapSeriesManager
                                Dim pTempDataFrame As esriCarto.IMapFrame

                                pTempMapSeriesManager = New FENDEVEXMapSeries.FENDEVEXMapSeriesManager
                                pTempDataFrame = pAnchorToElement

                                ' Check if Anchor To Element is from MapSeriesFrame
                                If pTempMapSeriesManager.IsMapSeriesFrame(pTempDataFrame) Then

                                    ' Check if Map Series Frame can draw pages
                                    If Not pTempMapSeriesManager.CanDrawPages(pTempDataFrame) = True Then
                                        bReturnValue = False
                                        CanAnchor = bReturnValue
                                        Exit Function
                                    End If
                                Else
                                    ' Element has null sized horizontal and/or vertical distances AND element
                                    ' is not a part of a Map Series Frame.
                                    bReturnValue = False
                                    CanAnchor = bReturnValue
                                    Exit Function
                                End If

                            Else
                                ' Element has null sized horizontal and/or vertical distances AND element
                                ' is not a part of a Map Series Frame.
                                bReturnValue = False
                                CanAnchor = bReturnValue
                                Exit Function
                            End If
                        End If
                        ' Element can anchor
                        bReturnValue = True
                        CanAnchor = bReturnValue
                        Exit Function
                    End If

                End If
            End If

        End If

        ' Return result
        CanAnchor = bReturnValue
    End Function

    ''' <summary>
    ''' Returns 1 when the element has no anchor properties, and otherwise the stored AnchorPriority
    ''' unchanged.
    ''' </summary>
    Public Function AnchorPriority(ByRef pElement As esriCarto.IElement) As Short
        '**************************************************************************
        'Function     : AnchorPriority 
        'Purpose      : Returns the anchor priority for an anchor element
        '**************************************************************************
        ' Define Variable Types
        Dim pElementProperties As esriCarto.IElementProperties
        Dim pCustomPropertySet As esriSystem.IPropertySet
        Dim pSelriNexPropertySet As esriSystem.IPropertySet
        Dim pAnchorPropertySet As esriSystem.IPropertySet

        ' Define Variables
        Dim iAnchorPriority As Short

        ' Set default return value
        AnchorPriority = 1


        ' Check function input
        If Not General_Functions.HasAnchorProperties(pElement) Then
            AnchorPriority = 1
            Exit Function
        End If

        ' Get element properties
        pElementProperties = pElement
        pCustomPropertySet = pElementProperties.CustomProperty
        pSelriNexPropertySet = pCustomPropertySet.GetProperty("SelriNexProperties")
        pAnchorPropertySet = pSelriNexPropertySet.GetProperty("AnchorProperties")

        iAnchorPriority = pAnchorPropertySet.GetProperty("AnchorPriority")

        ' Return result
        AnchorPriority = iAnchorPriority
    End Function

    Public Sub AnchorElement(ByRef PageNumber As Integer)
        '**************************************************************************
        'Subroutine   : AnchorElement
        'Purpose      : Updates the Anchor according to the anchor properties
        '               set in the Setup form.   
        '**************************************************************************
        Dim pCurrentLayoutManager As FENDEVEXBookLayouts.FENDEVEXBookLayoutManager
        Dim iPageNumber As Integer
        Dim iPageCount As Integer
        Dim iStartingPage As Integer

        Try
            ' Set page number
            iPageNumber = PageNumber

            ' ERROR CHECKING
            ' Checks to see if SetAnchorElement was run before calling method
            If Not m_bAnchorSet Then
                ' Err.Raise throws, and the Catch below turns it into a dialog, so this method
                ' never throws to its caller.
                Err.Raise(vbObjectError + 513, "DalsaLioManager.AnchorElement", _
                    "AnchorElement has not been set.")
            End If

            ' Get Anchor To Element from MapSeries Frame page if from a Map Series Frame

            If m_bIsFromMapSeriesFrame Then
                iPageCount = m_pMapSeriesManager.PageCount
                iStartingPage = m_pMapSeriesManager.StartingPage

                ' Check to confirm that Anchor To Element is from a Map Series Frame that can
                ' have pages drawn
                If (iPageCount + iStartingPage) - 1 >= iPageNumber And iStartingPage <= iPageNumber Then
                    ' Map Series Frame can have pages drawn
                    ' Get current page index
                    m_pFeature = m_pMapSeriesManager.GetPageFeature(iPageNumber - iStartingPage + 1)
                    ' Replaces the incoming page number with the page number stored for that
                    ' feature, and that number is the one Anchor then works from.
                    iPageNumber = m_pMapSeriesManager.GetPageNumber(m_pFeature)
                Else
                    ' A page outside the series has no index feature
                    m_pFeature = Nothing
                End If
            End If

            ' Check to see if active window is Layout view or Normal View;
            ' if Active View is a layout view
            Dim pTitleTocManager As New MLCTOCLayouts.MLCTOCLayoutsManager
            ' In a section template the page number is relative to the section, so that section's
            ' starting page is passed along. In all other views the starting page is 1 and the
            ' page number is used unchanged.
            If pTitleTocManager.ActiveType = "SectionTemplate" Then
                Dim iCurrentSectionStartingPageNumber As Integer
                pCurrentLayoutManager = New FENDEVEXBookLayouts.FENDEVEXBookLayoutManager
                iCurrentSectionStartingPageNumber = pCurrentLayoutManager.SectionStartingPageNumber(pCurrentLayoutManager.ParentSectionKey(pTitleTocManager.ActiveKey))
                Anchor(iPageNumber, iCurrentSectionStartingPageNumber)
            Else
                Anchor(iPageNumber, 1)
            End If

        Catch ex As Exception
            ' handle exception
            FENDEVEXExceptionHandler.HandledExceptionManager.ShowDialog("An error has occured while attempting to upate anchor." + Chr(13) + Chr(10), "", "", ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, FENDEVEXExceptionHandler.HandledExceptionManager.UserErrorDefaultButton.Default)
        End Try
    End Sub

    Public Function MakeAnchorProperties() As esriSystem.IPropertySet
        '**************************************************************************
        'Function     : MakeAnchorProperties 
        'Purpose      : Creates a new Anchor Property Set
        '**************************************************************************

        ' Define Variable Types
        Dim pAnchorPropertySet As esriSystem.IPropertySet

        ' Set Return Value
        pAnchorPropertySet = General_Functions.NewAnchorProperties

        ' Return result
        MakeAnchorProperties = pAnchorPropertySet
    End Function

    ''' <summary>
    ''' No Try block here, so the raised error reaches the caller.
    ''' </summary>
    Public Sub AddAnchorProperties(ByRef pElement As esriCarto.IElement, ByRef AnchorProperties As esriSystem.IPropertySet)
        '**************************************************************************
        'Subroutine   : AddAnchorProperties 
        '**************************************************************************
        Dim bReturnValue As Object

        bReturnValue = General_Functions.SetAnchorProperties(pElement, AnchorProperties)

        If Not bReturnValue Then
            Err.Raise(vbObjectError + 513, "DalsaLioManager.AddAnchorProperties", "Error attempting to set Anchor properties.")
        End If
    End Sub

    Public Sub RemoveAnchorProperties(ByRef pElement As esriCarto.IElement)
        '**************************************************************************
        'Subroutine   : RemoveAnchorProperties 
        '**************************************************************************

        General_Functions.DeleteAnchorProperties(pElement)

    End Sub
#End Region

#Region "Private Methods"
    Private Sub Anchor(ByRef PageNumber As Integer, ByRef SectionStartingPageNumber As Integer)
        '**************************************************************************
        'Subroutine   : Anchor
        'Purpose      : Anchors element to the page or to another element.
        '               SetAnchorElement method must be called before calling method
        '**************************************************************************
        ' Variables
        Dim iPage As Integer
        Dim bAnchorToAlt As Boolean
        Dim dHDistance As Double
        Dim dVDistance As Double
        Dim iIndex As Integer
        Dim iAnchorFrom As Short
        Dim iAnchorTo As Short

        ' Converts a page number within its section into an absolute page. Page 3 of a section
        ' starting at page 10 gives 3 + 10 - 1 = 12. The even/odd and page-range tests below use
        ' this absolute number.
        iPage = PageNumber + SectionStartingPageNumber - 1

        ' Determine Horizontal and Vertical Distance

        ' Determine whether Anchor Element anchors to all pages or alternate pages
        bAnchorToAlt = False
        ' AltAnchorType 0 selects even pages, 1 odd pages and 2 the listed page range. Any other
        ' value, or UseAltAnchoring being False, keeps the All settings.
        If m_bUseAltAnchoring Then
            ' Anchor to either even or odd pages or a page subset

            If m_iAltAnchorType = 0 Then
                ' Anchor to even pages
                If IsOdd(iPage) Then
                    bAnchorToAlt = False
                Else
                    bAnchorToAlt = True
                End If
            ElseIf m_iAltAnchorType = 1 Then
                ' Anchor to odd pages
                If IsOdd(iPage) Then
                    bAnchorToAlt = True
                Else
                    bAnchorToAlt = False
                End If
            ElseIf m_iAltAnchorType = 2 Then
                ' Anchor to page subset
                Dim pPageCollection As Collection

                pPageCollection = ParseOutPages(m_sAltAnchorPageRange)

                ' A range that is empty or contains no numeric entries parses to Nothing, and the
                ' All settings are then used.
                If pPageCollection Is Nothing Then
                    bAnchorToAlt = False
                ElseIf ExistsInCollection(pPageCollection, iPage) Then
                    bAnchorToAlt = True
                Else
                    bAnchorToAlt = False
                End If
            End If
        End If

        If Not bAnchorToAlt Then
            ' Anchor from All Properties
            iAnchorFrom = m_iAnchorFromAll
            iAnchorTo = m_iAnchorToAll
            ' Check if element is in a map series frame or not
            ' A page outside the map series has no index feature, so the fixed distances apply.
            If m_bIsFromMapSeriesFrame And Not m_pFeature Is Nothing Then
                ' Get All horizontal distance
                If m_bHFromFieldAll Then
                    ' Get All horizontal distance from attribute field
                    If m_sHFieldNameAll <> "<None>" Then
                        ' Get Index for specified field
                        iIndex = m_pIndexLayer.FeatureClass.FindField(m_sHFieldNameAll)

                        If iIndex <> -1 Then
                            ' Check if value is DBNull, use default value, else use value from Index feature
                            If Not IsDBNull(m_pFeature.Value(iIndex)) Then
                                ' Reads the field from the index feature for the current page,
                                ' which AnchorElement sets just before calling Anchor.
                                dHDistance = CDbl(m_pFeature.Value(iIndex))
                            Else ' Value is Not DBNull
                                dHDistance = m_dHDistanceAll
                            End If ' Value is Not DBNull
                        Else ' iIndex <> -1
                            dHDistance = m_dHDistanceAll
                        End If ' iIndex <> -1
                    Else ' m_dHFromFieldAll <> "<None>"
                        dHDistance = m_dHDistanceAll
                    End If ' m_dHFromFieldAll <> "<None>"
                Else ' m_bHFromFieldAll
                    dHDistance = m_dHDistanceAll
                End If ' m_bHFromFieldAll

                ' Get All vertical distance
                If m_bVFromFieldAll Then
                    ' Get All vertical distance from attribute field
                    If m_sVFieldNameAll <> "<None>" Then
                        ' Get Index for specified field
                        iIndex = m_pIndexLayer.FeatureClass.FindField(m_sVFieldNameAll)

                        If iIndex <> -1 Then
                            ' Check if value is DBNull, use default value, else use value from Index feature
                            If Not IsDBNull(m_pFeature.Value(iIndex)) Then
                                dVDistance = CDbl(m_pFeature.Value(iIndex))
                            Else ' Value is Not DBNull
                                dVDistance = m_dVDistanceAll
                            End If ' Value is Not DBNull
                        Else ' iIndex <> -1
                            dVDistance = m_dVDistanceAll
                        End If ' iIndex <> -1
                    Else ' m_dVFromFieldAll <> "<None>"
                        dVDistance = m_dVDistanceAll
                    End If ' m_dVFromFieldAll <> "<None>"
                Else ' m_bVFromFieldAll
                    dVDistance = m_dVDistanceAll
                End If ' m_bVFromFieldAll
            Else ' m_blsFromMapSeriesFrame = False
                ' Element is not in a map series frame
                dHDistance = m_dHDistanceAll
                dVDistance = m_dVDistanceAll
            End If
        Else ' bAnchorToAlt = True
            ' Anchor from Alt properties
            iAnchorFrom = m_iAnchorFromAlt
            iAnchorTo = m_iAnchorToAlt
            ' Check if element is in a map series frame or not
            If m_bIsFromMapSeriesFrame And Not m_pFeature Is Nothing Then
                ' Get Alt horizontal distance
                If m_bHFromFieldAlt Then
                    ' Get Alt horizontal distance from attribute field
                    If m_sHFieldNameAlt <> "<None>" Then
                        ' Get Index for specified field
                        iIndex = m_pIndexLayer.FeatureClass.FindField(m_sHFieldNameAlt)

                        If iIndex <> -1 Then
                            ' Check if value is DBNull, use default value, else use value from Index feature
                            If Not IsDBNull(m_pFeature.Value(iIndex)) Then
                                dHDistance = CDbl(m_pFeature.Value(iIndex))
                            Else ' Value is Not DBNull
                                dHDistance = m_dHDistanceAlt
                            End If ' Value is Not DBNull
                        Else ' iIndex <> -1
                            dHDistance = m_dHDistanceAlt
                        End If ' iIndex <> -1
                    Else ' m_dHFromFieldAlt <> "<None>"
                        dHDistance = m_dHDistanceAlt
                    End If ' m_dHFromFieldAlt <> "<None>"
                Else ' m_bHFromFieldAlt
                    dHDistance = m_dHDistanceAlt
                End If ' m_bHFromFieldAlt

                ' Get Alt vertical distance
                If m_bVFromFieldAlt Then
                    ' Get Alt vertical distance from attribute field
                    If m_sVFieldNameAlt <> "<None>" Then
                        ' Get Index for specified field
                        iIndex = m_pIndexLayer.FeatureClass.FindField(m_sVFieldNameAlt)

                        If iIndex <> -1 Then
                            ' Check if value is DBNull, use default value, else use value from Index feature
                            If Not IsDBNull(m_pFeature.Value(iIndex)) Then
                                dVDistance = CDbl(m_pFeature.Value(iIndex))
                            Else ' Value is Not DBNull
                                dVDistance = m_dVDistanceAlt
                            End If ' Value is Not DBNull
                        Else ' iIndex <> -1
                            dVDistance = m_dVDistanceAlt
                        End If ' iIndex <> -1
                    Else ' m_dVFromFieldAlt <> "<None>"
                        dVDistance = m_dVDistanceAlt
                    End If ' m_dVFromFieldAlt <> "<None>"
                Else ' m_bVFromFieldAlt
                    dVDistance = m_dVDistanceAlt
                End If ' m_bVFromFieldAlt
            Else ' m_blsFromMapSeriesFrame = False
                ' Element is not in a map series frame
                dHDistance = m_dHDistanceAlt
                dVDistance = m_dVDistanceAlt
            End If
        End If ' bAnchorToAlt = True

        ' Call Anchor.
        If m_sAnchorType = "Layout" Then
            ' Anchor to Page
            AnchorElementToPage(iAnchorFrom, iAnchorTo, dHDistance, dVDistance)
        Else ' Anchor To Element
            ' Anchor to Element
            AnchorElementToElement(iAnchorFrom, iAnchorTo, dHDistance, dVDistance)
        End If
    End Sub

    ''' <summary>
    ''' Moves the element by a delta, not to an absolute point: pNewPoint holds the X and Y shift
    ''' that puts the chosen reference point of the element on the chosen point of the page.
    ''' AnchorTo and AnchorFrom index a 3x3 grid: index \ 3 is the row (0 top, 1 middle, 2 bottom)
    ''' and index Mod 3 is the column (0 left, 1 centre, 2 right). Page Y grows upward from 0 at the
    ''' bottom edge, so a positive VDistance moves the element up and a positive HDistance moves it
    ''' right.
    ''' </summary>
    Private Sub AnchorElementToPage(ByRef AnchorFrom As Short, ByRef AnchorTo As Short, _
                                    ByRef HDistance As Double, ByRef VDistance As Double)
        '**************************************************************************
        'Subroutine   : AnchorElementToPage
        'Purpose      : Anchors element to the page based on revised anchoring 
        'Mods         : Updated to allow for work with both point and polygon anchor
        '               elements
        '**************************************************************************
        Dim pObject As Object
        Dim pApp As esriFramework.IApplication
        Dim pMxDoc As esriArcMapUI.IMxDocument
        Dim pActiveView As esriCarto.IActiveView
        Dim pTransform2D As esriGeometry.ITransform2D
        Dim pGraphicsContainer As esriCarto.IGraphicsContainer
        Dim pNewPoint As esriGeometry.IPoint
        Dim dPaperH As Double, dPaperW As Double
        Dim pEnv As esriGeometry.IEnvelope
        Dim pPageLayout As esriCarto.IPageLayout
        Dim pPage As esriCarto.IPage
        Dim pPolygon As esriGeometry.IPolygon

        pObject = CreateObject("esriFramework.AppRef")
        pApp = pObject
        pMxDoc = pApp.Document
        ' The layout holds the element, whichever view is active.
        pActiveView = pMxDoc.PageLayout
        pPageLayout = pActiveView
        pPage = pPageLayout.Page
        pGraphicsContainer = pMxDoc.PageLayout

        ' Get paper size in Map units.
        pPage.QuerySize(dPaperW, dPaperH)

        ' Get Bounds of element using the layout's ScreenDisplay
        pEnv = New esriGeometry.Envelope
        ' Map frames are measured by the envelope of their outline and other elements by
        ' QueryBounds. Both measure against the layout's screen display, so the envelope
        ' units match the page size read above.
        If TypeOf m_pElement Is esriCarto.IMapFrame Then
            pPolygon = New esriGeometry.Polygon
            m_pElement.QueryOutline(pActiveView.ScreenDisplay, pPolygon)
            pEnv = pPolygon.Envelope.Envelope
        Else
            m_pElement.QueryBounds(pActiveView.ScreenDisplay, pEnv)
        End If

        ' Set point to new point to move to
        pNewPoint = New esriGeometry.Point

        ' Set both horizontal and vertical coordinate values
        ' Vertical
        If AnchorTo = 0 Or AnchorTo = 1 Or AnchorTo = 2 Then
            ' Each target row first lines up the element's top edge (YMax). On an 11 high page
            ' with YMax 9 and VDistance -0.5, the shift is 11 - 9 - 0.5 = 1.5, so the top lands at
            ' 10.5.
            pNewPoint.Y = dPaperH - pEnv.YMax + VDistance
        ElseIf AnchorTo = 3 Or AnchorTo = 4 Or AnchorTo = 5 Then
            pNewPoint.Y = dPaperH / 2 - pEnv.YMax + VDistance
        ElseIf AnchorTo = 6 Or AnchorTo = 7 Or AnchorTo = 8 Then
            pNewPoint.Y = 0 - pEnv.YMax + VDistance
        End If

        ' Horizontal
        If AnchorTo = 0 Or AnchorTo = 3 Or AnchorTo = 6 Then
            ' Each target column first lines up the element's left edge (XMin). With XMin 2 on an
            ' 8.5 wide page and AnchorTo 1, the shift is 4.25 - 2 + HDistance.
            pNewPoint.X = 0 - pEnv.XMin + HDistance
        ElseIf AnchorTo = 1 Or AnchorTo = 4 Or AnchorTo = 7 Then
            pNewPoint.X = dPaperW / 2 - pEnv.XMin + HDistance
        ElseIf AnchorTo = 2 Or AnchorTo = 5 Or AnchorTo = 8 Then
            pNewPoint.X = dPaperW - pEnv.XMin + HDistance
        End If

        ' Set both horizontal and vertical offest from anchoring based on which
        ' reference point is used for the anchor element
        ' Vertical
        If AnchorFrom = 0 Or AnchorFrom = 1 Or AnchorFrom = 2 Then
            ' Do Nothing
        ElseIf AnchorFrom = 3 Or AnchorFrom = 4 Or AnchorFrom = 5 Then
            ' The middle row of AnchorFrom raises the element by half its height, so its vertical
            ' centre, not its top, lands on the target. The bottom row raises it by the full
            ' height so the bottom edge lands there.
            pNewPoint.Y = pNewPoint.Y + pEnv.Height / 2
        ElseIf AnchorFrom = 6 Or AnchorFrom = 7 Or AnchorFrom = 8 Then
            pNewPoint.Y = pNewPoint.Y + pEnv.Height
        End If
        ' Horizontal
        If AnchorFrom = 0 Or AnchorFrom = 3 Or AnchorFrom = 6 Then
            ' Do Nothing
        ElseIf AnchorFrom = 1 Or AnchorFrom = 4 Or AnchorFrom = 7 Then
            ' The centre column of AnchorFrom shifts left by half the width so the horizontal
            ' centre lands on the target. The right column shifts by the full width so the right
            ' edge lands there.
            pNewPoint.X = pNewPoint.X - pEnv.Width / 2
        ElseIf AnchorFrom = 2 Or AnchorFrom = 5 Or AnchorFrom = 8 Then
            pNewPoint.X = pNewPoint.X - pEnv.Width
        End If

        ' Move the Point(s) to the new location
        pTransform2D = m_pElement
        ' ITransform2D.Move translates by the given offsets, so calling it twice with the same
        ' settings moves the element twice unless its bounds are measured again in between.
        pTransform2D.Move(pNewPoint.X, pNewPoint.Y)

        ' Update Element
        pGraphicsContainer.UpdateElement(m_pElement)

        ' Refresh the layout
        pActiveView.PartialRefresh(ESRI.ArcGIS.Carto.esriViewDrawPhase.esriViewGraphics, m_pElement, Nothing)

    End Sub

    ''' <summary>
    ''' Same delta scheme and 3x3 grid as AnchorElementToPage, but targets are taken from the
    ''' envelope of m_pAnchorToElement instead of the page. SetAnchorElement must have found that
    ''' element, because it is used here without a check.
    ''' </summary>
    Private Sub AnchorElementToElement(ByRef AnchorFrom As Short, ByRef AnchorTo As Short, _
                                        ByRef HDistance As Double, ByRef VDistance As Double)
        '**************************************************************************
        'Subroutine   : AnchorElementToElement 
        'Purpose      : Anchors element to another element based on revised anchoring
        'Mods         : Updated to allow for work with both point and polygon anchor
        '               elements
        '**************************************************************************
        Dim pObject As Object
        Dim pApp As esriFramework.IApplication
        Dim pMxDoc As esriArcMapUI.IMxDocument
        Dim pActiveView As esriCarto.IActiveView
        Dim pTransform2D As esriGeometry.ITransform2D
        Dim pGraphicsContainer As esriCarto.IGraphicsContainer
        Dim pNewPoint As esriGeometry.IPoint
        Dim pEnv As esriGeometry.IEnvelope
        Dim pEnv2 As esriGeometry.IEnvelope
        Dim pPolygon As esriGeometry.IPolygon

        pObject = CreateObject("esriFramework.AppRef")
        pApp = pObject
        pMxDoc = pApp.Document
        pActiveView = pMxDoc.PageLayout
        pGraphicsContainer = pMxDoc.PageLayout

        ' Get Bounds of element using the layout's ScreenDisplay
        pEnv = New esriGeometry.Envelope
        pEnv2 = New esriGeometry.Envelope
        ' Deterime if Anchor Element is a Point or Polygon, then anchor according

        If TypeOf m_pElement Is esriCarto.IMapFrame Then
            pPolygon = New esriGeometry.Polygon
            m_pElement.QueryOutline(pActiveView.ScreenDisplay, pPolygon)
            pEnv = pPolygon.Envelope.Envelope
        Else
            m_pElement.QueryBounds(pActiveView.ScreenDisplay, pEnv)
        End If

        ' Get Bounds of element using the layout's ScreenDisplay
        If TypeOf m_pAnchorToElement Is esriCarto.IMapFrame Then
            pPolygon = New esriGeometry.Polygon
            m_pAnchorToElement.QueryOutline(pActiveView.ScreenDisplay, pPolygon)
            pEnv2 = pPolygon.Envelope.Envelope
        Else
            m_pAnchorToElement.QueryBounds(pActiveView.ScreenDisplay, pEnv2)
        End If

        ' Set point to new point to move to
        pNewPoint = New esriGeometry.Point

        ' Set both horizontal and vertical coordinate values
        ' Vertical
        If AnchorTo = 0 Or AnchorTo = 1 Or AnchorTo = 2 Then
            pNewPoint.Y = pEnv2.YMax - pEnv.YMax + VDistance
        ElseIf AnchorTo = 3 Or AnchorTo = 4 Or AnchorTo = 5 Then
            ' The middle row targets the midpoint of the target element. If that element spans Y 2
            ' to 6 and the moving element's YMax is 8, the shift is 4 - 8 + VDistance = -4 +
            ' VDistance.
            pNewPoint.Y = (pEnv2.YMax + pEnv2.YMin) / 2 - pEnv.YMax + VDistance
        ElseIf AnchorTo = 6 Or AnchorTo = 7 Or AnchorTo = 8 Then
            pNewPoint.Y = pEnv2.YMin - pEnv.YMax + VDistance
        End If

        ' Horizontal
        If AnchorTo = 0 Or AnchorTo = 3 Or AnchorTo = 6 Then
            pNewPoint.X = pEnv2.XMin - pEnv.XMin + HDistance
        ElseIf AnchorTo = 1 Or AnchorTo = 4 Or AnchorTo = 7 Then
            ' The centre column targets the horizontal midpoint of the target element, (XMin +
            ' XMax) / 2.
            pNewPoint.X = (pEnv2.XMin + pEnv2.XMax) / 2 - pEnv.XMin + HDistance
        ElseIf AnchorTo = 2 Or AnchorTo = 5 Or AnchorTo = 8 Then
            pNewPoint.X = pEnv2.XMax - pEnv.XMin + HDistance
        End If

        ' Set both horizontal and vertical offest from anchoring based on which
        ' reference point is used for the anchor element
        ' Vertical
        If AnchorFrom = 0 Or AnchorFrom = 1 Or AnchorFrom = 2 Then
            ' Do Nothing
        ElseIf AnchorFrom = 3 Or AnchorFrom = 4 Or AnchorFrom = 5 Then
            pNewPoint.Y = pNewPoint.Y + pEnv.Height / 2
        ElseIf AnchorFrom = 6 Or AnchorFrom = 7 Or AnchorFrom = 8 Then
            pNewPoint.Y = pNewPoint.Y + pEnv.Height
        End If
        ' Horizontal
        If AnchorFrom = 0 Or AnchorFrom = 3 Or AnchorFrom = 6 Then
            ' Do Nothing
        ElseIf AnchorFrom = 1 Or AnchorFrom = 4 Or AnchorFrom = 7 Then
            pNewPoint.X = pNewPoint.X - pEnv.Width / 2
        ElseIf AnchorFrom = 2 Or AnchorFrom = 5 Or AnchorFrom = 8 Then
            pNewPoint.X = pNewPoint.X - pEnv.Width
        End If

        ' Move the Point(s) to the new location
        pTransform2D = m_pElement
        pTransform2D.Move(pNewPoint.X, pNewPoint.Y)

        ' Update Element
        pGraphicsContainer.UpdateElement(m_pElement)

        ' Refresh the layout
        pActiveView.PartialRefresh(ESRI.ArcGIS.Carto.esriViewDrawPhase.esriViewGraphics, m_pElement, Nothing)

    End Sub

    ''' <summary>
    ''' Builds the page list for alternate anchoring. Spaces are removed, entries are split on
    ''' commas, and "a-b" adds a through b inclusive. "1,3, 5-7" gives 1, 3, 5, 6, 7. Entries with
    ''' two or more hyphens or non-numeric parts are skipped, a reversed range such as "9-4" adds
    ''' nothing, and duplicates are added twice. Numbers must fit a Short, because CShort throws on
    ''' larger values.
    ''' </summary>
    Private Function ParseOutPages(ByRef sPageRange As String) As Collection
        '**************************************************************************
        'Function     : ParseOutPages 
        'Purpose      : Add page numbers to collection object
        'Inputs       : sPageRange, e.g. 1,2,3,6,18,30, 15-22
        '**************************************************************************
        Dim sVar() As String
        Dim sTmp() As String
        Dim i As Integer
        Dim iLower As Integer
        Dim iUpper As Integer
        Dim iTmp As Integer
        Dim lTmp As Integer
        Dim sVar2() As String
        Dim sPageExpression As String
        Dim pColl As Collection

        ' An empty string returns Nothing, and so does a list whose entries are all skipped,
        ' because the function result is only assigned when the collection holds items.
        If Len(sPageRange) <> 0 Then
            ' Break into Array
            sVar2 = Split(sPageRange, " ")
            ' Reset sPageExpression
            sPageExpression = Join(sVar2, "")

            ' Split PageExpression
            sVar = Split(sPageExpression, ",")

            ' Create a local collection object.
            pColl = New Collection

            ' Loop through the octions array.
            For i = 0 To UBound(sVar)
                ' Split on hyphen
                sTmp = Split(sVar(i), "-")
                ' Am I a range?
                If UBound(sTmp) = 1 Then
                    If IsNumeric(sTmp(0)) And IsNumeric(sTmp(1)) Then
                        ' Loop Page Range
                        iLower = CShort(sTmp(0))
                        iUpper = CShort(sTmp(1))

                        For iTmp = iLower To (iUpper) Step 1
                            pColl.Add(iTmp)
                        Next iTmp
                    End If
                Else
                    If UBound(sTmp) < 1 Then
                        If UBound(sTmp) = 0 Then
                            If IsNumeric((sTmp(0))) Then
                                lTmp = CShort((sTmp(0)))

                                pColl.Add(lTmp)
                            End If
                        End If
                    End If
                End If

            Next i

            ' Determine if collection has > 0 count.
            If pColl.Count <> 0 Then
                ParseOutPages = pColl
            End If
        End If
    End Function

    ''' <summary>
    ''' Linear search of a one-based Collection, using a late-bound equality test between each item
    ''' and pItem.
    ''' </summary>
    Private Function ExistsInCollection(ByRef pCollection As Collection, ByRef pItem As Object) As Boolean
        '**************************************************************************
        'Function     : ExistsInCollection 
        'Purpose      : Checks if the Collection contains pItem
        '**************************************************************************
        Dim var As Object
        Dim varItem As Object

        ExistsInCollection = False

        'loop thru collection looking for pItem
        For var = 1 To pCollection.Count
            varItem = pCollection.Item(var)

            If varItem = pItem Then
                'found match, report back to the calling procedure
                ExistsInCollection = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' A number is even when halving it gives a whole number. 7 / 2 = 3.5 differs from its rounded
    ''' value 4, so 7 is odd. 6 / 2 = 3 equals its rounded value, so 6 is even.
    ''' </summary>
    Private Function IsOdd(ByRef vNumber As Object) As Boolean
        '**************************************************************************
        'Function     : IsOdd 
        'Purpose      : Checks to see if PageNumber is an odd number
        'Returns      : True if Odd, False if Even

        If vNumber / 2 = Math.Round(vNumber / 2, 0) Then
            IsOdd = False
        Else
            IsOdd = True
        End If
        '**************************************************************************
    End Function
#End Region

End Class
