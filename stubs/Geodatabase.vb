' Stand-in for the GIS host's ESRI.ArcGIS.Geodatabase library: fields, feature classes and their
' features, held in memory, with the members that DalsaLio calls and that a host needs to fill
' a feature class.
Namespace ESRI.ArcGIS.Geodatabase

    Public Enum esriFieldType
        esriFieldTypeSmallInteger = 0
        esriFieldTypeInteger = 1
        esriFieldTypeSingle = 2
        esriFieldTypeDouble = 3
        esriFieldTypeString = 4
        esriFieldTypeOID = 6
    End Enum

    Public Interface IField
        ReadOnly Property Name As String
        ReadOnly Property Type As esriFieldType
    End Interface

    Public Interface IFields
        ReadOnly Property FieldCount As Integer
        ReadOnly Property Field(ByVal Index As Integer) As IField
    End Interface

    Public Interface IFeature
        Property Value(ByVal Index As Integer) As Object
    End Interface

    Public Interface IFeatureClass
        ReadOnly Property Fields As IFields
        Function FindField(ByVal Name As String) As Integer
    End Interface

    Public Class Field
        Implements IField

        Public Sub New(ByVal Name As String, ByVal Type As esriFieldType)
            _Name = Name
            _Type = Type
        End Sub

        Public ReadOnly Property Name As String Implements IField.Name
        Public ReadOnly Property Type As esriFieldType Implements IField.Type
    End Class

    Public Class Fields
        Implements IFields

        Private ReadOnly m_Fields As IField()

        Public Sub New(ByVal ParamArray Fields As IField())
            m_Fields = Fields
        End Sub

        Public ReadOnly Property FieldCount As Integer Implements IFields.FieldCount
            Get
                Return m_Fields.Length
            End Get
        End Property

        Public ReadOnly Property Field(ByVal Index As Integer) As IField Implements IFields.Field
            Get
                Return m_Fields(Index)
            End Get
        End Property
    End Class

    Public Class Feature
        Implements IFeature

        Private ReadOnly m_Values As Object()

        Friend Sub New(ByVal FieldCount As Integer)
            m_Values = Enumerable.Repeat(Of Object)(DBNull.Value, FieldCount).ToArray()
        End Sub

        Public Property Value(ByVal Index As Integer) As Object Implements IFeature.Value
            Get
                Return m_Values(Index)
            End Get
            Set(ByVal Value As Object)
                m_Values(Index) = Value
            End Set
        End Property
    End Class

    Public Class FeatureClass
        Implements IFeatureClass

        ' The features in the order they were created.
        Friend ReadOnly Features As New List(Of IFeature)

        Public Sub New(ByVal Fields As IFields)
            _Fields = Fields
        End Sub

        Public ReadOnly Property Fields As IFields Implements IFeatureClass.Fields

        ' Field names are matched without regard to letter case; -1 when there is none.
        Public Function FindField(ByVal Name As String) As Integer Implements IFeatureClass.FindField
            For i As Integer = 0 To Fields.FieldCount - 1
                If String.Equals(Fields.Field(i).Name, Name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ' A new feature has every value DBNull but its object id, which counts from 1.
        Public Function CreateFeature() As IFeature
            Dim pFeature As New Feature(Fields.FieldCount)
            ' The feature joins the class at once; in ArcObjects a feature from CreateFeature is
            ' written to its class only when Store is called.
            Features.Add(pFeature)
            For i As Integer = 0 To Fields.FieldCount - 1
                If Fields.Field(i).Type = esriFieldType.esriFieldTypeOID Then pFeature.Value(i) = Features.Count
            Next
            Return pFeature
        End Function
    End Class

End Namespace
