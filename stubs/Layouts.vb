' Stand-ins for the maker's layout libraries (MLCTOCLayouts, FENDEVEXBookLayouts,
' FENDEVEXSeriesLayouts), with the members that DalsaLio calls. The host (the example, a test)
' says which layout is active and adds the sections and templates.
Namespace MLCTOCLayouts

    ' The active layout's key and type, such as "SeriesLayout" or "SectionTemplate".
    Public Class MLCTOCLayoutsManager

        Private Shared s_sActiveKey As String = ""
        Private Shared s_sActiveType As String = ""

        Public Shared Sub SetActive(ByVal sKey As String, ByVal sType As String)
            s_sActiveKey = sKey
            s_sActiveType = sType
        End Sub

        Public ReadOnly Property ActiveKey As String
            Get
                Return s_sActiveKey
            End Get
        End Property

        Public ReadOnly Property ActiveType As String
            Get
                Return s_sActiveType
            End Get
        End Property
    End Class

End Namespace

Namespace FENDEVEXBookLayouts

    ' A book's sections with their starting pages, and section templates with their section and
    ' default page.
    Public Class FENDEVEXBookLayoutManager

        Private Shared ReadOnly s_SectionStartingPages As New Dictionary(Of String, Integer)
        Private Shared ReadOnly s_TemplateSections As New Dictionary(Of String, String)
        Private Shared ReadOnly s_TemplateDefaultPages As New Dictionary(Of String, Integer)

        Public Shared Sub AddSection(ByVal sSectionKey As String, ByVal iStartingPage As Integer)
            s_SectionStartingPages(sSectionKey) = iStartingPage
        End Sub

        Public Shared Sub AddTemplate(ByVal sTemplateKey As String, ByVal sSectionKey As String, ByVal iDefaultPage As Integer)
            s_TemplateSections(sTemplateKey) = sSectionKey
            s_TemplateDefaultPages(sTemplateKey) = iDefaultPage
        End Sub

        Public Function SectionStartingPageNumber(ByVal sSectionKey As String) As Integer
            Return s_SectionStartingPages(sSectionKey)
        End Function

        Public Function ParentSectionKey(ByVal sTemplateKey As String) As String
            Return s_TemplateSections(sTemplateKey)
        End Function

        Public Function TemplateDefaultPage(ByVal sTemplateKey As String) As Integer
            Return s_TemplateDefaultPages(sTemplateKey)
        End Function
    End Class

End Namespace

Namespace FENDEVEXSeriesLayouts

    ' Series layout templates with their default page.
    Public Class FENDEVEXSeriesLayoutManager

        Private Shared ReadOnly s_TemplateDefaultPages As New Dictionary(Of String, Integer)

        Public Shared Sub AddTemplate(ByVal sTemplateKey As String, ByVal iDefaultPage As Integer)
            s_TemplateDefaultPages(sTemplateKey) = iDefaultPage
        End Sub

        Public Function TemplateDefaultPage(ByVal sTemplateKey As String) As Integer
            Return s_TemplateDefaultPages(sTemplateKey)
        End Function
    End Class

End Namespace
