' Stand-in for GrapeCity ElTabelle's cell editors: each says how a cell shows and takes its value.
Imports System.Globalization

Namespace GrapeCity.Win.ElTabelle.Editors

    Public Enum HighlightText
        None = 0
        All
    End Enum

    Public Enum Visibility
        NotShown = 0
        Auto
        Always
    End Enum

    Public Enum TargetMember
        Value = 0
        Text
    End Enum

    Public Enum EllipsisMode
        None = 0
        EllipsisEnd
    End Enum

    Public Enum ImageDisplayMode
        Original = 0
        Stretch
    End Enum

    ''' <summary>The editor of a cell, row or column: shows a value as text and reads typed text back.</summary>
    Public Class GridEditor
        Implements IDisposable

        Public Property HighlightText As HighlightText

        ''' <summary>Whether a user may type into the cell.</summary>
        Friend Overridable ReadOnly Property AllowsInput As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overridable Function Clone() As Object
            Return Me.MemberwiseClone()
        End Function

        ''' <summary>The text the cell shows for a value.</summary>
        Friend Overridable Function FormatValue(ByVal objValue As Object) As String
            If objValue Is Nothing OrElse TypeOf objValue Is DBNull Then Return String.Empty
            Return objValue.ToString
        End Function

        ''' <summary>The value for a value or typed text; False when the text is not a valid value.</summary>
        Friend Overridable Function ParseValue(ByVal objValue As Object, ByRef objResult As Object) As Boolean
            If objValue Is Nothing OrElse TypeOf objValue Is DBNull OrElse objValue.ToString = String.Empty Then
                objResult = Nothing
            Else
                objResult = objValue
            End If
            Return True
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class TextEditor
        Inherits GridEditor
        Public Property MaxLength As Integer
        Public Property WordWrap As Boolean
        Public Property MultiLine As Boolean
        Public Property Ellipsis As EllipsisMode
        Public Property ImeMode As System.Windows.Forms.ImeMode
    End Class

    Public Class LabelEditor
        Inherits GridEditor
        Public Property WordWrap As Boolean
        Public Property UseAmpersand As Boolean
        Friend Overrides ReadOnly Property AllowsInput As Boolean
            Get
                Return False
            End Get
        End Property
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

    ''' <summary>Dates and times; text such as "09:00" or "2026/12/15 09:00" is read as a date.</summary>
    Public Class DateEditor
        Inherits GridEditor
        Public Property Format As DateFormat = New DateFormat("yyyy/MM/dd", "", "")
        Public Property DisplayFormat As DateDisplayFormat

        Friend Overrides Function FormatValue(ByVal objValue As Object) As String
            If Not TypeOf objValue Is Date Then Return MyBase.FormatValue(objValue)
            Dim objFormat As DateFormat = If(DisplayFormat, Format)
            Return CDate(objValue).ToString(objFormat.Pattern, CultureInfo.InvariantCulture)
        End Function

        Friend Overrides Function ParseValue(ByVal objValue As Object, ByRef objResult As Object) As Boolean
            If Not MyBase.ParseValue(objValue, objResult) OrElse objResult Is Nothing Then Return True
            If Not TORVAVIK.Common.Utility.UtilDate.IsDate(objValue) Then Return False
            objResult = TORVAVIK.Common.Utility.UtilDate.ToDate(objValue)
            Return True
        End Function
    End Class

    Public Class NumberFormat
        Friend ReadOnly Pattern As String
        Public Sub New(ByVal strPattern As String, ByVal strPositivePrefix As String, ByVal strPositiveSuffix As String,
                       ByVal strNegativePrefix As String, ByVal strNegativeSuffix As String,
                       ByVal strZeroPrefix As String, ByVal strZeroSuffix As String)
            Pattern = strPattern
        End Sub
    End Class

    ''' <summary>Numbers between MinValue and MaxValue.</summary>
    Public Class NumberEditor
        Inherits GridEditor
        Public Property MaxValue As Decimal = Decimal.MaxValue
        Public Property MinValue As Decimal = Decimal.MinValue
        Public Property Format As NumberFormat
        Public Property DisplayFormat As NumberFormat

        Friend Overrides Function FormatValue(ByVal objValue As Object) As String
            Dim objFormat As NumberFormat = If(DisplayFormat, Format)
            If objFormat Is Nothing OrElse Not TypeOf objValue Is Decimal Then Return MyBase.FormatValue(objValue)
            Return CDec(objValue).ToString(objFormat.Pattern, CultureInfo.InvariantCulture).Trim
        End Function

        Friend Overrides Function ParseValue(ByVal objValue As Object, ByRef objResult As Object) As Boolean
            If Not MyBase.ParseValue(objValue, objResult) OrElse objResult Is Nothing Then Return True
            Dim decValue As Decimal
            If Not Decimal.TryParse(objValue.ToString, NumberStyles.Number, CultureInfo.InvariantCulture, decValue) Then Return False
            If decValue < MinValue OrElse decValue > MaxValue Then Return False
            objResult = decValue
            Return True
        End Function
    End Class

    ''' <summary>An item of a combo list: the text shown and the value kept.</summary>
    Public Class ComboItem
        Public ReadOnly Property Text As String
        Public ReadOnly Property Value As Object
        Public Sub New(ByVal strText As String, ByVal objValue As Object)
            Text = strText
            Value = objValue
        End Sub
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class ComboItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of ComboItem)
        Public Overloads Sub Add(ByVal strText As String)
            Add(New ComboItem(strText, strText))
        End Sub
    End Class

    ''' <summary>A drop-down list; the cell keeps the chosen item's value and shows its text.</summary>
    Public Class SuperiorComboEditor
        Inherits GridEditor
        Public Property Items As New ComboItemCollection
        Public Property Editable As Boolean = True
        Public Property ShowDropDown As Visibility

        Public Overrides Function Clone() As Object
            Dim objClone As SuperiorComboEditor = CType(MyBase.Clone(), SuperiorComboEditor)
            objClone.Items = New ComboItemCollection
            For Each objItem As ComboItem In Items
                objClone.Items.Add(objItem)
            Next
            Return objClone
        End Function

        Friend Function FindByValue(ByVal objValue As Object) As ComboItem
            If objValue Is Nothing Then Return Nothing
            For Each objItem As ComboItem In Items
                If objItem.Value IsNot Nothing AndAlso objItem.Value.ToString = objValue.ToString Then Return objItem
            Next
            Return Nothing
        End Function

        Friend Function FindByText(ByVal strText As String) As ComboItem
            For Each objItem As ComboItem In Items
                If objItem.Text = strText Then Return objItem
            Next
            Return Nothing
        End Function

        Friend Overrides Function FormatValue(ByVal objValue As Object) As String
            Dim objItem As ComboItem = FindByValue(objValue)
            If objItem IsNot Nothing Then Return objItem.Text
            Return MyBase.FormatValue(objValue)
        End Function
    End Class

    ''' <summary>Shows an image in the cell.</summary>
    Public Class ImageEditor
        Inherits GridEditor
        Public Property DisplayMode As ImageDisplayMode
        Public Property MaintainScale As Boolean
        Public Property Image As System.Drawing.Image
        Friend Overrides ReadOnly Property AllowsInput As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

End Namespace
