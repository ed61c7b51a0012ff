' Stand-in for the GIS host's ESRI.ArcGIS.esriSystem library: property sets, their deep copy and
' object sets, with the members that DalsaLio calls.
Namespace ESRI.ArcGIS.esriSystem

    Public Interface IPropertySet
        Function GetProperty(ByVal Name As String) As Object
        Sub SetProperty(ByVal Name As String, ByVal Value As Object)
        Sub RemoveProperty(ByVal Name As String)
    End Interface

    Public Class PropertySet
        Implements IPropertySet

        Friend ReadOnly Values As New Dictionary(Of String, Object)

        ' A missing key raises an error, as the host's property set does.
        Public Function GetProperty(ByVal Name As String) As Object Implements IPropertySet.GetProperty
            If Not Values.ContainsKey(Name) Then Err.Raise(-2147467259, "PropertySet.GetProperty", "Property " & Name & " not found.")
            Return Values(Name)
        End Function

        Public Sub SetProperty(ByVal Name As String, ByVal Value As Object) Implements IPropertySet.SetProperty
            Values(Name) = Value
        End Sub

        Public Sub RemoveProperty(ByVal Name As String) Implements IPropertySet.RemoveProperty
            Values.Remove(Name)
        End Sub
    End Class

    Public Interface IObjectCopy
        Function Copy(ByVal pInObject As Object) As Object
    End Interface

    Public Class ObjectCopyClass
        Implements IObjectCopy

        ' Property sets are copied deeply, nested property sets included; other values are kept.
        Public Function Copy(ByVal pInObject As Object) As Object Implements IObjectCopy.Copy
            If Not TypeOf pInObject Is PropertySet Then Return pInObject
            Dim pCopy As New PropertySet()
            For Each pair As KeyValuePair(Of String, Object) In CType(pInObject, PropertySet).Values
                pCopy.SetProperty(pair.Key, Copy(pair.Value))
            Next
            Return pCopy
        End Function
    End Class

    Public Interface ISet
        ReadOnly Property Count As Integer
        Sub Reset()
        Function [Next]() As Object
    End Interface

    ' The objects that the host hands to a property page, such as the selected elements.
    Public Class SetClass
        Implements ISet

        Private ReadOnly m_Items As New List(Of Object)
        Private m_iNext As Integer

        Public Sub Add(ByVal unk As Object)
            m_Items.Add(unk)
        End Sub

        Public ReadOnly Property Count As Integer Implements ISet.Count
            Get
                Return m_Items.Count
            End Get
        End Property

        Public Sub Reset() Implements ISet.Reset
            m_iNext = 0
        End Sub

        Public Function [Next]() As Object Implements ISet.Next
            If m_iNext >= m_Items.Count Then Return Nothing
            m_iNext += 1
            Return m_Items(m_iNext - 1)
        End Function
    End Class

End Namespace
