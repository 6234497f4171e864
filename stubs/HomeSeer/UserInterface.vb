' Stand-in for the house-state enumeration of the owner's UserInterface program. Unoccupied is the
' Off status code, so a device set to it reads as off (NowNightTime).
Namespace UserInterface
    Public Enum HouseStates
        Unoccupied = 3
    End Enum
End Namespace
