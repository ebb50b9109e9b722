' Stand-in for TORVAVIK.OleDb.OleDbClient, the Access (OLE DB) client that cannot be had here.
' It keeps the database file on SQLite (Mono.Data.Sqlite) and gives the Access SQL forms that the
' program writes (NOW(), one-argument ISNULL, FORMAT, & joining text) their Access meaning.
Imports System.Data.Common
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

Namespace TORVAVIK.OleDb

    Public Class OleDbClient
        Implements IDisposable

        Private ReadOnly P_objConnection As SqliteConnection
        Private P_objTransaction As SqliteTransaction

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(AccessNow))
            SqliteFunction.RegisterFunction(GetType(AccessIsNull))
            SqliteFunction.RegisterFunction(GetType(AccessFormat))
        End Sub

        ''' <summary>Opens the database file; a missing file is not created and leaves IsConnect False.</summary>
        ''' <param name="strDataSource">File name, relative to the program's folder unless rooted.</param>
        ''' <param name="strPassword">The Access password; SQLite here keeps the file unencrypted.</param>
        Public Sub New(ByVal strDataSource As String, ByVal strPassword As String)
            Dim strPath As String = strDataSource
            If Not IO.Path.IsPathRooted(strPath) Then strPath = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strPath)
            P_objConnection = New SqliteConnection("Data Source=" & strPath & ";FailIfMissing=True")
            Try
                P_objConnection.Open()
            Catch ex As SqliteException
            End Try
        End Sub

        Public ReadOnly Property IsConnect() As Boolean
            Get
                Return P_objConnection.State = ConnectionState.Open
            End Get
        End Property

        ''' <summary>The current date and time.</summary>
        Public ReadOnly Property Sysdate() As Date
            Get
                Return Date.Now
            End Get
        End Property

        Public Function ExecuteReader(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DbDataReader
            Return P_fncCommand(strSql, objValues).ExecuteReader()
        End Function

        Public Function ExecuteNonQuery(ByVal strSql As String, ByVal ParamArray objValues() As Object) As Integer
            Using objCommand As SqliteCommand = P_fncCommand(strSql, objValues)
                Return objCommand.ExecuteNonQuery()
            End Using
        End Function

        Public Sub BeginTransaction()
            P_objTransaction = P_objConnection.BeginTransaction()
        End Sub

        Public Sub Commit()
            If P_objTransaction Is Nothing Then Exit Sub
            P_objTransaction.Commit()
            P_objTransaction = Nothing
        End Sub

        Public Sub Rollback()
            If P_objTransaction Is Nothing Then Exit Sub
            P_objTransaction.Rollback()
            P_objTransaction = Nothing
        End Sub

        Public Sub Close()
            P_objConnection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            P_objConnection.Dispose()
        End Sub

        ''' <summary>Values are bound in order to @p0, @p1, ...; dates as the text that ToSql writes.</summary>
        Private Function P_fncCommand(ByVal strSql As String, ByVal objValues() As Object) As SqliteCommand
            Dim objCommand As New SqliteCommand(ToSqlite(strSql), P_objConnection, P_objTransaction)
            For i As Integer = 0 To objValues.Length - 1
                Dim objValue As Object = objValues(i)
                If TypeOf objValue Is Date Then objValue = ToDbText(CDate(objValue))
                objCommand.Parameters.AddWithValue("@p" & i, If(objValue, DBNull.Value))
            Next
            Return objCommand
        End Function

        ''' <summary>The one text form of every date value: the time is left out at midnight.</summary>
        Friend Shared Function ToDbText(ByVal dtValue As Date) As String
            If dtValue.TimeOfDay = TimeSpan.Zero Then Return dtValue.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
            Return dtValue.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Access SQL to SQLite: &amp; outside quotes joins text, and ISNULL( is the one-argument test.</summary>
        Friend Shared Function ToSqlite(ByVal strSql As String) As String
            Dim sb As New StringBuilder
            Dim chQuote As Char = Nothing
            Dim i As Integer = 0
            While i < strSql.Length
                Dim ch As Char = strSql(i)
                If chQuote <> Nothing Then
                    If ch = chQuote Then chQuote = Nothing
                    sb.Append(ch)
                ElseIf ch = "'"c OrElse ch = """"c Then
                    chQuote = ch
                    sb.Append(ch)
                ElseIf ch = "&"c Then
                    ' Access's & treats a Null side as empty text, but SQLite's || gives NULL when
                    ' either side is NULL, so here a joined expression with any Null part comes
                    ' back NULL.
                    sb.Append("||")
                ElseIf String.Compare(strSql, i, "ISNULL", 0, 6, StringComparison.OrdinalIgnoreCase) = 0 _
                        AndAlso (i = 0 OrElse Not (Char.IsLetterOrDigit(strSql(i - 1)) OrElse strSql(i - 1) = "_"c)) _
                        AndAlso strSql.Substring(i + 6).TrimStart().StartsWith("(") Then
                    sb.Append("ACCESS_ISNULL")
                    i += 5
                Else
                    sb.Append(ch)
                End If
                i += 1
            End While
            Return sb.ToString
        End Function

        <SqliteFunction(Name:="NOW", Arguments:=0, FuncType:=FunctionType.Scalar)>
        Private Class AccessNow
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                ' Access's NOW() gives a Date/Time value; here it is text in the ToDbText form, so
                ' any comparison with it is a text comparison.
                Return ToDbText(Date.Now)
            End Function
        End Class

        <SqliteFunction(Name:="ACCESS_ISNULL", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class AccessIsNull
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                ' Access gives True for a Null here, and its SQL holds True as -1; this stub
                ' returns 1, so a test such as ISNULL(x) = -1 is never met.
                Return If(args(0) Is Nothing OrElse TypeOf args(0) Is DBNull, 1, 0)
            End Function
        End Class

        ''' <summary>FORMAT(value, 'YYYY/MM/DD HH:MM') on a date: MM after HH is minutes, as in Access.</summary>
        <SqliteFunction(Name:="FORMAT", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Private Class AccessFormat
            Inherits SqliteFunction
            Public Overrides Function Invoke(ByVal args() As Object) As Object
                If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
                If Not TORVAVIK.Common.Utility.UtilDate.IsDate(args(0)) Then Return args(0).ToString
                Dim strFormat As String = args(1).ToString.ToUpperInvariant
                Dim sb As New StringBuilder
                Dim blnHour As Boolean = False
                Dim i As Integer = 0
                While i < strFormat.Length
                    Dim intLen As Integer = 1
                    While i + intLen < strFormat.Length AndAlso strFormat(i + intLen) = strFormat(i)
                        intLen += 1
                    End While
                    Dim strPart As String = strFormat.Substring(i, intLen)
                    Select Case strFormat(i)
                        Case "Y"c : sb.Append(New String("y"c, intLen))
                        Case "D"c : sb.Append(New String("d"c, intLen))
                        Case "H"c : sb.Append(New String("H"c, intLen)) : blnHour = True
                        Case "N"c : sb.Append(New String("m"c, intLen))
                        Case "S"c : sb.Append(New String("s"c, intLen))
                        Case "M"c : sb.Append(New String(If(blnHour, "m"c, "M"c), intLen))
                        Case Else : sb.Append("'" & strPart & "'")
                    End Select
                    i += intLen
                End While
                Return TORVAVIK.Common.Utility.UtilDate.ToDate(args(0)).ToString(sb.ToString, CultureInfo.InvariantCulture)
            End Function
        End Class

    End Class

End Namespace
