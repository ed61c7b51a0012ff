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
        m_Manager = CType(CreateObject("DalsaLio.DalsaLioManager"), DalsaLioManager)
    End Sub

    <Test>
    Public Sub AddedSettingsMakeAnAnchorElement()
        Assert.IsFalse(m_Manager.IsAnchorElement(m_Host.Title))
        m_Manager.AddAnchorProperties(m_Host.Title, m_Manager.MakeAnchorProperties())
        Assert.IsTrue(m_Manager.IsAnchorElement(m_Host.Title))
        Assert.IsFalse(m_Manager.IsAnchorElement(m_Host.Logo))
    End Sub

    <Test>
    Public Sub CanAnchorToANamedElementThatExists()
        HostDocument.AnchorSettings(m_Host.Title, "AnchorType", "NamedElement", "ElementName", "Logo")
        Assert.IsTrue(m_Manager.CanAnchor(m_Host.Title))
    End Sub
End Class
