' Stand-in for TORVAVIK.Win.Controls.SheetEx: the library's grid, on the ElTabelle Sheet stand-in.
Namespace TORVAVIK.Win.Controls

    Public Class SheetEx
        Inherits GrapeCity.Win.ElTabelle.Sheet

        ''' <summary>How a sorted column's header is marked.</summary>
        Public Enum SortStrings
            Arrow = 0
            表示文字列
            Display
            [String]
            None
            UpDown
        End Enum

        Public Property SortAscString As String
        Public Property SortDescString As String
        Public Property SortString As SortStrings
    End Class

End Namespace
