' Stand-ins for TORVAVIK.Win.Controls EditEx and DateEx, the library's InputMan text and date boxes,
' on WinForms text boxes.
Imports System.Globalization
Imports GrapeCity.Win.Input

Namespace TORVAVIK.Win.Controls

    ''' <summary>A text box; with AutoPad a typed code is padded on the left with PadString to MaxLength.</summary>
    Public Class EditEx
        Inherits System.Windows.Forms.TextBox
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property AutoPad As Boolean
        Public Property PadString As Char = "0"c
        Public Property LengthAsByte As Boolean
        Public Shadows Property HighlightText As Boolean
        Public Property TextHAlign As AlignHorizontal
        Public Property TextVAlign As AlignVertical
        Public Property DisabledBackColor As System.Drawing.Color
        Public Property DisabledForeColor As System.Drawing.Color

        ''' <summary>The text as a SQL literal.</summary>
        Public Function ToSql() As String
            Return TORVAVIK.Common.Utility.UtilString.ToSql(Me.Text)
        End Function

        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            If AutoPad AndAlso Me.Text <> String.Empty Then Me.Text = Me.Text.PadLeft(Me.MaxLength, PadString)
            MyBase.OnValidating(e)
        End Sub
    End Class

    ''' <summary>A date box: Value is Nothing while it is empty; typed text is read by Format when it is left.</summary>
    Public Class DateEx
        Inherits System.Windows.Forms.TextBox
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private P_objValue As DateTimeEx

        Public Event ValueChanged As EventHandler

        Public Property Format As DateFormat = New DateFormat("yyyy/MM/dd", "", "")
        Public Property DisplayFormat As DateDisplayFormat
        Public Shadows Property HighlightText As HighlightText
        Public Property DropDown As DropDown
        Public Property TextHAlign As AlignHorizontal
        Public Property TextVAlign As AlignVertical
        Public Property DisabledForeColor As System.Drawing.Color

        Public Property Value As DateTimeEx
            Get
                Return P_objValue
            End Get
            Set(ByVal objValue As DateTimeEx)
                P_objValue = objValue
                Dim objFormat As DateFormat = If(DisplayFormat, Format)
                MyBase.Text = If(objValue Is Nothing, String.Empty, objValue.BaseDate.ToString(objFormat.Pattern, CultureInfo.InvariantCulture))
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The date part as a SQL literal.</summary>
        Public Function ToSql() As String
            Return TORVAVIK.Common.Utility.UtilDate.ToSql(CType(Value, Date), TORVAVIK.Common.Utility.SqlDateMember.DateOnly)
        End Function

        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            Dim dtValue As Date
            If Date.TryParseExact(Me.Text.Trim, Format.Pattern, CultureInfo.InvariantCulture, DateTimeStyles.None, dtValue) Then
                Me.Value = New DateTimeEx(dtValue)
            Else
                Me.Value = Me.Text.Trim
            End If
            MyBase.OnValidating(e)
        End Sub
    End Class

End Namespace

Namespace TORVAVIK.Common

    Public Module Extensions
        ''' <summary>A date as a SQL literal.</summary>
        <System.Runtime.CompilerServices.Extension>
        Public Function ToSql(ByVal dtValue As Date) As String
            Return TORVAVIK.Common.Utility.UtilDate.ToSql(dtValue)
        End Function
    End Module

End Namespace

Namespace TORVAVIK.Win.Controls

    ''' <summary>A list box: its items are ComboItems (text shown, value kept).</summary>
    Public Class ComboEx
        Inherits System.Windows.Forms.ComboBox
        Implements System.ComponentModel.ISupportInitialize

        Public Property DescriptionAutoFit As Boolean
        Public Property PromptChar As Char
        Public Property LengthAsByte As Boolean
        Public Property HighlightText As HighlightText
        Public Property TextHAlign As AlignHorizontal
        Public Property TextVAlign As AlignVertical
        Public Property DisabledForeColor As System.Drawing.Color

        Public Shadows ReadOnly Property SelectedItem As GrapeCity.Win.ElTabelle.Editors.ComboItem
            Get
                Return TryCast(MyBase.SelectedItem, GrapeCity.Win.ElTabelle.Editors.ComboItem)
            End Get
        End Property

        ''' <summary>The chosen item's value; set, it chooses the item of that value.</summary>
        Public Property Value As Object
            Get
                Return If(SelectedItem Is Nothing, Nothing, SelectedItem.Value)
            End Get
            Set(ByVal objValue As Object)
                SetSelectedIndex(objValue, TargetMember.Value)
            End Set
        End Property

        ''' <summary>Chooses the item whose value (or text) is objKey; none when no item has it.</summary>
        Public Sub SetSelectedIndex(ByVal objKey As Object, ByVal enmMember As TargetMember)
            Dim strKey As String = If(objKey, "").ToString
            For i As Integer = 0 To Items.Count - 1
                Dim objItem As GrapeCity.Win.ElTabelle.Editors.ComboItem = TryCast(Items(i), GrapeCity.Win.ElTabelle.Editors.ComboItem)
                If objItem Is Nothing Then Continue For
                If If(enmMember = TargetMember.Text, objItem.Text, If(objItem.Value, "").ToString) = strKey Then
                    SelectedIndex = i
                    Exit Sub
                End If
            Next
            SelectedIndex = -1
        End Sub

        ''' <summary>A new chosen item changes the text, as on .NET Framework: Mono raises no TextChanged for a drop-down list.</summary>
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList Then OnTextChanged(EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CheckBoxEx
        Inherits System.Windows.Forms.CheckBox
        Public Property Modified As Boolean
    End Class

    Public Class RadioButtonEx
        Inherits System.Windows.Forms.RadioButton
        Public Property Modified As Boolean
    End Class

End Namespace
