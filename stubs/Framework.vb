' Stand-in for the GIS host's ESRI.ArcGIS.Framework and ESRI.ArcGIS.ArcMapUI libraries: the
' running application with its document, and the property page interfaces, with the members
' that DalsaLio calls. The host program itself is not rebuilt: the example or a test puts the
' document in, and there is no status bar.
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.esriSystem

Namespace ESRI.ArcGIS.Framework

    Public Interface IApplication
        ReadOnly Property Document As IMxDocument
        ReadOnly Property StatusBar As Object
    End Interface

    ' Every instance reaches the one running application.
    <ProgId("esriFramework.AppRef")>
    Public Class AppRef
        Implements IApplication

        ' The running application's document, which the host puts in.
        Public Shared RunningDocument As IMxDocument

        Public ReadOnly Property Document As IMxDocument Implements IApplication.Document
            Get
                Return RunningDocument
            End Get
        End Property

        Public ReadOnly Property StatusBar As Object Implements IApplication.StatusBar
            Get
                Return Nothing
            End Get
        End Property
    End Class

    Public Interface IComPropertyPageSite
        Sub PageChanged()
    End Interface

    Public Interface IComPropertyPage
        Function Activate() As Integer
        Function Applies(ByVal objects As ISet) As Boolean
        Sub Apply()
        Sub Cancel()
        Sub Deactivate()
        ReadOnly Property Height As Integer
        ReadOnly Property HelpContextID(ByVal controlID As Integer) As Integer
        ReadOnly Property HelpFile As String
        Sub Hide()
        ReadOnly Property IsPageDirty As Boolean
        WriteOnly Property PageSite As IComPropertyPageSite
        Property Priority As Integer
        Sub SetObjects(ByVal objects As ISet)
        Sub Show()
        Property Title As String
        ReadOnly Property Width As Integer
    End Interface

End Namespace

Namespace ESRI.ArcGIS.ArcMapUI

    Public Interface IMaps
        ReadOnly Property Count As Integer
        ReadOnly Property Item(ByVal Index As Integer) As IMap
    End Interface

    Public Interface IMxDocument
        ReadOnly Property PageLayout As IPageLayout
        ReadOnly Property Maps As IMaps
    End Interface

    Public Class Maps
        Implements IMaps

        Private ReadOnly m_Maps As New List(Of IMap)

        Public Sub Add(ByVal Map As IMap)
            m_Maps.Add(Map)
        End Sub

        Public ReadOnly Property Count As Integer Implements IMaps.Count
            Get
                Return m_Maps.Count
            End Get
        End Property

        Public ReadOnly Property Item(ByVal Index As Integer) As IMap Implements IMaps.Item
            Get
                Return m_Maps(Index)
            End Get
        End Property
    End Class

    ' A map document with its page layout and its maps.
    Public Class MxDocument
        Implements IMxDocument

        Public ReadOnly Property PageLayout As IPageLayout = New PageLayout() Implements IMxDocument.PageLayout
        Public ReadOnly Property Maps As IMaps = New Maps() Implements IMxDocument.Maps
    End Class

End Namespace

Namespace ESRI.ArcGIS.ADF.CATIDs

    ' The element property page category in the registry (Mono keeps a registry of its own).
    Public Class ElementPropertyPages

        ' This stand-in's own id for the category.
        Private Const CATID As String = "{6F1C3B2A-5D0E-4C8B-9A71-2E4D8F0B3C55}"

        ' CLSID is a class key, "HKEY_CLASSES_ROOT\CLSID\{guid}".
        Public Shared Sub Register(ByVal CLSID As String)
            Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(CategoryKey(CLSID)).Close()
        End Sub

        Public Shared Sub Unregister(ByVal CLSID As String)
            Microsoft.Win32.Registry.ClassesRoot.DeleteSubKey(CategoryKey(CLSID), False)
        End Sub

        Private Shared Function CategoryKey(ByVal CLSID As String) As String
            Return CLSID.Substring(CLSID.IndexOf("\"c) + 1) & "\Implemented Categories\" & CATID
        End Function
    End Class

End Namespace
