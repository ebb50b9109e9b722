' Stand-in for GrapeCity InputMan's types that the input controls and the screens name.
Imports System.Globalization

Namespace GrapeCity.Win.Input

    Public Enum HighlightText
        None = 0
        All
        Whole
    End Enum

    Public Enum AlignHorizontal
        None = 0
        Left
        Center
        Right
    End Enum

    Public Enum AlignVertical
        Top = 0
        Middle
        Center
        Bottom
    End Enum

    Public Enum ButtonPosition
        Left = 0
        Right
    End Enum

    Public Enum Visibility
        NotShown = 0
        Shown
    End Enum

    Public Enum TargetMember
        Value = 0
        Text
    End Enum

    Public Class DropDown
        ''' <summary>
        ''' All four arguments are dropped in this stub, so the button side, automatic drop-down,
        ''' visibility and flat style have no effect here, whereas InputMan's DropDown carries these
        ''' settings to the control it is attached to.
        ''' </summary>
        Public Sub New(ByVal enmPosition As ButtonPosition, ByVal blnAutoDropDown As Boolean, ByVal enmVisible As Visibility,
                       ByVal enmFlatStyle As System.Windows.Forms.FlatStyle)
        End Sub
    End Class

    Public Class DateFormat
        Friend ReadOnly Pattern As String
        Public Sub New(ByVal strPattern As String, ByVal strEra As String, ByVal strOther As String)
            Pattern = strPattern
        End Sub
    End Class

    Public Class DateDisplayFormat
        Inherits DateFormat
        Public Sub New(ByVal strPattern As String, ByVal strEra As String, ByVal strOther As String)
            MyBase.New(strPattern, strEra, strOther)
        End Sub
    End Class

    ''' <summary>The value of a date box: a date that converts to and from Date, and from text such as "09:00".</summary>
    Public Class DateTimeEx
        Private ReadOnly P_dtValue As Date

        Public Sub New(ByVal dtValue As Date)
            P_dtValue = dtValue
        End Sub

        Public ReadOnly Property BaseDate As Date
            Get
                Return P_dtValue
            End Get
        End Property

        Public ReadOnly Property [Date] As Date
            Get
                Return P_dtValue.Date
            End Get
        End Property

        Public ReadOnly Property Year As Integer
            Get
                Return P_dtValue.Year
            End Get
        End Property

        Public ReadOnly Property Month As Integer
            Get
                Return P_dtValue.Month
            End Get
        End Property

        Public ReadOnly Property Day As Integer
            Get
                Return P_dtValue.Day
            End Get
        End Property

        Public Function AddDays(ByVal dblDays As Double) As DateTimeEx
            Return New DateTimeEx(P_dtValue.AddDays(dblDays))
        End Function

        Public Function AddMonths(ByVal intMonths As Integer) As DateTimeEx
            Return New DateTimeEx(P_dtValue.AddMonths(intMonths))
        End Function

        Public Overloads Function ToString(ByVal strFormat As String) As String
            Return P_dtValue.ToString(strFormat, CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function ToString() As String
            Return P_dtValue.ToString()
        End Function

        Public Shared Function ParseExact(ByVal strValue As String, ByVal strFormat As String, ByVal objProvider As IFormatProvider) As DateTimeEx
            Return New DateTimeEx(Date.ParseExact(strValue, strFormat, CultureInfo.InvariantCulture))
        End Function

        Public Shared Widening Operator CType(ByVal dtValue As Date) As DateTimeEx
            Return New DateTimeEx(dtValue)
        End Operator

        ''' <summary>An empty box (Nothing) reads as Date.MinValue.</summary>
        Public Shared Widening Operator CType(ByVal objValue As DateTimeEx) As Date
            If objValue Is Nothing Then Return Date.MinValue
            Return objValue.P_dtValue
        End Operator

        ''' <summary>Text such as "2026/12/15" or "09:00"; empty or unreadable text is no value.</summary>
        Public Shared Narrowing Operator CType(ByVal strValue As String) As DateTimeEx
            If Not TORVAVIK.Common.Utility.UtilDate.IsDate(strValue) Then Return Nothing
            Return New DateTimeEx(TORVAVIK.Common.Utility.UtilDate.ToDate(strValue))
        End Operator
    End Class

    ''' <summary>A balloon placed on the form by the designer; the screens show none through it.</summary>
    Public Class BalloonTip
        Inherits System.ComponentModel.Component
    End Class

End Namespace
