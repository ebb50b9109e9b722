' Stand-in for TORVAVIK.Win.RichTip: a balloon tip shown at a point of a control, on a WinForms ToolTip.
Namespace TORVAVIK.Win

    Public Class RichTip
        Inherits System.Windows.Forms.ToolTip

        Private P_objControl As System.Windows.Forms.Control
        Private P_strTipText As String

        Public Sub New()
            MyBase.New()
            Me.IsBalloon = True
        End Sub

        Public Sub New(ByVal strTitle As String, ByVal strText As String, ByVal enmIcon As GrapeCity.Win.ElTabelle.IconType,
                       ByVal objTitleFont As System.Drawing.Font, ByVal objTextFont As System.Drawing.Font)
            Me.New()
            Me.ToolTipTitle = strTitle
            Me.ToolTipIcon = P_fncIcon(enmIcon)
        End Sub

        ''' <summary>The text of the tip on show; Nothing while it is closed.</summary>
        Public ReadOnly Property TipText() As String
            Get
                Return P_strTipText
            End Get
        End Property

        Public Sub ShowTip(ByVal objControl As System.Windows.Forms.Control, ByVal intX As Integer, ByVal intY As Integer,
                           ByVal strTitle As String, ByVal strText As String, ByVal enmIcon As GrapeCity.Win.ElTabelle.IconType)
            CloseTip()
            Me.ToolTipTitle = strTitle
            Me.ToolTipIcon = P_fncIcon(enmIcon)
            P_objControl = objControl
            P_strTipText = strText
            Me.Show(strText, objControl, intX, intY)
        End Sub

        Public Sub CloseTip()
            If P_objControl IsNot Nothing Then Me.Hide(P_objControl)
            P_objControl = Nothing
            P_strTipText = Nothing
        End Sub

        Private Shared Function P_fncIcon(ByVal enmIcon As GrapeCity.Win.ElTabelle.IconType) As System.Windows.Forms.ToolTipIcon
            Select Case enmIcon
                Case GrapeCity.Win.ElTabelle.IconType.Info : Return System.Windows.Forms.ToolTipIcon.Info
                Case GrapeCity.Win.ElTabelle.IconType.Warning : Return System.Windows.Forms.ToolTipIcon.Warning
                Case GrapeCity.Win.ElTabelle.IconType.Error : Return System.Windows.Forms.ToolTipIcon.Error
            End Select
            Return System.Windows.Forms.ToolTipIcon.None
        End Function
    End Class

End Namespace
