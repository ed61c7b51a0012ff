''' <summary>
''' Provides shared helpers for an ArcMap extension: status bar messages, drawing a symbol into a
''' bitmap, finding maps, frames, layout elements and layers by name, and keeping anchor settings on
''' layout elements. ImageFromSymbol gets its drawing transformation from CreateTransFromDC and its
''' geometry from CreateSymShape, and both are sized to the same bitmap. FindDataFrame first
''' resolves the name to a map through FindMap. The anchor routines all read or build the same
''' two-level property set under an element's custom property: the Has checks guard Get and Delete,
''' and SetAnchorProperties stores what NewAnchorProperties builds.
''' </summary>
Module General_Functions
    'Windows API used for detempining screen resulation
    Declare Function GetDeviceCaps Lib "gdi32" (ByVal hDC As Integer, ByVal nIndex As Integer) As Integer

#Region "UpdateStatusBar"
    Public Sub UpdateStatusBar(ByVal sMessage As String, _
                                    Optional ByVal AnimationOnly As Boolean = False, _
                                    Optional ByVal ClearStatusBar As Boolean = False)
        'PURPOSE:    UPDATE THE STATUS BAR LOCATED AT THE BOTTOM OF THE APPLICATION
        On Error Resume Next 'If an error happens, don't worry about it.

        'DEFINE VARIABLES
        Dim pObj As Object
        ' The AppRef object returns the ArcGIS application this code runs in. Because errors are
        ' resumed, a failure here leaves pApp as Nothing, and every later status bar call then
        ' fails silently.
        Dim pApp As ESRI.ArcGIS.Framework.IApplication
        pObj = CreateObject("esriFramework.AppRef")
        pApp = pObj

        ' ClearStatusBar wins over AnimationOnly. When clearing, sMessage is ignored, the first
        ' message pane is blanked, and the animation is both stopped and hidden.
        If ClearStatusBar = True Then
            pApp.StatusBar.Message(0) = ""
            pApp.StatusBar.ProgressAnimation.Stop()
            pApp.StatusBar.ProgressAnimation.Hide()
        Else
            ' In animation-only mode the message text is left as it was, so a caller can start the
            ' animation and set the text in two separate calls.
            If AnimationOnly = True Then
                pApp.StatusBar.ProgressAnimation.Show()
                pApp.StatusBar.ProgressAnimation.Play(0, -1, -1)
            Else
                pApp.StatusBar.Message(0) = sMessage
            End If
        End If

        '-- Give windows some time to catch up with the other events going on with the GUI.
        System.Windows.Forms.Application.DoEvents()
        Return
    End Sub
#End Region

#Region "ImageFromSymbol"
    Public Function ImageFromSymbol(ByVal symbol As ESRI.ArcGIS.Display.ISymbol, _
                               ByVal width As Integer, ByVal height As Integer) As System.Drawing.Image
        'PURPOSE:    RETURN AN IMAGE FROM A .NET BITMAP OBJECT
        ' Create a new bitmap.
        Dim bm As New Bitmap(width, height)
        ' The HDC taken here locks the Graphics object until it is released. Both exit paths
        ' release it before disposing of the Graphics, and the success path does so before the
        ' bitmap goes back to the caller, who then owns it and must dispose of it.
        Dim bmGraphics As Graphics = Graphics.FromImage(bm)
        Dim hdc As IntPtr = bmGraphics.GetHdc
        Try
            Dim pGeometry As ESRI.ArcGIS.Geometry.IGeometry
            Dim pEnv As ESRI.ArcGIS.Geometry.IEnvelope
            pGeometry = Nothing
            Dim iInset As Integer
            iInset = 0
            ' When no HDC is returned, nothing is drawn and no error is raised, so the caller gets
            ' a blank bitmap.
            If Not (hdc = System.IntPtr.Zero) Then
                pEnv = New ESRI.ArcGIS.Geometry.Envelope()
                If TypeOf symbol Is ESRI.ArcGIS.Display.IMarkerSymbol Then
                    ' The envelope is in the same units as the bitmap pixels. For example, with
                    ' width 32 and height 16 it runs from (0, 8) to (32, 16). The division by 2
                    ' yields a Double, so an odd height such as 15 gives a lower edge of 7.5.
                    pEnv.PutCoords(iInset, (height - iInset) / 2, width - iInset, height - iInset)
                ElseIf TypeOf symbol Is ESRI.ArcGIS.Display.ITextSymbol Then
                    pEnv.PutCoords(iInset, (height - iInset) / 2, width - iInset, height - iInset)
                ElseIf TypeOf symbol Is ESRI.ArcGIS.Display.ILineSymbol Or TypeOf symbol Is ESRI.ArcGIS.Display.ITextSymbol Then
                    pEnv.PutCoords(iInset, (height - iInset) / 2, width - iInset, height - iInset)
                Else
                    ' Symbols of any other kind, such as fills, get the whole bitmap area. With 32
                    ' by 16 that is (0, 0) to (32, 16).
                    pEnv.PutCoords(iInset, iInset, width - iInset, height - iInset)
                End If
                Dim pTrans As ESRI.ArcGIS.Geometry.ITransformation
                ' The transformation and the envelope must cover the same width and height, so
                ' that the shape from CreateSymShape lands inside the bitmap.
                pTrans = CreateTransFromDC(hdc, width, height)
                pGeometry = General_Functions.CreateSymShape(symbol, pEnv)
                If Not (pTrans Is Nothing) And Not (pGeometry Is Nothing) Then
                    ' SetupDC has to come before Draw and ResetDC after it, so that the symbol
                    ' draws into this HDC and then lets it go before the Catch or the cleanup
                    ' releases the HDC.
                    symbol.SetupDC(hdc, pTrans)
                    symbol.Draw(pGeometry)
                    symbol.ResetDC()
                Else
                    ' The raised error is caught by the Catch below, which releases the drawing
                    ' resources and rethrows, so the caller gets the error and no bitmap.
                    Err.Raise(vbObjectError + 7008, "basDrawSymbol.DrawToDC", "Could not create required " & _
                        "Transformation or Geometry for this draw operation.")
                End If
            End If
        Catch
            ' A failed draw returns no bitmap: the HDC and the Graphics are let go, then the bitmap.
            bmGraphics.ReleaseHdc(hdc)
            bmGraphics.Dispose()
            bm.Dispose()
            Throw
        End Try
        bmGraphics.ReleaseHdc(hdc)
        bmGraphics.Dispose()
        Return bm
    End Function
#End Region

#Region "CreateTransFromDC"
    Public Function CreateTransFromDC(ByVal hDC As IntPtr, ByVal lWidth As Integer, ByVal lHeight As Integer) As ESRI.ArcGIS.Display.IDisplayTransformation
        'PURPOSE:    RETURN A TRANSFORMATION FOR DRAWING INTO A BITMAP OF THE GIVEN SIZE
        ' The visible bounds and the device frame both span the bitmap, so one unit is one pixel.
        Dim pEnv As ESRI.ArcGIS.Geometry.IEnvelope = New ESRI.ArcGIS.Geometry.Envelope()
        ' The visible bounds start at (0, 0), which matches the default zero left and top of
        ' deviceRect. A 32 by 16 call therefore maps map point (16, 8) to pixel (16, 8).
        pEnv.PutCoords(0, 0, lWidth, lHeight)
        Dim deviceRect As ESRI.ArcGIS.Display.tagRECT
        deviceRect.right = lWidth
        deviceRect.bottom = lHeight
        Dim pTrans As ESRI.ArcGIS.Display.IDisplayTransformation = New ESRI.ArcGIS.Display.DisplayTransformation()
        pTrans.VisibleBounds = pEnv
        pTrans.DeviceFrame = deviceRect
        ' 88 is LOGPIXELSX, the device's dots per inch across.
        pTrans.Resolution = GetDeviceCaps(hDC, 88)
        Return pTrans
    End Function
#End Region

#Region "CreateSymShape"
    Public Function CreateSymShape(ByVal pSymbol As ESRI.ArcGIS.Display.ISymbol, ByVal pEnvelope As ESRI.ArcGIS.Geometry.IEnvelope) As ESRI.ArcGIS.Geometry.IGeometry
        'PURPOSE:    RETURN AN ESRI GEOMETRY USED TO DISPLAY A SYMBOL IN AN IMAGE
        Dim pArea As ESRI.ArcGIS.Geometry.IArea
        Dim pLine As ESRI.ArcGIS.Geometry.IPolyline
        Dim pGeometry As ESRI.ArcGIS.Geometry.IGeometry
        pGeometry = Nothing
        ' Markers are drawn at the centroid of the envelope. For the envelope (0, 8) to (32, 16)
        ' from ImageFromSymbol, that is the point (16, 12).
        If TypeOf pSymbol Is ESRI.ArcGIS.Display.IMarkerSymbol Then
            pArea = pEnvelope
            pGeometry = pArea.Centroid
        ElseIf TypeOf pSymbol Is ESRI.ArcGIS.Display.ILineSymbol Or TypeOf pSymbol Is ESRI.ArcGIS.Display.ITextSymbol Then
            pLine = New ESRI.ArcGIS.Geometry.Polyline()
            pLine.FromPoint = pEnvelope.LowerLeft
            pLine.ToPoint = pEnvelope.LowerRight
            pGeometry = pLine
        Else
            ' Any other symbol, such as a fill, gets the envelope itself, so the shape covers the
            ' whole area it was given.
            pGeometry = pEnvelope
        End If
        Return pGeometry
    End Function
#End Region

#Region "AnchorProperties"
    ''' <summary>
    ''' Anchor settings are nested as CustomProperty -&gt; "SelriNexProperties" -&gt;
    ''' "AnchorProperties", and each level is an IPropertySet. This raises an error rather than
    ''' returning Nothing when the chain is missing.
    ''' </summary>
    Public Function GetAnchorProperties(ByRef AnchorElement As ESRI.ArcGIS.Carto.IElement) As ESRI.ArcGIS.esriSystem.IPropertySet
        'PURPOSE:    RETURN THE ANCHOR PROPERTIES FROM AN AUXILIARY ELEMENT
        If HasAnchorProperties(AnchorElement) Then
            Dim pElementProps As ESRI.ArcGIS.Carto.IElementProperties = CType(AnchorElement, ESRI.ArcGIS.Carto.IElementProperties)
            Dim pProps, pSelriNexProperties As ESRI.ArcGIS.esriSystem.IPropertySet
            ' These casts assume the chain that HasAnchorProperties has just confirmed, so each
            ' GetProperty here finds its key.
            pProps = CType(pElementProps.CustomProperty, ESRI.ArcGIS.esriSystem.IPropertySet)
            pSelriNexProperties = CType(pProps.GetProperty("SelriNexProperties"), ESRI.ArcGIS.esriSystem.IPropertySet)
            ' The result is returned by assigning to the function name. This is the same property
            ' set object that SetAnchorProperties stored, so changing it changes what later
            ' readers of the element see.
            GetAnchorProperties = CType(pSelriNexProperties.GetProperty("AnchorProperties"), ESRI.ArcGIS.esriSystem.IPropertySet)
        Else
            Err.Raise(vbObjectError + 513, "AnchorProperties.GetAnchorProperties", "Element has no anchor properties.")
        End If
    End Function

    ''' <summary>
    ''' The result stays False, the Boolean default, unless every level of the chain exists and the
    ''' innermost value is a property set.
    ''' </summary>
    Public Function HasAnchorProperties(ByRef AnchorElement As ESRI.ArcGIS.Carto.IElement) As Boolean
        'PURPOSE:    RETURN TRUE IF AN ELEMENT HAS AN ANCHOR PROPERTIES KEY
        If HasSelriNexProperties(AnchorElement) Then
            Dim pPropertySet, pProps As ESRI.ArcGIS.esriSystem.IPropertySet
            Dim pElementProps As ESRI.ArcGIS.Carto.IElementProperties = CType(AnchorElement, ESRI.ArcGIS.Carto.IElementProperties)
            pProps = CType(pElementProps.CustomProperty, ESRI.ArcGIS.esriSystem.IPropertySet)
            Dim pSelriNexProperties As ESRI.ArcGIS.esriSystem.IPropertySet
            pSelriNexProperties = CType(pProps.GetProperty("SelriNexProperties"), ESRI.ArcGIS.esriSystem.IPropertySet)
            ' From here to the end of the function, errors are resumed. A missing
            ' "AnchorProperties" key, or a value that cannot be cast, leaves pPropertySet as
            ' Nothing, so the function returns False instead of raising.
            On Error Resume Next
            pPropertySet = CType(pSelriNexProperties.GetProperty("AnchorProperties"), ESRI.ArcGIS.esriSystem.IPropertySet)
            If TypeName(pPropertySet) <> "Nothing" Then
                ' The key is read a second time and its type is checked directly. A value that
                ' cast without error is still accepted only if it really is a property set.
                If TypeOf pSelriNexProperties.GetProperty("AnchorProperties") Is ESRI.ArcGIS.esriSystem.IPropertySet Then
                    HasAnchorProperties = True
                End If
            End If
        End If
    End Function

    Private Function HasSelriNexProperties(ByRef pElement As ESRI.ArcGIS.Carto.IElement) As Boolean
        'PURPOSE:    RETURN TRUE IF AN ELEMENT HAS A SELRINEX PROPERTIES KEY
        Dim pElementProperties As ESRI.ArcGIS.Carto.IElementProperties
        Dim pPropertySet As ESRI.ArcGIS.esriSystem.IPropertySet
        pElementProperties = CType(pElement, ESRI.ArcGIS.Carto.IElementProperties)
        ' Exit Function here returns False, the default for the function's result, when the
        ' element has no custom property at all.
        If IsNothing(pElementProperties.CustomProperty) Then Exit Function
        ' A custom property of any other type, such as a string, makes the function return False.
        ' SetAnchorProperties then replaces that value.
        If TypeOf pElementProperties.CustomProperty Is ESRI.ArcGIS.esriSystem.IPropertySet Then
            pPropertySet = CType(pElementProperties.CustomProperty, ESRI.ArcGIS.esriSystem.IPropertySet)
            ' A missing "SelriNexProperties" key raises an error inside GetProperty. It is caught
            ' here so that the function returns False.
            On Error Resume Next
            Dim pSelriNexProperties As ESRI.ArcGIS.esriSystem.IPropertySet
            pSelriNexProperties = CType(pPropertySet.GetProperty("SelriNexProperties"), ESRI.ArcGIS.esriSystem.IPropertySet)
            If TypeName(pSelriNexProperties) <> "Nothing" Then
                ' As in HasAnchorProperties, the value is read again and its type checked, so only
                ' a real property set under the key counts.
                If TypeOf pPropertySet.GetProperty("SelriNexProperties") Is ESRI.ArcGIS.esriSystem.IPropertySet Then
                    HasSelriNexProperties = True
                End If
            End If
        End If
    End Function
#End Region

#Region "ArcGIS.FindDataFrame"
    Public Function FindDataFrame(ByRef pMxDoc As ESRI.ArcGIS.ArcMapUI.IMxDocument, ByRef sDataFrameName As String) As ESRI.ArcGIS.Carto.IMapFrame
        'PURPOSE:    RETURN AN IMAPFRAME INTERFACE GIVEN THE FRAME NAME
        Dim pFrameMap As ESRI.ArcGIS.Carto.IMap
        Dim pFrameElement As ESRI.ArcGIS.Carto.IFrameElement
        Dim pFrameMapGraphicsContainer As ESRI.ArcGIS.Carto.IGraphicsContainer = pMxDoc.PageLayout

        ' The frame is found through its map, so the name is compared to map names with FindMap's
        ' exact comparison, not to the names of frame elements.
        pFrameMap = FindMap(pMxDoc, sDataFrameName)
        pFrameElement = pFrameMapGraphicsContainer.FindFrame(pFrameMap)

        If pFrameElement Is Nothing Then Err.Raise(vbObjectError + 513, "GeneralFunctions.FindDataFrame", "DataFrame Not found.")

        ' The function returns IMapFrame, so the frame element found is converted to that
        ' interface when it is returned.
        Return pFrameElement
    End Function
#End Region

#Region "ArcGIS.FindElementByName"
    Public Function FindElementByName(ByRef pMxDoc As ESRI.ArcGIS.ArcMapUI.IMxDocument, ByRef sElementName As String) As ESRI.ArcGIS.Carto.IElement
        'PURPOSE:    RETURN AN IELEMENT GIVEN AN ELEMENT NAME
        Dim pGraphicsContainer As ESRI.ArcGIS.Carto.IGraphicsContainer = pMxDoc.PageLayout

        ' The graphics container keeps a cursor between calls, so Reset is needed for the search
        ' to start at the first element. Without it, the search would go on from wherever an
        ' earlier Next left off.
        pGraphicsContainer.Reset()

        Dim pElement As ESRI.ArcGIS.Carto.IElement = pGraphicsContainer.Next()
        Dim pElementProps As ESRI.ArcGIS.Carto.IElementProperties
        Dim pFoundElement As ESRI.ArcGIS.Carto.IElement
        Dim bFound As Boolean = False

        Do Until pElement Is Nothing
            pElementProps = CType(pElement, ESRI.ArcGIS.Carto.IElementProperties)
            ' An element's own name is checked before its children are searched, so a group with
            ' the wanted name is returned ahead of a member that has the same name. Unlike
            ' FindLayer, no UCase is applied here.
            If pElementProps.Name = sElementName Then
                pFoundElement = pElement
                bFound = True
                Exit Do
            Else
                ' Only the direct members of a group are checked. A group that sits inside a group
                ' is not opened further.
                If TypeOf pElement Is ESRI.ArcGIS.Carto.IEnumElement Then
                    Dim pGroupElement As ESRI.ArcGIS.Carto.IEnumElement = CType(pElement, ESRI.ArcGIS.Carto.IEnumElement)
                    pGroupElement.Reset()
                    Dim pEnumElement As ESRI.ArcGIS.Carto.IElement = pGroupElement.Next()
                    Do Until pEnumElement Is Nothing
                        pElementProps = CType(pEnumElement, ESRI.ArcGIS.Carto.IElementProperties)
                        If pElementProps.Name = sElementName Then
                            pFoundElement = pEnumElement
                            bFound = True
                            ' This Exit Do leaves only the inner member loop. The bFound test
                            ' after the If then ends the outer loop over the container.
                            Exit Do
                        End If
                        pEnumElement = pGroupElement.Next()
                    Loop
                ElseIf TypeOf pElement Is ESRI.ArcGIS.Carto.IGroupElement Then
                    Dim pGroup As ESRI.ArcGIS.Carto.IGroupElement = CType(pElement, ESRI.ArcGIS.Carto.IGroupElement)
                    Dim iCt As Object
                    For iCt = 0 To pGroup.ElementCount - 1
                        Dim pGroupElement As ESRI.ArcGIS.Carto.IElement = pGroup.Element(iCt)
                        pElementProps = CType(pGroupElement, ESRI.ArcGIS.Carto.IElementProperties)
                        If pElementProps.Name = sElementName Then
                            pFoundElement = pGroupElement
                            bFound = True
                            ' Exit For leaves only the member loop. The same bFound test then
                            ' stops the outer search, so the first match in container order is
                            ' kept.
                            Exit For
                        End If
                    Next iCt
                End If
            End If
            If bFound Then Exit Do
            pElement = pGraphicsContainer.Next()
        Loop

        ' Returns Nothing when no element has the name; the callers test for that.
        FindElementByName = pFoundElement
    End Function
#End Region

#Region "ArcGIS.FindNamedMap"
    Public Function FindMap(ByRef pDoc As ESRI.ArcGIS.ArcMapUI.IMxDocument, ByRef sFrameName As String) As ESRI.ArcGIS.Carto.IMap
        'PURPOSE:    RETURN A REFERENCE TO AN IMAP INTERFACE GIVEN A DATAFRAME NAME
        Dim i As Integer
        Dim pMap As ESRI.ArcGIS.Carto.IMap
        pMap = Nothing
        ' The first map whose name matches exactly is returned. When none matches, pMap stays
        ' Nothing and Nothing is returned.
        For i = 0 To pDoc.Maps.Count - 1
            ' Map names are compared with plain =, with no UCase as in FindLayer. An empty
            ' sFrameName matches only a map whose name is empty.
            If pDoc.Maps.Item(i).Name = sFrameName Then
                pMap = pDoc.Maps.Item(i)
                Exit For
            End If
        Next
        Return pMap
    End Function
#End Region

#Region "ArcGIS.FindLayer"
    Public Function FindLayer(ByRef sLayerName As String, ByRef pMap As ESRI.ArcGIS.Carto.IMap) As ESRI.ArcGIS.Carto.IFeatureLayer
        ' PURPOSE:    RETURN FEATURE LAYER LOCATED IN A GIVEN MAP WITH A GIVEN LAYER NAME
        Dim i As Short
        Dim pFeatureLayer As ESRI.ArcGIS.Carto.IFeatureLayer
        Dim pLayer As ESRI.ArcGIS.Carto.ILayer
        ' Only the map's top-level layers are visited by index, and layers that are not feature
        ' layers are skipped without any error.
        For i = 0 To pMap.LayerCount - 1
            pLayer = pMap.Layer(i)
            If (TypeOf pLayer Is ESRI.ArcGIS.Carto.IFeatureLayer) Then
                pFeatureLayer = pLayer
                ' The names are upper-cased before comparison, so "Roads" matches "ROADS". The
                ' first matching layer wins.
                If UCase(pFeatureLayer.Name) = UCase(sLayerName) Then
                    FindLayer = pFeatureLayer
                    Exit Function
                End If
            End If
        Next
        Return Nothing
    End Function
#End Region

    Public Function NewAnchorProperties() As ESRI.ArcGIS.esriSystem.IPropertySet
        'PURPOSE:    RETURN A NEW ANCHOR PROPERTY SET
        Dim pProps As ESRI.ArcGIS.esriSystem.IPropertySet
        ' Each call builds a new set, so a caller can change its values without affecting sets
        ' built by other calls.
        pProps = New ESRI.ArcGIS.esriSystem.PropertySet()
        Dim bAnchorElement As Boolean = False
        ' The new set has 25 keys. The "All" and "Alt" groups mirror each other: each has anchor
        ' from and to values, plus a distance, a from-field flag and a field name for both the
        ' horizontal and the vertical direction.
        Dim sAnchorType As String = "Layout"
        Dim sElementName As String = "<None>"
        Dim bUseAltAnchoring As Boolean = False
        ' The numeric codes are stored as Short and the distances as Double. Code that reads them
        ' back must convert from these types, and Version is stored as Integer.
        Dim iAltAnchorType As Short = 0
        Dim sAltAnchorPageRange As String = ""
        Dim iAnchorFromAll As Short = 0
        Dim iAnchorToAll As Short = 0
        Dim dHDistanceAll As Double = 0
        Dim bHFromFieldAll As Boolean = False
        Dim sHFieldNameAll As String = "<None>"
        Dim dVDistanceAll As Double = 0
        Dim bVFromFieldAll As Boolean = False
        Dim sVFieldNameAll As String = "<None>"
        Dim iAnchorFromAlt As Short = 0
        Dim iAnchorToAlt As Short = 0
        Dim dHDistanceAlt As Double = 0
        Dim bHFromFieldAlt As Boolean = False
        Dim sHFieldNameAlt As String = "<None>"
        Dim dVDistanceAlt As Double = 0
        Dim bVFromFieldAlt As Boolean = False
        Dim sVFieldNameAlt As String = "<None>"
        Dim iAnchorPriority As Short = 1
        Dim bCanAnchor As Boolean = False
        pProps.SetProperty("AnchorElement", bAnchorElement)
        pProps.SetProperty("AnchorType", sAnchorType)
        pProps.SetProperty("ElementName", sElementName)
        pProps.SetProperty("UseAltAnchoring", bUseAltAnchoring)
        pProps.SetProperty("AltAnchorType", iAltAnchorType)
        pProps.SetProperty("AltAnchorPageRange", sAltAnchorPageRange)
        pProps.SetProperty("AnchorFromAll", iAnchorFromAll)
        pProps.SetProperty("AnchorToAll", iAnchorToAll)
        pProps.SetProperty("HDistanceAll", dHDistanceAll)
        pProps.SetProperty("HFromFieldAll", bHFromFieldAll)
        pProps.SetProperty("HFieldNameAll", sHFieldNameAll)
        pProps.SetProperty("VDistanceAll", dVDistanceAll)
        pProps.SetProperty("VFromFieldAll", bVFromFieldAll)
        pProps.SetProperty("VFieldNameAll", sVFieldNameAll)
        pProps.SetProperty("AnchorFromAlt", iAnchorFromAlt)
        pProps.SetProperty("AnchorToAlt", iAnchorToAlt)
        pProps.SetProperty("HDistanceAlt", dHDistanceAlt)
        pProps.SetProperty("HFromFieldAlt", bHFromFieldAlt)
        pProps.SetProperty("HFieldNameAlt", sHFieldNameAlt)
        pProps.SetProperty("VDistanceAlt", dVDistanceAlt)
        pProps.SetProperty("VFromFieldAlt", bVFromFieldAlt)
        pProps.SetProperty("VFieldNameAlt", sVFieldNameAlt)
        pProps.SetProperty("AnchorPriority", iAnchorPriority)
        pProps.SetProperty("CanAnchor", bCanAnchor)
        pProps.SetProperty("Version", 1)
        Return pProps
    End Function

    Public Function SetAnchorProperties(ByRef pElement As ESRI.ArcGIS.Carto.IElement, ByRef pProperties As ESRI.ArcGIS.esriSystem.IPropertySet) As Boolean
        'PURPOSE:    SET THE ANCHOR PROPERTIES AND RETURN TRUE IF SUCCESSFUL
        Dim pElementProperties As ESRI.ArcGIS.Carto.IElementProperties = CType(pElement, ESRI.ArcGIS.Carto.IElementProperties)
        SetAnchorProperties = False
        Dim pProps, pSelriNexProps As ESRI.ArcGIS.esriSystem.IPropertySet
        ' The "SelriNexProperties" level is built only when it is missing. When it exists, any
        ' other keys in it are kept and only "AnchorProperties" is written.
        If Not HasSelriNexProperties(pElement) Then
            If IsNothing(pElementProperties.CustomProperty) Then
                pProps = New ESRI.ArcGIS.esriSystem.PropertySet()
                pElementProperties.CustomProperty = pProps
            ElseIf Not TypeOf pElementProperties.CustomProperty Is ESRI.ArcGIS.esriSystem.IPropertySet Then
                pProps = New ESRI.ArcGIS.esriSystem.PropertySet()
                pElementProperties.CustomProperty = pProps
            Else
                ' An existing custom property set keeps all its other keys. Only the
                ' "SelriNexProperties" key is added to it.
                pProps = CType(pElementProperties.CustomProperty, ESRI.ArcGIS.esriSystem.IPropertySet)
            End If
            pSelriNexProps = New ESRI.ArcGIS.esriSystem.PropertySet()
            pProps.SetProperty("SelriNexProperties", pSelriNexProps)
        Else
            pProps = CType(pElementProperties.CustomProperty, ESRI.ArcGIS.esriSystem.IPropertySet)
            pSelriNexProps = CType(pProps.GetProperty("SelriNexProperties"), ESRI.ArcGIS.esriSystem.IPropertySet)
        End If
        ' Writing this key replaces any anchor set already stored on the element, so calling this
        ' function twice leaves only the second set.
        pSelriNexProps.SetProperty("AnchorProperties", pProperties)
        ' The function returns True whenever it reaches this line. A failure in the steps above
        ' raises an error rather than returning False.
        SetAnchorProperties = True
    End Function

    Public Sub DeleteAnchorProperties(ByRef pElement As ESRI.ArcGIS.Carto.IElement)
        'PURPOSE:    DELETE THE ANCHOR PROPERTIES FROM AN AUXILIARY ELEMENT
        Dim pElementProperties As ESRI.ArcGIS.Carto.IElementProperties = CType(pElement, ESRI.ArcGIS.Carto.IElementProperties)
        Dim pProps, pSelriNexProperties As ESRI.ArcGIS.esriSystem.IPropertySet
        If HasAnchorProperties(pElement) Then
            pProps = CType(pElementProperties.CustomProperty, ESRI.ArcGIS.esriSystem.IPropertySet)
            pSelriNexProperties = CType(pProps.GetProperty("SelriNexProperties"), ESRI.ArcGIS.esriSystem.IPropertySet)
            ' Only the "AnchorProperties" key is removed. The "SelriNexProperties" container stays,
            ' so a later SetAnchorProperties reuses it. Nothing happens when the element has no
            ' anchor settings.
            pSelriNexProperties.RemoveProperty("AnchorProperties")
        End If
    End Sub

End Module
