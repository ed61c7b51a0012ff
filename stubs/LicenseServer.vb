' Stand-in for the maker's licence server. It always refuses: level 0, and not free.
Public Module LicenseServer

    Public Function LicenseLevel(ByRef bIsFree As Boolean) As Integer
        bIsFree = False
        Return 0
    End Function

End Module
