' Stand-in for TORVAVIK.Win.Controls.LabelEx: the library's label, a plain WinForms Label here.
Namespace TORVAVIK.Win.Controls

    Public Class LabelEx
        Inherits System.Windows.Forms.Label
    End Class

End Namespace
