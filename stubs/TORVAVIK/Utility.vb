' Stand-in for TORVAVIK.Common.Utility (UtilDate, UtilString, UtilNumber): conversions of values
' read from the database or the screen, and SQL literals that the OleDbClient stand-in reads back.
Imports System.Globalization
Imports TORVAVIK.OleDb

Namespace TORVAVIK.Common.Utility

    ''' <summary>Which part of a date a SQL literal keeps.</summary>
    Public Enum SqlDateMember
        Normal = 0
        [Date]
        DateOnly
        Minute
        [End]
        DateMax
    End Enum

    Public Enum SqlStringMember
        Normal = 0
    End Enum

    Public Enum DateToStringMember
        SlashYMD = 0
    End Enum

    Public NotInheritable Class UtilDate

        Private Shared ReadOnly P_strFormats() As String = {"yyyy/MM/dd HH:mm:ss", "yyyy/MM/dd HH:mm", "yyyy/MM/dd",
            "yyyy/M/d H:mm:ss", "yyyy/M/d H:mm", "yyyy/M/d", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "HH:mm", "H:mm", "HH:mm:ss"}

        Private Sub New()
        End Sub

        ''' <summary>A date from a Date, or from text such as "2026/12/15", "2026/12/15 09:00" or "09:00"
        ''' (today). Text after a line break is left out, so a header "12/15" + line break + "(火)" reads
        ''' as the date. Anything else gives Date.MinValue.</summary>
        Public Shared Function ToDate(ByVal objValue As Object) As Date
            Dim dtValue As Date
            If P_fncTryDate(objValue, dtValue) Then Return dtValue
            Return Date.MinValue
        End Function

        Public Shared Function IsDate(ByVal objValue As Object) As Boolean
            Dim dtValue As Date
            Return P_fncTryDate(objValue, dtValue)
        End Function

        Public Shared Shadows Function ToString(ByVal dtValue As Date, ByVal enmMember As DateToStringMember) As String
            Return dtValue.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>A quoted date literal in the one text form the database keeps.</summary>
        Public Shared Function ToSql(ByVal dtValue As Date, Optional ByVal enmMember As SqlDateMember = SqlDateMember.Normal) As String
            Select Case enmMember
                Case SqlDateMember.Date, SqlDateMember.DateOnly
                    dtValue = dtValue.Date
                Case SqlDateMember.Minute
                    dtValue = dtValue.Date.AddMinutes(Math.Floor(dtValue.TimeOfDay.TotalMinutes))
                Case SqlDateMember.End, SqlDateMember.DateMax
                    dtValue = dtValue.Date.AddDays(1).AddSeconds(-1)
            End Select
            Return "'" & OleDbClient.ToDbText(dtValue) & "'"
        End Function

        Private Shared Function P_fncTryDate(ByVal objValue As Object, ByRef dtValue As Date) As Boolean
            If objValue Is Nothing OrElse TypeOf objValue Is DBNull Then Return False
            If TypeOf objValue Is Date Then
                dtValue = CDate(objValue)
                Return True
            End If
            Dim strValue As String = objValue.ToString.Split(New Char() {ControlChars.Cr, ControlChars.Lf})(0).Trim
            If strValue = "" Then Return False
            If Date.TryParseExact(strValue, P_strFormats, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, dtValue) Then
                If dtValue.Year = 1 Then dtValue = Date.Today.Add(dtValue.TimeOfDay)
                Return True
            End If
            Return Date.TryParse(strValue, dtValue)
        End Function
    End Class

    Public NotInheritable Class UtilString

        Private Sub New()
        End Sub

        ''' <summary>A quoted text literal; quotes inside are doubled.</summary>
        Public Shared Function ToSql(ByVal strValue As String, Optional ByVal enmMember As SqlStringMember = SqlStringMember.Normal) As String
            Return "'" & If(strValue, "").Replace("'", "''") & "'"
        End Function
    End Class

    Public NotInheritable Class UtilNumber

        Private Sub New()
        End Sub

        ''' <summary>The whole number in a value; empty, null or non-numeric values give 0.</summary>
        Public Shared Function ToInt(ByVal objValue As Object) As Integer
            Return CInt(ToLong(objValue))
        End Function

        Public Shared Function ToLong(ByVal objValue As Object) As Long
            If objValue Is Nothing OrElse TypeOf objValue Is DBNull Then Return 0
            Dim dblValue As Double
            If Double.TryParse(objValue.ToString, NumberStyles.Any, CultureInfo.InvariantCulture, dblValue) Then Return CLng(Math.Truncate(dblValue))
            Return 0
        End Function
    End Class

End Namespace
