' Stand-in for GrapeCity ElTabelle's sheet parts: cells, rows, columns and headers.
Imports System.Drawing
Imports GrapeCity.Win.ElTabelle.Editors

Namespace GrapeCity.Win.ElTabelle

    Public Class Cell
        Private ReadOnly P_objSheet As Sheet
        Private ReadOnly P_objRow As Row
        Private ReadOnly P_intColumn As Integer
        Private P_objValue As Object
        Private P_objBackColor As Color = Color.Empty
        Private P_objForeColor As Color = Color.Empty
        Private P_objEditor As GridEditor
        Private P_objFont As Font
        Private P_enmAlignHorizontal As AlignHorizontal
        Private P_enmAlignVertical As AlignVertical
        ''' <summary>The colours set on the cell itself; Empty when it takes them from its row or column.</summary>
        Friend ReadOnly Property OwnBackColor As Color
            Get
                Return P_objBackColor
            End Get
        End Property

        Friend ReadOnly Property OwnForeColor As Color
            Get
                Return P_objForeColor
            End Get
        End Property

        ''' <summary>Left, top, right and bottom lines.</summary>
        Friend ReadOnly BorderLines(3) As BorderLine

        Friend Sub New(ByVal objSheet As Sheet, ByVal objRow As Row, ByVal intColumn As Integer)
            P_objSheet = objSheet
            P_objRow = objRow
            P_intColumn = intColumn
        End Sub

        Public ReadOnly Property Position As Position
            Get
                Return New Position(P_intColumn, P_objRow.Index)
            End Get
        End Property

        ''' <summary>The editor in force: the cell's, else the row's, else the column's.</summary>
        Friend ReadOnly Property EffectiveEditor As GridEditor
            Get
                If P_objEditor IsNot Nothing Then Return P_objEditor
                If P_objRow.Editor IsNot Nothing Then Return P_objRow.Editor
                If P_objSheet.Columns(P_intColumn).Editor IsNot Nothing Then Return P_objSheet.Columns(P_intColumn).Editor
                Return Sheet.DefaultEditor
            End Get
        End Property

        Public Property Value As Object
            Get
                Return P_objValue
            End Get
            Set(ByVal objValue As Object)
                Dim strBefore As String = Text
                Dim objResult As Object = Nothing
                If EffectiveEditor.ParseValue(objValue, objResult) Then P_objValue = objResult Else P_objValue = objValue
                P_objSheet.CellChanged(Me, strBefore)
            End Set
        End Property

        ''' <summary>The value as the editor shows it; set, it is read as typed text.</summary>
        Public Property Text As String
            Get
                Return EffectiveEditor.FormatValue(P_objValue)
            End Get
            Set(ByVal strText As String)
                Dim objCombo As SuperiorComboEditor = TryCast(EffectiveEditor, SuperiorComboEditor)
                Dim objItem As ComboItem = If(objCombo Is Nothing, Nothing, objCombo.FindByText(strText))
                If objItem IsNot Nothing Then
                    Dim strBefore As String = Text
                    P_objValue = If(String.IsNullOrEmpty(objItem.Text), Nothing, objItem.Value)
                    P_objSheet.CellChanged(Me, strBefore)
                Else
                    Value = strText
                End If
            End Set
        End Property

        ''' <summary>The colour the cell shows: its own, else its row's, else its column's, else the sheet's.</summary>
        Public Property BackColor As Color
            Get
                If Not P_objBackColor.IsEmpty Then Return P_objBackColor
                If Not P_objRow.BackColor.IsEmpty Then Return P_objRow.BackColor
                If Not P_objSheet.Columns(P_intColumn).BackColor.IsEmpty Then Return P_objSheet.Columns(P_intColumn).BackColor
                Return P_objSheet.BackColor
            End Get
            Set(ByVal objColor As Color)
                P_objBackColor = objColor
                P_objSheet.RefreshView()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                If Not P_objForeColor.IsEmpty Then Return P_objForeColor
                If Not P_objRow.ForeColor.IsEmpty Then Return P_objRow.ForeColor
                If Not P_objSheet.Columns(P_intColumn).ForeColor.IsEmpty Then Return P_objSheet.Columns(P_intColumn).ForeColor
                Return P_objSheet.ForeColor
            End Get
            Set(ByVal objColor As Color)
                P_objForeColor = objColor
                P_objSheet.RefreshView()
            End Set
        End Property

        Public Property Editor As GridEditor
            Get
                Return P_objEditor
            End Get
            Set(ByVal objEditor As GridEditor)
                P_objEditor = objEditor
                P_objSheet.RefreshView()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return P_objFont
            End Get
            Set(ByVal objFont As Font)
                P_objFont = objFont
                P_objSheet.RefreshView()
            End Set
        End Property

        Public Property AlignHorizontal As AlignHorizontal
            Get
                Return P_enmAlignHorizontal
            End Get
            Set(ByVal enmAlign As AlignHorizontal)
                P_enmAlignHorizontal = enmAlign
                P_objSheet.RefreshView()
            End Set
        End Property

        Public Property AlignVertical As AlignVertical
            Get
                Return P_enmAlignVertical
            End Get
            Set(ByVal enmAlign As AlignVertical)
                P_enmAlignVertical = enmAlign
                P_objSheet.RefreshView()
            End Set
        End Property

        Public Property Tag As Object
    End Class

    Public Class Row
        Private ReadOnly P_objSheet As Sheet
        Friend ReadOnly Cells As New List(Of Cell)
        Friend Index As Integer
        Private P_intHeight As Integer = -1

        Friend Sub New(ByVal objSheet As Sheet)
            P_objSheet = objSheet
        End Sub

        Public Property Height As Integer
            Get
                Return If(P_intHeight < 0, P_objSheet.DefaultRowHeight, P_intHeight)
            End Get
            Set(ByVal intHeight As Integer)
                P_intHeight = intHeight
                P_objSheet.RefreshView()
            End Set
        End Property

        ''' <summary>The height that shows the tallest cell text of the row; 0 when the row is empty.</summary>
        Public ReadOnly Property MaxContentHeight As Integer
            Get
                Return P_objSheet.ContentHeight(Me)
            End Get
        End Property

        Public Property Tag As Object
        Public Property Editor As GridEditor
        Public Property AlignHorizontal As AlignHorizontal
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property DisabledBackColor As Color = Color.Empty
        Public Property DisabledForeColor As Color = Color.Empty
    End Class

    Public Class Column
        Private ReadOnly P_objSheet As Sheet
        Private P_intWidth As Integer = 64
        Private P_blnHidden As Boolean

        Friend Sub New(ByVal objSheet As Sheet)
            P_objSheet = objSheet
        End Sub

        Public Property Width As Integer
            Get
                Return P_intWidth
            End Get
            Set(ByVal intWidth As Integer)
                P_intWidth = intWidth
                P_objSheet.RefreshView()
            End Set
        End Property

        Public Property Hidden As Boolean
            Get
                Return P_blnHidden
            End Get
            Set(ByVal blnHidden As Boolean)
                P_blnHidden = blnHidden
                P_objSheet.RefreshView()
            End Set
        End Property

        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property DisabledBackColor As Color = Color.Empty
        Public Property Editor As GridEditor
        Public Property ImeMode As System.Windows.Forms.ImeMode
        Public Property AlignHorizontal As AlignHorizontal
        Public Property Tag As Object
        Public Property Enabled As Boolean = True
        Public Property AllowResize As Boolean = True
    End Class

    Public Class ColumnCollection
        Private ReadOnly P_objSheet As Sheet
        Friend ReadOnly List As New List(Of Column)

        Friend Sub New(ByVal objSheet As Sheet)
            P_objSheet = objSheet
        End Sub

        Default Public ReadOnly Property Item(ByVal intColumn As Integer) As Column
            Get
                Return List(intColumn)
            End Get
        End Property

        Public Sub SetAllColumnsWidth(ByVal intWidth As Integer)
            For Each objColumn As Column In List
                objColumn.Width = intWidth
            Next
        End Sub
    End Class

    Public Class RowCollection
        Private ReadOnly P_objSheet As Sheet

        Friend Sub New(ByVal objSheet As Sheet)
            P_objSheet = objSheet
        End Sub

        Default Public ReadOnly Property Item(ByVal intRow As Integer) As Row
            Get
                Return P_objSheet.RowList(intRow)
            End Get
        End Property
    End Class

    Public Class HeaderCell
        Public Property Value As Object
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
    End Class

    Public Class HeaderRow
        Public Property Height As Integer = 20
    End Class

    Public Class ColumnHeaderCollection
        Private ReadOnly P_objSheet As Sheet
        Friend ReadOnly HeaderCells As New Dictionary(Of Integer, HeaderCell)
        Friend ReadOnly Merges As New List(Of Range)
        Friend ReadOnly HeaderRow As New HeaderRow

        Friend Sub New(ByVal objSheet As Sheet)
            P_objSheet = objSheet
        End Sub

        Default Public ReadOnly Property Item(ByVal intColumn As Integer, Optional ByVal intRow As Integer = 0) As HeaderCell
            Get
                If Not HeaderCells.ContainsKey(intColumn) Then HeaderCells(intColumn) = New HeaderCell
                P_objSheet.RefreshView()
                Return HeaderCells(intColumn)
            End Get
        End Property

        Public Function GetRow(ByVal intRow As Integer) As HeaderRow
            Return HeaderRow
        End Function

        Public Function GetColumn(ByVal intColumn As Integer) As Column
            Return P_objSheet.Columns(intColumn)
        End Function

        Public Function Merge(ByVal objRange As Range) As Boolean
            Merges.RemoveAll(Function(r) r.Intersects(objRange))
            Merges.Add(objRange)
            P_objSheet.RefreshView()
            Return True
        End Function

        Public Property Visible As Boolean = True
        Public Property Font As Font
        Public Property AllowResize As Boolean
        Public Property WordWrap As WordWrapMode
        Public Property Style As HeaderStyle
        Public Property HighLight As Boolean
    End Class

    Public Class RowHeaderSettings
        Public Event HeaderDoubleClick As ClickEventHandler

        Friend Sub RaiseHeaderDoubleClick(ByVal objSheet As Sheet, ByVal intRow As Integer)
            RaiseEvent HeaderDoubleClick(objSheet, New ClickEventArgs(-1, intRow))
        End Sub

        Public Property Visible As Boolean = True
        Public Property HighLight As Boolean
        Public Property Font As Font
        Public Property AllowResize As Boolean
    End Class

    Public Class ShortCutCollection
        Friend ReadOnly Actions As New Dictionary(Of System.Windows.Forms.Keys, Integer())
        Public Sub Add(ByVal enmKey As System.Windows.Forms.Keys, ByVal intActions() As Integer)
            Actions(enmKey) = intActions
        End Sub
    End Class

End Namespace
