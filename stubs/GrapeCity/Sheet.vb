' Stand-in for GrapeCity ElTabelle's Sheet: a grid that paints headers, cells, colours, borders and
' merged cells, scrolls with frozen rows and columns, edits the active cell with its editor and raises
' the events the screens handle. Its contents go to an .xls file through NPOI.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelle.Editors

Namespace GrapeCity.Win.ElTabelle

    Public Class Sheet
        Inherits Control
        Implements ISupportInitialize

        Friend Shared ReadOnly DefaultEditor As New TextEditor
        Private Const ROW_HEADER_WIDTH As Integer = 40

        Friend ReadOnly RowList As New List(Of Row)
        Private ReadOnly P_objMerges As New List(Of Range)
        Private ReadOnly P_objVScroll As New VScrollBar
        Private ReadOnly P_objHScroll As New HScrollBar
        Private P_objActive As New Position(0, 0)
        Private P_intTopRow, P_intTopColumn As Integer
        Private P_blnRedraw As Boolean = True
        Private P_objEditPos As Position
        Private P_txtEdit As TextBox
        Private P_cboEdit As ComboBox
        ''' <summary>When a click on the active cell opened its editor: a click on the editor soon after is a double-click.</summary>
        Private P_datEditClick As Date
        ' Layout of the last paint: left/top and width/height; Integer.MinValue for scrolled-out parts.
        Private P_intColX(), P_intColW(), P_intRowY(), P_intRowH() As Integer

        Public Event CellClick As ClickEventHandler
        Public Event CellDoubleClick As ClickEventHandler
        Public Event EnteredCell As EventHandler
        Public Event ValueChanged As ValueChangedEventHandler
        Public Event CellNotify As CellNotifyEventHandler
        Public Event ClippingData As ClippingDataEventHandler
        Public Event Scroll As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or
                     ControlStyles.Selectable Or ControlStyles.ResizeRedraw, True)
            Columns = New ColumnCollection(Me)
            Rows = New RowCollection(Me)
            ColumnHeaders = New ColumnHeaderCollection(Me)
            BackColor = Color.White
            P_objVScroll.Visible = False
            P_objHScroll.Visible = False
            AddHandler P_objVScroll.ValueChanged, Sub() P_subScrollTo(P_objHScroll.Value, P_objVScroll.Value)
            AddHandler P_objHScroll.ValueChanged, Sub() P_subScrollTo(P_objHScroll.Value, P_objVScroll.Value)
            Controls.Add(P_objVScroll)
            Controls.Add(P_objHScroll)
            ' A new sheet starts with 10 columns and 10 rows, as when the designer saved no sheet data.
            MaxColumns = 10
            MaxRows = 10
        End Sub

#Region "Properties"
        Public ReadOnly Property Columns As ColumnCollection
        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property ColumnHeaders As ColumnHeaderCollection
        Public ReadOnly Property RowHeaders As New RowHeaderSettings
        Public ReadOnly Property ShortCuts As New ShortCutCollection
        Public Property Data As SheetData
        ''' <summary>
        ''' Only stored here: assigning a data source fills no rows and makes no columns in this
        ''' stub, whereas the real sheet binds its grid to the data source it is given.
        ''' </summary>
        Public Property DataSource As Object
        Public Property AutoSort As Boolean
        Public Property HighlightEditText As Boolean
        Public Property KeepHighlighted As Boolean
        Public Property HighlightColor As Color
        Public Property DisabledForeColor As Color = Color.Gray
        Public Property DisabledBackColor As Color = SystemColors.Control
        Public Property AutoExtendLastColumn As Boolean
        Public Property AllowClipboard As Boolean
        Public Property ClipMode As DataTransferMode = DataTransferMode.Values
        Public Property EditType As EditType
        Public Property MouseWheelAction As MouseWheelAction = MouseWheelAction.Scroll
        Public Property ViewMode As ViewMode
        Public Property ScrollBars As ScrollBars = ScrollBars.Both
        Public Property AutofitContent As AutofitContent
        Public Property FreezeLine As GridLine
        Public Property FreezeColumns As Integer
        Public Property FreezeRows As Integer

        Default Public ReadOnly Property Item(ByVal intColumn As Integer, ByVal intRow As Integer) As Cell
            Get
                Return RowList(intRow).Cells(intColumn)
            End Get
        End Property

        Public Property MaxRows As Integer
            Get
                Return RowList.Count
            End Get
            Set(ByVal intRows As Integer)
                P_fncEndEdit(False)
                While RowList.Count > Math.Max(intRows, 0)
                    RowList.RemoveAt(RowList.Count - 1)
                End While
                ' Removed rows take the top row back to the first row that exists.
                P_subScrollTo(P_intTopColumn, P_intTopRow)
                While RowList.Count < intRows
                    RowList.Add(P_fncNewRow())
                End While
                P_objMerges.RemoveAll(Function(r) r.Row2 >= RowList.Count)
                P_subRenumber()
                RefreshView()
            End Set
        End Property

        Public Property MaxColumns As Integer
            Get
                Return Columns.List.Count
            End Get
            Set(ByVal intColumns As Integer)
                P_fncEndEdit(False)
                While Columns.List.Count > Math.Max(intColumns, 0)
                    Columns.List.RemoveAt(Columns.List.Count - 1)
                    ColumnHeaders.HeaderCells.Remove(Columns.List.Count)
                End While
                While Columns.List.Count < intColumns
                    Columns.List.Add(New Column(Me))
                End While
                For Each objRow As Row In RowList
                    While objRow.Cells.Count > Columns.List.Count
                        objRow.Cells.RemoveAt(objRow.Cells.Count - 1)
                    End While
                    While objRow.Cells.Count < Columns.List.Count
                        objRow.Cells.Add(New Cell(Me, objRow, objRow.Cells.Count))
                    End While
                Next
                P_objMerges.RemoveAll(Function(r) r.Column2 >= Columns.List.Count)
                ColumnHeaders.Merges.RemoveAll(Function(r) r.Column2 >= Columns.List.Count)
                RefreshView()
            End Set
        End Property

        ''' <summary>False stops painting while many cells change; True paints again.</summary>
        Public Property Redraw As Boolean
            Get
                Return P_blnRedraw
            End Get
            Set(ByVal blnRedraw As Boolean)
                P_blnRedraw = blnRedraw
                RefreshView()
            End Set
        End Property

        Public Property ActivePosition As Position
            Get
                Return P_objActive
            End Get
            Set(ByVal objPosition As Position)
                P_fncEndEdit(True)
                P_objActive = New Position(objPosition.Column, objPosition.Row)
                P_subEnsureVisible()
                RefreshView()
                RaiseEvent EnteredCell(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property ActiveCell As Cell
            Get
                If P_objActive.Row < 0 OrElse P_objActive.Row >= MaxRows OrElse P_objActive.Column >= MaxColumns Then Return New Cell(Me, New Row(Me), 0)
                Return Me(P_objActive.Column, P_objActive.Row)
            End Get
        End Property

        Public ReadOnly Property EditState As Boolean
            Get
                Return P_objEditPos IsNot Nothing
            End Get
        End Property

        ''' <summary>The first scrolling column and row on show.</summary>
        Public Property TopLeft As Position
            Get
                Return New Position(P_intTopColumn, P_intTopRow)
            End Get
            Set(ByVal objPosition As Position)
                P_subScrollTo(objPosition.Column, objPosition.Row)
            End Set
        End Property

        ''' <summary>The cells that CellBackColor, CellForeColor and the Cell alignments act on.</summary>
        Public Property CellRange As Range = New Range("*:*")

        Public Property CellBackColor As Color
            Get
                Return P_fncRangeCells(CellRange).Select(Function(c) c.BackColor).FirstOrDefault()
            End Get
            Set(ByVal objColor As Color)
                P_subEachCell(Sub(c) c.BackColor = objColor)
                If CellRange.Style = RangeStyle.Both Then
                    For intCol As Integer = Math.Max(CellRange.Column1, 0) To If(CellRange.Column2 < 0, MaxColumns - 1, CellRange.Column2)
                        ColumnHeaders(intCol).BackColor = objColor
                    Next
                End If
            End Set
        End Property

        Public Property CellForeColor As Color
            Get
                Return P_fncRangeCells(CellRange).Select(Function(c) c.ForeColor).FirstOrDefault()
            End Get
            Set(ByVal objColor As Color)
                P_subEachCell(Sub(c) c.ForeColor = objColor)
            End Set
        End Property

        Public Property CellAlignHorizontal As AlignHorizontal
            Get
                Return P_fncRangeCells(CellRange).Select(Function(c) c.AlignHorizontal).FirstOrDefault()
            End Get
            Set(ByVal enmAlign As AlignHorizontal)
                P_subEachCell(Sub(c) c.AlignHorizontal = enmAlign)
            End Set
        End Property

        Public Property CellAlignVertical As AlignVertical
            Get
                Return P_fncRangeCells(CellRange).Select(Function(c) c.AlignVertical).FirstOrDefault()
            End Get
            Set(ByVal enmAlign As AlignVertical)
                P_subEachCell(Sub(c) c.AlignVertical = enmAlign)
            End Set
        End Property

        ''' <summary>Sets something on every cell of CellRange.</summary>
        Private Sub P_subEachCell(ByVal subSet As Action(Of Cell))
            For Each objCell As Cell In P_fncRangeCells(CellRange)
                subSet(objCell)
            Next
        End Sub

        Friend ReadOnly Property DefaultRowHeight As Integer
            Get
                Return Font.Height + 6
            End Get
        End Property
#End Region

#Region "Methods"
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Joins a block of cells into one; False when it overlaps a block already joined.</summary>
        Public Function Merge(ByVal objRange As Range) As Boolean
            If P_objMerges.Any(Function(r) r.Intersects(objRange)) Then Return False
            If objRange.Column1 <> objRange.Column2 OrElse objRange.Row1 <> objRange.Row2 Then P_objMerges.Add(objRange)
            RefreshView()
            Return True
        End Function

        Public Sub SetBorder(ByVal objRange As Range, ByVal objLine As BorderLine, ByVal enmBorders As Borders)
            Dim objR As Range = P_fncResolve(objRange)
            For Each objCell As Cell In P_fncRangeCells(objR)
                Dim intCol As Integer = objCell.Position.Column, intRow As Integer = objCell.Position.Row
                If (intCol = objR.Column1 AndAlso (enmBorders And Borders.Left) <> 0) OrElse (intCol > objR.Column1 AndAlso (enmBorders And Borders.InsideVertical) <> 0) Then objCell.BorderLines(0) = objLine
                If (intRow = objR.Row1 AndAlso (enmBorders And Borders.Top) <> 0) OrElse (intRow > objR.Row1 AndAlso (enmBorders And Borders.InsideHorizontal) <> 0) Then objCell.BorderLines(1) = objLine
                If (intCol = objR.Column2 AndAlso (enmBorders And Borders.Right) <> 0) OrElse (intCol < objR.Column2 AndAlso (enmBorders And Borders.InsideVertical) <> 0) Then objCell.BorderLines(2) = objLine
                If (intRow = objR.Row2 AndAlso (enmBorders And Borders.Bottom) <> 0) OrElse (intRow < objR.Row2 AndAlso (enmBorders And Borders.InsideHorizontal) <> 0) Then objCell.BorderLines(3) = objLine
            Next
            RefreshView()
        End Sub

        ''' <summary>Copies a block of cells to another place: their values, texts or formats.</summary>
        Public Sub Copy(ByVal objRange As Range, ByVal objTo As Position, ByVal enmMode As DataTransferMode)
            Dim objR As Range = P_fncResolve(objRange)
            Dim objSource As List(Of Cell) = P_fncRangeCells(objR).ToList
            Dim objValues As List(Of Object) = objSource.Select(Function(c) c.Value).ToList
            Dim objTexts As List(Of String) = objSource.Select(Function(c) c.Text).ToList
            For i As Integer = 0 To objSource.Count - 1
                Dim objPos As Position = objSource(i).Position
                Dim intCol As Integer = objTo.Column + objPos.Column - objR.Column1, intRow As Integer = objTo.Row + objPos.Row - objR.Row1
                If intCol >= MaxColumns OrElse intRow >= MaxRows Then Continue For
                Dim objCell As Cell = Me(intCol, intRow)
                If (enmMode And DataTransferMode.Format) <> 0 Then
                    objCell.BackColor = objSource(i).OwnBackColor
                    objCell.ForeColor = objSource(i).OwnForeColor
                    objCell.Editor = objSource(i).Editor
                    objCell.Font = objSource(i).Font
                End If
                If (enmMode And DataTransferMode.Values) <> 0 Then objCell.Value = objValues(i)
                If (enmMode And DataTransferMode.Text) <> 0 Then objCell.Text = objTexts(i)
            Next
        End Sub

        Public Sub Fill(ByVal objRange As Range, ByVal objValue As Object)
            For Each objCell As Cell In P_fncRangeCells(P_fncResolve(objRange))
                objCell.Value = objValue
            Next
        End Sub

        ''' <summary>Puts an empty row in at intRow.</summary>
        Public Sub InsertRow(ByVal intRow As Integer, ByVal blnCopyFormat As Boolean)
            ' blnCopyFormat is ignored in this stub: the inserted row always gets fresh cells with
            ' no colours, editors, fonts or borders of their own, whereas the real sheet copies
            ' formatting into the new row when it is True.
            P_fncEndEdit(True)
            RowList.Insert(intRow, P_fncNewRow())
            P_subRenumber()
            RefreshView()
        End Sub

        Public Sub ClearSortString()
        End Sub

        ''' <summary>The place of a cell on the control.</summary>
        Public Function PositionToRectangle(ByVal objPosition As Position) As Rectangle
            P_subLayout()
            Return P_fncCellRect(objPosition.Column, objPosition.Row)
        End Function

        ''' <summary>Makes a column as wide as its widest text.</summary>
        Public Sub AutofitColumnWidth(ByVal intColumn As Integer)
            If intColumn >= MaxColumns Then Exit Sub
            Dim intWidth As Integer = 16
            For Each objRow As Row In RowList
                intWidth = Math.Max(intWidth, TextRenderer.MeasureText(objRow.Cells(intColumn).Text, Font).Width + 6)
            Next
            Columns(intColumn).Width = intWidth
        End Sub

        ''' <summary>Writes the columns on show, with their headers when blnHeader, and every row to an .xls file.</summary>
        Public Sub SaveExcel(ByVal strFileName As String, ByVal blnHeader As Boolean)
            Dim objBook As New NPOI.HSSF.UserModel.HSSFWorkbook
            Dim objSheet As NPOI.SS.UserModel.ISheet = objBook.CreateSheet("Sheet1")
            Dim intOut As Integer = 0
            Dim objCols As List(Of Integer) = Enumerable.Range(0, MaxColumns).Where(Function(c) Not Columns(c).Hidden).ToList
            If blnHeader Then
                Dim objHeader As NPOI.SS.UserModel.IRow = objSheet.CreateRow(intOut)
                For i As Integer = 0 To objCols.Count - 1
                    Dim objValue As Object = If(ColumnHeaders.HeaderCells.ContainsKey(objCols(i)), ColumnHeaders.HeaderCells(objCols(i)).Value, Nothing)
                    objHeader.CreateCell(i).SetCellValue(If(objValue, "").ToString)
                Next
                intOut += 1
            End If
            For Each objRow As Row In RowList
                Dim objOut As NPOI.SS.UserModel.IRow = objSheet.CreateRow(intOut)
                For i As Integer = 0 To objCols.Count - 1
                    objOut.CreateCell(i).SetCellValue(objRow.Cells(objCols(i)).Text)
                Next
                intOut += 1
            Next
            Using objStream As New IO.FileStream(strFileName, IO.FileMode.Create)
                objBook.Write(objStream)
            End Using
        End Sub
#End Region

#Region "Internal"
        Friend Sub RefreshView()
            If P_blnRedraw Then Invalidate()
        End Sub

        ''' <summary>Paints again and tells ValueChanged when a cell's text has changed, by its editor or from code.</summary>
        Friend Sub CellChanged(ByVal objCell As Cell, ByVal strBefore As String)
            RefreshView()
            If objCell.Text <> strBefore Then RaiseEvent ValueChanged(Me, New ValueChangedEventArgs(objCell.Position))
        End Sub

        Private Function P_fncNewRow() As Row
            Dim objRow As New Row(Me)
            For i As Integer = 0 To MaxColumns - 1
                objRow.Cells.Add(New Cell(Me, objRow, i))
            Next
            Return objRow
        End Function

        Private Sub P_subRenumber()
            For i As Integer = 0 To RowList.Count - 1
                RowList(i).Index = i
            Next
        End Sub

        Private Function P_fncResolve(ByVal objRange As Range) As Range
            Return New Range(If(objRange.Column1 < 0, 0, objRange.Column1), If(objRange.Row1 < 0, 0, objRange.Row1),
                             If(objRange.Column2 < 0, MaxColumns - 1, objRange.Column2), If(objRange.Row2 < 0, MaxRows - 1, objRange.Row2), objRange.Style)
        End Function

        Private Iterator Function P_fncRangeCells(ByVal objRange As Range) As IEnumerable(Of Cell)
            Dim objR As Range = P_fncResolve(objRange)
            For intRow As Integer = Math.Max(objR.Row1, 0) To Math.Min(objR.Row2, MaxRows - 1)
                For intCol As Integer = Math.Max(objR.Column1, 0) To Math.Min(objR.Column2, MaxColumns - 1)
                    Yield Me(intCol, intRow)
                Next
            Next
        End Function

        ''' <summary>The height that shows the row's texts at the widths their columns are drawn at.</summary>
        Friend Function ContentHeight(ByVal objRow As Row) As Integer
            Dim intHeight As Integer = 0
            P_subLayout()
            For i As Integer = 0 To MaxColumns - 1
                Dim strText As String = objRow.Cells(i).Text
                If strText = "" OrElse Columns(i).Hidden Then Continue For
                Dim objSize As Size = TextRenderer.MeasureText(strText, If(objRow.Cells(i).Font, Font), New Size(Math.Max(P_intColW(i) - 4, 1), 0), TextFormatFlags.WordBreak)
                intHeight = Math.Max(intHeight, objSize.Height + 6)
            Next
            Return intHeight
        End Function

        Private Function P_fncMergeAt(ByVal intCol As Integer, ByVal intRow As Integer) As Range
            Return P_objMerges.FirstOrDefault(Function(r) r.Contains(intCol, intRow))
        End Function

        Private ReadOnly Property P_intHeaderHeight As Integer
            Get
                Return If(ColumnHeaders.Visible, ColumnHeaders.HeaderRow.Height, 0)
            End Get
        End Property

        Private ReadOnly Property P_intRowHeaderWidth As Integer
            Get
                Return If(RowHeaders.Visible, ROW_HEADER_WIDTH, 0)
            End Get
        End Property

        ''' <summary>Works out where each column and row is drawn, and which scroll bars are wanted.</summary>
        Private Sub P_subLayout()
            Dim intRight As Integer = ClientSize.Width - If(P_objVScroll.Visible, P_objVScroll.Width, 0)
            Dim intBottom As Integer = ClientSize.Height - If(P_objHScroll.Visible, P_objHScroll.Height, 0)
            ReDim P_intColX(MaxColumns - 1), P_intColW(MaxColumns - 1), P_intRowY(MaxRows - 1), P_intRowH(MaxRows - 1)
            Dim intX As Integer = P_intRowHeaderWidth, intLast As Integer = -1
            For c As Integer = 0 To MaxColumns - 1
                P_intColW(c) = If(Columns(c).Hidden, 0, Columns(c).Width)
                If c >= FreezeColumns AndAlso c < P_intTopColumn Then P_intColX(c) = Integer.MinValue : Continue For
                P_intColX(c) = intX
                intX += P_intColW(c)
                If P_intColW(c) > 0 Then intLast = c
            Next
            If AutoExtendLastColumn AndAlso intLast >= 0 AndAlso intX < intRight Then P_intColW(intLast) += intRight - intX
            Dim intY As Integer = P_intHeaderHeight
            For r As Integer = 0 To MaxRows - 1
                P_intRowH(r) = RowList(r).Height
                If r >= FreezeRows AndAlso r < P_intTopRow Then P_intRowY(r) = Integer.MinValue : Continue For
                P_intRowY(r) = intY
                intY += P_intRowH(r)
            Next
            Dim intRowsHeight As Integer = P_intHeaderHeight + RowList.Sum(Function(r) r.Height)
            Dim intColsWidth As Integer = P_intRowHeaderWidth + Columns.List.Sum(Function(c) If(c.Hidden, 0, c.Width))
            Dim blnV As Boolean = (ScrollBars And ScrollBars.Vertical) <> 0 AndAlso (intRowsHeight > ClientSize.Height OrElse P_intTopRow > FreezeRows)
            Dim blnH As Boolean = (ScrollBars And ScrollBars.Horizontal) <> 0 AndAlso (intColsWidth > ClientSize.Width OrElse P_intTopColumn > FreezeColumns)
            If blnV <> P_objVScroll.Visible OrElse blnH <> P_objHScroll.Visible Then
                P_objVScroll.Visible = blnV
                P_objHScroll.Visible = blnH
            End If
            P_objVScroll.SetBounds(ClientSize.Width - P_objVScroll.Width, 0, P_objVScroll.Width, ClientSize.Height - If(blnH, P_objHScroll.Height, 0))
            P_objHScroll.SetBounds(0, ClientSize.Height - P_objHScroll.Height, ClientSize.Width - If(blnV, P_objVScroll.Width, 0), P_objHScroll.Height)
            P_objVScroll.Minimum = FreezeRows : P_objVScroll.Maximum = Math.Max(FreezeRows, MaxRows - 1) : P_objVScroll.LargeChange = 1
            P_objHScroll.Minimum = FreezeColumns : P_objHScroll.Maximum = Math.Max(FreezeColumns, MaxColumns - 1) : P_objHScroll.LargeChange = 1
        End Sub

        Private Function P_fncCellRect(ByVal intCol As Integer, ByVal intRow As Integer) As Rectangle
            If intCol < 0 OrElse intRow < 0 OrElse intCol >= MaxColumns OrElse intRow >= MaxRows Then Return Rectangle.Empty
            If P_intColX(intCol) = Integer.MinValue OrElse P_intRowY(intRow) = Integer.MinValue Then Return Rectangle.Empty
            Return New Rectangle(P_intColX(intCol), P_intRowY(intRow), P_intColW(intCol), P_intRowH(intRow))
        End Function

        ''' <summary>The area of a cell, or of the whole joined block it belongs to.</summary>
        Private Function P_fncBlockRect(ByVal intCol As Integer, ByVal intRow As Integer) As Rectangle
            Dim objMerge As Range = P_fncMergeAt(intCol, intRow)
            If objMerge Is Nothing Then Return P_fncCellRect(intCol, intRow)
            Dim objRect As Rectangle = Rectangle.Empty
            For r As Integer = objMerge.Row1 To objMerge.Row2
                For c As Integer = objMerge.Column1 To objMerge.Column2
                    Dim objCellRect As Rectangle = P_fncCellRect(c, r)
                    If objCellRect.Width = 0 OrElse objCellRect.Height = 0 Then Continue For
                    objRect = If(objRect.IsEmpty, objCellRect, Rectangle.Union(objRect, objCellRect))
                Next
            Next
            Return objRect
        End Function

        ''' <summary>The cell under a point: (column, row), -1 for the headers, Nothing outside.</summary>
        Private Function P_fncHitTest(ByVal objPoint As Point) As Position
            P_subLayout()
            Dim intCol As Integer = If(objPoint.X < P_intRowHeaderWidth, -1, -2)
            Dim intRow As Integer = If(objPoint.Y < P_intHeaderHeight, -1, -2)
            For c As Integer = 0 To MaxColumns - 1
                If P_intColX(c) <> Integer.MinValue AndAlso objPoint.X >= P_intColX(c) AndAlso objPoint.X < P_intColX(c) + P_intColW(c) Then intCol = c
            Next
            For r As Integer = 0 To MaxRows - 1
                If P_intRowY(r) <> Integer.MinValue AndAlso objPoint.Y >= P_intRowY(r) AndAlso objPoint.Y < P_intRowY(r) + P_intRowH(r) Then intRow = r
            Next
            If intCol = -2 OrElse intRow = -2 Then Return Nothing
            Dim objMerge As Range = If(intCol >= 0 AndAlso intRow >= 0, P_fncMergeAt(intCol, intRow), Nothing)
            If objMerge IsNot Nothing Then Return New Position(objMerge.Column1, objMerge.Row1)
            Return New Position(intCol, intRow)
        End Function

        Private Sub P_subScrollTo(ByVal intColumn As Integer, ByVal intRow As Integer)
            intColumn = Math.Max(FreezeColumns, Math.Min(intColumn, MaxColumns - 1))
            intRow = Math.Max(FreezeRows, Math.Min(intRow, MaxRows - 1))
            If intColumn = P_intTopColumn AndAlso intRow = P_intTopRow Then Exit Sub
            P_fncEndEdit(True)
            P_intTopColumn = intColumn
            P_intTopRow = intRow
            If P_objVScroll.Value <> intRow AndAlso intRow >= P_objVScroll.Minimum AndAlso intRow <= P_objVScroll.Maximum Then P_objVScroll.Value = intRow
            If P_objHScroll.Value <> intColumn AndAlso intColumn >= P_objHScroll.Minimum AndAlso intColumn <= P_objHScroll.Maximum Then P_objHScroll.Value = intColumn
            RefreshView()
            RaiseEvent Scroll(Me, EventArgs.Empty)
        End Sub

        Private Sub P_subEnsureVisible()
            P_subLayout()
            Dim intCol As Integer = P_objActive.Column, intRow As Integer = P_objActive.Row
            Dim intTopColumn As Integer = P_intTopColumn, intTopRow As Integer = P_intTopRow
            If intRow >= FreezeRows AndAlso intRow < MaxRows Then
                If intRow < P_intTopRow Then
                    intTopRow = intRow
                Else
                    Dim intBottom As Integer = ClientSize.Height - If(P_objHScroll.Visible, P_objHScroll.Height, 0)
                    While intTopRow < intRow AndAlso P_intRowY(intRow) <> Integer.MinValue AndAlso
                          P_intRowY(intRow) + P_intRowH(intRow) - RowList.Skip(P_intTopRow).Take(intTopRow - P_intTopRow).Sum(Function(r) r.Height) > intBottom
                        intTopRow += 1
                    End While
                End If
            End If
            If intCol >= FreezeColumns AndAlso intCol < MaxColumns Then
                If intCol < P_intTopColumn Then
                    intTopColumn = intCol
                Else
                    Dim intRight As Integer = ClientSize.Width - If(P_objVScroll.Visible, P_objVScroll.Width, 0)
                    While intTopColumn < intCol AndAlso P_intColX(intCol) <> Integer.MinValue AndAlso
                          P_intColX(intCol) + Columns(intCol).Width - Columns.List.Skip(P_intTopColumn).Take(intTopColumn - P_intTopColumn).Sum(Function(c) If(c.Hidden, 0, c.Width)) > intRight
                        intTopColumn += 1
                    End While
                End If
            End If
            P_subScrollTo(intTopColumn, intTopRow)
        End Sub

        Private Function P_fncCanEdit(ByVal intCol As Integer, ByVal intRow As Integer) As Boolean
            If Not Enabled OrElse EditType = EditType.ReadOnly Then Return False
            If intCol < 0 OrElse intRow < 0 OrElse intCol >= MaxColumns OrElse intRow >= MaxRows Then Return False
            If Not Columns(intCol).Enabled OrElse Columns(intCol).Hidden Then Return False
            Return Me(intCol, intRow).EffectiveEditor.AllowsInput
        End Function
#End Region

#Region "Editing"
        ''' <summary>Opens the active cell's editor; strInput is the first typed text, Nothing keeps the cell's.</summary>
        Private Sub P_subBeginEdit(ByVal strInput As String)
            If EditState OrElse Not P_fncCanEdit(P_objActive.Column, P_objActive.Row) Then Exit Sub
            P_subEnsureVisible()
            P_subLayout()
            Dim objCell As Cell = ActiveCell
            Dim objRect As Rectangle = P_fncBlockRect(P_objActive.Column, P_objActive.Row)
            P_objEditPos = New Position(P_objActive.Column, P_objActive.Row)
            Dim objCombo As SuperiorComboEditor = TryCast(objCell.EffectiveEditor, SuperiorComboEditor)
            If objCombo IsNot Nothing Then
                If P_cboEdit Is Nothing Then
                    P_cboEdit = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                    AddHandler P_cboEdit.KeyDown, AddressOf P_subEditKeyDown
                    AddHandler P_cboEdit.MouseDown, AddressOf P_subEditMouseDown
                    AddHandler P_cboEdit.Leave, Sub() P_fncEndEdit(True)
                    Controls.Add(P_cboEdit)
                End If
                P_cboEdit.Items.Clear()
                For Each objItem As ComboItem In objCombo.Items
                    P_cboEdit.Items.Add(objItem)
                Next
                Dim objNow As ComboItem = If(strInput Is Nothing, objCombo.FindByValue(objCell.Value),
                                             objCombo.Items.FirstOrDefault(Function(i) i.Text.StartsWith(strInput, StringComparison.OrdinalIgnoreCase)))
                P_cboEdit.SelectedItem = objNow
                P_cboEdit.Font = Font
                P_cboEdit.SetBounds(objRect.X, objRect.Y, Math.Max(objRect.Width, 40), objRect.Height)
                P_cboEdit.Visible = True
                P_cboEdit.Focus()
            Else
                If P_txtEdit Is Nothing Then
                    P_txtEdit = New TextBox With {.BorderStyle = BorderStyle.None}
                    AddHandler P_txtEdit.KeyDown, AddressOf P_subEditKeyDown
                    AddHandler P_txtEdit.MouseDown, AddressOf P_subEditMouseDown
                    AddHandler P_txtEdit.Leave, Sub() P_fncEndEdit(True)
                    Controls.Add(P_txtEdit)
                End If
                Dim objText As TextEditor = TryCast(objCell.EffectiveEditor, TextEditor)
                P_txtEdit.MaxLength = If(objText IsNot Nothing AndAlso objText.MaxLength > 0, objText.MaxLength, 32767)
                P_txtEdit.Font = If(objCell.Font, Font)
                P_txtEdit.Text = If(strInput, objCell.Text)
                P_txtEdit.SetBounds(objRect.X + 2, objRect.Y + 2, Math.Max(objRect.Width - 4, 10), Math.Max(objRect.Height - 4, 10))
                P_txtEdit.Visible = True
                P_txtEdit.Focus()
                If strInput Is Nothing Then P_txtEdit.SelectAll() Else P_txtEdit.SelectionStart = P_txtEdit.TextLength
            End If
        End Sub

        ''' <summary>Closes the editor; with blnCommit its text becomes the cell's value and the change is told.
        ''' A text the editor cannot take (a number out of range, a wrong time) leaves the cell as it was.</summary>
        Private Function P_fncEndEdit(ByVal blnCommit As Boolean) As Boolean
            If P_objEditPos Is Nothing Then Return True
            Dim objPos As Position = P_objEditPos
            P_objEditPos = Nothing
            Dim blnCombo As Boolean = P_cboEdit IsNot Nothing AndAlso P_cboEdit.Visible
            Dim objInput As Object
            If blnCombo Then
                objInput = If(P_cboEdit.SelectedItem Is Nothing, Nothing, CType(P_cboEdit.SelectedItem, ComboItem))
                P_cboEdit.Visible = False
            Else
                objInput = P_txtEdit.Text
                P_txtEdit.Visible = False
            End If
            If ContainsFocus Then Focus()
            If Not blnCommit OrElse objPos.Row >= MaxRows OrElse objPos.Column >= MaxColumns Then Return True
            Dim objCell As Cell = Me(objPos.Column, objPos.Row)
            Dim strBefore As String = objCell.Text
            If blnCombo Then
                objCell.Text = If(objInput Is Nothing, String.Empty, CType(objInput, ComboItem).Text)
            Else
                Dim objValue As Object = Nothing
                If Not objCell.EffectiveEditor.ParseValue(objInput, objValue) Then
                    RefreshView()
                    Return False
                End If
                objCell.Value = objValue
            End If
            If objCell.Text = strBefore Then Return True
            RaiseEvent CellNotify(Me, New CellNotifyEventArgs(CellNotifyEvents.DataChanged, objPos))
            RaiseEvent CellNotify(Me, New CellNotifyEventArgs(CellNotifyEvents.CellLeaveCommit, objPos))
            Return True
        End Function

        Private Sub P_subEditKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Escape
                    P_fncEndEdit(False)
                    e.Handled = True
                Case Keys.Enter, Keys.Up, Keys.Down
                    If e.KeyCode <> Keys.Enter AndAlso sender Is P_cboEdit Then Exit Sub
                    e.Handled = True
                    e.SuppressKeyPress = True
                    If P_fncEndEdit(True) Then P_subMove(e.KeyCode)
            End Select
        End Sub

        Private Sub P_subEditMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            If (Date.Now - P_datEditClick).TotalMilliseconds > SystemInformation.DoubleClickTime Then Exit Sub
            Dim objPos As Position = P_objEditPos
            P_fncEndEdit(False)
            RaiseEvent CellDoubleClick(Me, New ClickEventArgs(objPos.Column, objPos.Row))
        End Sub

        ''' <summary>Moves the active cell for a key; Enter follows the sheet's shortcut.</summary>
        Private Sub P_subMove(ByVal enmKey As Keys)
            Dim intCol As Integer = P_objActive.Column, intRow As Integer = P_objActive.Row
            Select Case enmKey
                Case Keys.Up : intRow -= 1
                Case Keys.Down : intRow += 1
                Case Keys.Left : intCol -= 1
                Case Keys.Right : intCol += 1
                Case Keys.Enter
                    Dim intActions() As Integer = Nothing
                    If ShortCuts.Actions.TryGetValue(Keys.Enter, intActions) AndAlso intActions.Contains(ShortcutAction.ActivateNextCellInRow) Then
                        intCol += 1
                        If intCol >= MaxColumns Then intCol = 0 : intRow += 1
                    Else
                        intRow += 1
                    End If
            End Select
            Do While intCol >= 0 AndAlso intCol < MaxColumns AndAlso Columns(intCol).Hidden
                intCol += If(enmKey = Keys.Left, -1, 1)
            Loop
            If intCol < 0 OrElse intRow < 0 OrElse intCol >= MaxColumns OrElse intRow >= MaxRows Then Exit Sub
            ActivePosition = New Position(intCol, intRow)
        End Sub
#End Region

#Region "Input"
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>Every printable character goes to the grid to start an edit, not to a menu's mnemonic.</summary>
        Protected Overrides Function IsInputChar(ByVal charCode As Char) As Boolean
            Return Not Char.IsControl(charCode) OrElse MyBase.IsInputChar(charCode)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse EditState Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter
                    P_subMove(e.KeyCode)
                    e.Handled = True
                Case Keys.F2
                    P_subBeginEdit(Nothing)
                Case Keys.Delete
                    If P_fncCanEdit(P_objActive.Column, P_objActive.Row) AndAlso ActiveCell.Text <> "" Then
                        P_subBeginEdit(String.Empty)
                        P_fncEndEdit(True)
                    End If
                Case Keys.C
                    If e.Control AndAlso AllowClipboard Then
                        Clipboard.SetText(If(ActiveCell.Text = "", " ", ActiveCell.Text))
                        RaiseEvent ClippingData(Me, New ClippingDataEventArgs(ClippingAction.Copy))
                    End If
                Case Keys.V
                    If e.Control AndAlso AllowClipboard AndAlso Clipboard.ContainsText AndAlso P_fncCanEdit(P_objActive.Column, P_objActive.Row) Then
                        RaiseEvent ClippingData(Me, New ClippingDataEventArgs(ClippingAction.Paste))
                        P_subBeginEdit(Clipboard.GetText.TrimEnd(ControlChars.Cr, ControlChars.Lf))
                        P_fncEndEdit(True)
                    End If
            End Select
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse EditState OrElse Char.IsControl(e.KeyChar) Then Exit Sub
            P_subBeginEdit(e.KeyChar.ToString)
            e.Handled = True
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim objPos As Position = P_fncHitTest(e.Location)
            If objPos Is Nothing OrElse objPos.Column < 0 OrElse objPos.Row < 0 Then Exit Sub
            If Not P_fncEndEdit(True) Then Exit Sub
            If objPos.Column = P_objActive.Column AndAlso objPos.Row = P_objActive.Row AndAlso e.Clicks = 1 Then
                P_datEditClick = Date.Now
                P_subBeginEdit(Nothing)
            Else
                ActivePosition = objPos
            End If
            RaiseEvent CellClick(Me, New ClickEventArgs(objPos.Column, objPos.Row))
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim objPos As Position = P_fncHitTest(e.Location)
            If objPos Is Nothing OrElse objPos.Row < 0 Then Exit Sub
            P_fncEndEdit(False)
            If objPos.Column < 0 Then
                RowHeaders.RaiseHeaderDoubleClick(Me, objPos.Row)
            Else
                RaiseEvent CellDoubleClick(Me, New ClickEventArgs(objPos.Column, objPos.Row))
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If MouseWheelAction = MouseWheelAction.None Then Exit Sub
            P_subScrollTo(P_intTopColumn, P_intTopRow - Math.Sign(e.Delta) * 3)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            P_fncEndEdit(True)
            MyBase.OnLeave(e)
        End Sub
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Not P_blnRedraw Then Exit Sub
            P_subLayout()
            Dim g As Graphics = e.Graphics
            g.Clear(If(Enabled, BackColor, DisabledBackColor))
            Dim objGridPen As New Pen(Color.LightGray)
            For r As Integer = 0 To MaxRows - 1
                For c As Integer = 0 To MaxColumns - 1
                    Dim objMerge As Range = P_fncMergeAt(c, r)
                    If objMerge IsNot Nothing AndAlso (c <> objMerge.Column1 OrElse r <> objMerge.Row1) Then
                        If P_fncCellRect(objMerge.Column1, objMerge.Row1).IsEmpty AndAlso P_fncBlockRect(c, r).Location = P_fncCellRect(c, r).Location Then
                            P_subPaintCell(g, objGridPen, objMerge.Column1, objMerge.Row1)
                        End If
                        Continue For
                    End If
                    P_subPaintCell(g, objGridPen, c, r)
                Next
            Next
            If FreezeLine IsNot Nothing AndAlso FreezeRows > 0 AndAlso FreezeRows <= MaxRows Then
                Dim intY As Integer = P_intRowY(FreezeRows - 1) + P_intRowH(FreezeRows - 1) - 1
                Using objPen As New Pen(FreezeLine.Color)
                    g.DrawLine(objPen, 0, intY, ClientSize.Width, intY)
                End Using
            End If
            P_subPaintHeaders(g)
            Dim objActive As Rectangle = P_fncBlockRect(P_objActive.Column, P_objActive.Row)
            If Focused AndAlso Not objActive.IsEmpty Then
                Using objPen As New Pen(Color.Black, 2)
                    g.DrawRectangle(objPen, objActive.X + 1, objActive.Y + 1, objActive.Width - 2, objActive.Height - 2)
                End Using
            End If
            objGridPen.Dispose()
        End Sub

        Private Sub P_subPaintCell(ByVal g As Graphics, ByVal objGridPen As Pen, ByVal intCol As Integer, ByVal intRow As Integer)
            Dim objRect As Rectangle = P_fncBlockRect(intCol, intRow)
            If objRect.Width <= 0 OrElse objRect.Height <= 0 Then Exit Sub
            Dim objCell As Cell = Me(intCol, intRow)
            Dim objRow As Row = RowList(intRow)
            Dim objColumn As Column = Columns(intCol)
            Dim objBack, objFore As Color
            If Not Enabled OrElse Not objColumn.Enabled Then
                objBack = P_fncFirstColor(objRow.DisabledBackColor, objColumn.DisabledBackColor, DisabledBackColor)
                objFore = P_fncFirstColor(objRow.DisabledForeColor, DisabledForeColor)
                If Enabled Then objBack = P_fncFirstColor(objCell.OwnBackColor, objBack) : objFore = P_fncFirstColor(objCell.OwnForeColor, objFore)
            Else
                objBack = objCell.BackColor
                objFore = objCell.ForeColor
            End If
            Using objBrush As New SolidBrush(objBack)
                g.FillRectangle(objBrush, objRect)
            End Using
            Dim objImage As ImageEditor = TryCast(objCell.EffectiveEditor, ImageEditor)
            If objImage IsNot Nothing AndAlso objImage.Image IsNot Nothing Then
                Dim intSize As Integer = Math.Min(objRect.Width, objRect.Height) - 2
                g.DrawImage(objImage.Image, objRect.X + (objRect.Width - intSize) \ 2, objRect.Y + (objRect.Height - intSize) \ 2, intSize, intSize)
            End If
            Dim strText As String = objCell.Text
            If strText <> "" Then
                Dim enmHAlign As AlignHorizontal = objCell.AlignHorizontal
                If enmHAlign = AlignHorizontal.Inherit Then enmHAlign = objRow.AlignHorizontal
                If enmHAlign = AlignHorizontal.Inherit Then enmHAlign = objColumn.AlignHorizontal
                Dim objTextEditor As TextEditor = TryCast(objCell.EffectiveEditor, TextEditor)
                Dim blnWrap As Boolean = strText.Contains(vbLf) OrElse (objTextEditor IsNot Nothing AndAlso (objTextEditor.MultiLine OrElse objTextEditor.WordWrap))
                Dim enmFlags As TextFormatFlags = TextFormatFlags.NoPrefix Or If(blnWrap, TextFormatFlags.WordBreak, TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
                enmFlags = enmFlags Or If(enmHAlign = AlignHorizontal.Center, TextFormatFlags.HorizontalCenter, If(enmHAlign = AlignHorizontal.Right, TextFormatFlags.Right, TextFormatFlags.Left))
                enmFlags = enmFlags Or If(objCell.AlignVertical = AlignVertical.Top, TextFormatFlags.Top, If(objCell.AlignVertical = AlignVertical.Bottom, TextFormatFlags.Bottom, TextFormatFlags.VerticalCenter))
                Dim objTextRect As New Rectangle(objRect.X + 2, objRect.Y + 1, objRect.Width - 4, objRect.Height - 2)
                TextRenderer.DrawText(g, strText, If(objCell.Font, Font), objTextRect, objFore, enmFlags)
            End If
            g.DrawLine(objGridPen, objRect.Right - 1, objRect.Top, objRect.Right - 1, objRect.Bottom - 1)
            g.DrawLine(objGridPen, objRect.Left, objRect.Bottom - 1, objRect.Right - 1, objRect.Bottom - 1)
            For i As Integer = 0 To 3
                Dim objLine As BorderLine = objCell.BorderLines(i)
                If objLine Is Nothing OrElse objLine.Style = BorderLineStyle.None Then Continue For
                Using objPen As New Pen(objLine.Color, If(objLine.Style = BorderLineStyle.Thick, 2, 1))
                    If objLine.Style = BorderLineStyle.Dotted OrElse objLine.Style = BorderLineStyle.Hair Then objPen.DashStyle = Drawing2D.DashStyle.Dot
                    If objLine.Style = BorderLineStyle.Dashed Then objPen.DashStyle = Drawing2D.DashStyle.Dash
                    Dim objP1, objP2 As Point, objStep As Size
                    Select Case i
                        Case 0 : objP1 = New Point(objRect.Left, objRect.Top) : objP2 = New Point(objRect.Left, objRect.Bottom - 1) : objStep = New Size(2, 0)
                        Case 1 : objP1 = New Point(objRect.Left, objRect.Top) : objP2 = New Point(objRect.Right - 1, objRect.Top) : objStep = New Size(0, 2)
                        Case 2 : objP1 = New Point(objRect.Right - 1, objRect.Top) : objP2 = New Point(objRect.Right - 1, objRect.Bottom - 1) : objStep = New Size(-2, 0)
                        Case Else : objP1 = New Point(objRect.Left, objRect.Bottom - 1) : objP2 = New Point(objRect.Right - 1, objRect.Bottom - 1) : objStep = New Size(0, -2)
                    End Select
                    g.DrawLine(objPen, objP1, objP2)
                    If objLine.Style = BorderLineStyle.Double Then g.DrawLine(objPen, objP1 + objStep, objP2 + objStep)
                End Using
            Next
        End Sub

        Private Sub P_subPaintHeaders(ByVal g As Graphics)
            Dim objHeaderFont As Font = If(ColumnHeaders.Font, Font)
            If ColumnHeaders.Visible Then
                Dim intHeight As Integer = P_intHeaderHeight
                For c As Integer = 0 To MaxColumns - 1
                    Dim objMerge As Range = ColumnHeaders.Merges.FirstOrDefault(Function(r) c >= r.Column1 AndAlso c <= r.Column2)
                    If objMerge IsNot Nothing AndAlso c <> objMerge.Column1 AndAlso P_intColX(objMerge.Column1) <> Integer.MinValue Then Continue For
                    If P_intColX(c) = Integer.MinValue OrElse P_intColW(c) = 0 Then Continue For
                    Dim intWidth As Integer = P_intColW(c)
                    If objMerge IsNot Nothing Then
                        intWidth = 0
                        For m As Integer = c To objMerge.Column2
                            If P_intColX(m) <> Integer.MinValue Then intWidth += P_intColW(m)
                        Next
                    End If
                    Dim objRect As New Rectangle(P_intColX(c), 0, intWidth, intHeight)
                    Dim objHeader As HeaderCell = If(ColumnHeaders.HeaderCells.ContainsKey(c), ColumnHeaders.HeaderCells(c), New HeaderCell)
                    If objMerge IsNot Nothing AndAlso ColumnHeaders.HeaderCells.ContainsKey(objMerge.Column1) Then objHeader = ColumnHeaders.HeaderCells(objMerge.Column1)
                    ' A header with no colour of its own takes its column's.
                    P_subPaintHeaderCell(g, objRect, If(objHeader.Value, "").ToString, P_fncFirstColor(objHeader.BackColor, Columns(c).BackColor, SystemColors.Control),
                                         P_fncFirstColor(objHeader.ForeColor, Columns(c).ForeColor, SystemColors.ControlText), objHeaderFont)
                Next
            End If
            If RowHeaders.Visible Then
                For r As Integer = 0 To MaxRows - 1
                    If P_intRowY(r) = Integer.MinValue Then Continue For
                    Dim objFont As Font = If(RowHeaders.Font, Font)
                    If RowHeaders.HighLight AndAlso r = P_objActive.Row Then objFont = New Font(objFont, FontStyle.Bold)
                    P_subPaintHeaderCell(g, New Rectangle(0, P_intRowY(r), ROW_HEADER_WIDTH, P_intRowH(r)), (r + 1).ToString,
                                         SystemColors.Control, SystemColors.ControlText, objFont)
                Next
                If ColumnHeaders.Visible Then P_subPaintHeaderCell(g, New Rectangle(0, 0, ROW_HEADER_WIDTH, P_intHeaderHeight), "", SystemColors.Control, SystemColors.ControlText, Font)
            End If
        End Sub

        Private Sub P_subPaintHeaderCell(ByVal g As Graphics, ByVal objRect As Rectangle, ByVal strText As String, ByVal objBack As Color, ByVal objFore As Color, ByVal objFont As Font)
            Using objBrush As New SolidBrush(objBack)
                g.FillRectangle(objBrush, objRect)
            End Using
            TextRenderer.DrawText(g, strText, objFont, objRect, objFore, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak Or TextFormatFlags.NoPrefix)
            ControlPaint.DrawBorder3D(g, objRect, Border3DStyle.Etched)
        End Sub

        Private Shared Function P_fncFirstColor(ByVal ParamArray objColors() As Color) As Color
            For Each objColor As Color In objColors
                If Not objColor.IsEmpty Then Return objColor
            Next
            Return Color.Empty
        End Function
#End Region

    End Class

End Namespace
