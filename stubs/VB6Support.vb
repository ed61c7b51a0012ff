' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.Support, the VB6 compatibility library,
' which this machine does not have. Only GetItemString, which DalsaLio calls.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ' The text of a list item; an index outside the list throws.
        Public Function GetItemString(ByVal LB As ListBox, ByVal Index As Integer) As String
            Return LB.GetItemText(LB.Items(Index))
        End Function

    End Module

End Namespace
