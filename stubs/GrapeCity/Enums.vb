' Stand-in for GrapeCity ElTabelle's enumerations that the program names.
Namespace GrapeCity.Win.ElTabelle

    Public Enum IconType
        None = 0
        Info
        Warning
        [Error]
    End Enum

End Namespace
