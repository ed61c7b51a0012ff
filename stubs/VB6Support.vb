' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.Support, the VB6 compatibility library,
' which this machine does not have. Only GetItemString, which DalsaLio calls.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ' The text of a list item, "" for an index outside the list.
        Public Function GetItemString(ByVal LB As ListBox, ByVal Index As Integer) As String
            If Index < 0 OrElse Index >= LB.Items.Count Then Return ""
            Return LB.GetItemText(LB.Items(Index))
        End Function

    End Module

End Namespace
