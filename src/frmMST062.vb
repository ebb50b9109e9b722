' A maintenance screen for the BMT062 work-shift master, edited in the ElTabelle grid eshList. On
' load, P_fncSheetFormat builds the grid's columns, headers and editors from LIST_COL_NO.
' P_fncDisp then fills the grid from a SELECT and pads it to at least 50 rows. Grid edits set
' F_UpdateFlg, which closing and redisplaying check before they discard changes. P_blnEdit stops
' eshList_ValueChanged from reacting while P_fncDisp loads data. Registering validates every row,
' then in one transaction deletes all of BMT062 and inserts each complete grid row, and reloads.
' Colors are stored as Win32 color integers and shown as the back and fore colors of the SAMPLE
' preview cell.
#Region "Option/Import"
Option Explicit On
Option Infer Off
#End Region

''' <summary>
''' 勤務シフトマスタメンテナンス
''' </summary>
Public Class frmMST062
    ''' <summary>一覧のカラムNo列挙隊</summary>
    Private Enum LIST_COL_NO

        ''' <summary>勤務シフト</summary>
        WORK_SHIFT = 0
        ''' <summary>勤務開始時間</summary>
        START_TIME
        ''' <summary>勤務終了時間</summary>
        END_TIME
        ''' <summary>プレビュー</summary>
        SAMPLE
        ''' <summary>表示用背景色</summary>
        DISP_COLOR
        ''' <summary>表示用文字色</summary>
        DISP_FCOLOR
        ''' <summary>備考</summary>
        MEMO

    End Enum

    ''' <summary>
    ''' Drawing stays off while the grid is formatted and loaded, and the Finally turns it back on
    ''' even if either step throws. The format step has to run first, because it sets the column
    ''' count and editors that the loaded data is indexed by. The row-header double-click handler is
    ''' attached here with AddHandler because it has no Handles clause.
    ''' </summary>
    Private Sub frmMST062_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            eshList.Redraw = False
            AddHandler eshList.RowHeaders.HeaderDoubleClick, New GrapeCity.Win.ElTabelle.ClickEventHandler(AddressOf eshListRowHeaders_HeaderDoubleClick)

            P_fncSheetFormat()
            P_fncDisp()
        Catch ex As Exception
            ' Every handler in this form uses this pattern: it turns an unexpected exception into
            ' a critical message box that shows the form title and the exception text, instead of
            ' letting it propagate.
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message
            G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try
    End Sub

    Private Sub frmMST062_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' F_UpdateFlg is true after any edit made since the last load or registration.
            ' DefaultButton2 makes "No" the default, and "No" keeps the form open by cancelling
            ' the close.
            If F_UpdateFlg = True Then
                Dim strMsg As String = "保存されていません。よろしいですか？"
                Dim iResult As MsgBoxResult = G_fncMsgBox(strMsg, _
                                    MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                If iResult = MsgBoxResult.No Then e.Cancel = True
            End If
        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message
            G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmMST062_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' FormClosed is the last event of the close, so the form releases its resources here.
            Me.Dispose()
        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message
            G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmMST062_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Ctrl+F moves focus to the search box of the MDI parent. The cast assumes the parent
            ' is a frmREG120; any other parent type throws and ends up in the Catch below.
            If (e.Control = True AndAlso e.KeyCode = Keys.F AndAlso Me.MdiParent IsNot Nothing) Then
                CType(Me.MdiParent, frmREG120).txtSearch.Focus()
            End If

        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message
            G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a row header duplicates that row directly below it. For example, a click on
    ''' row 2 inserts a new row 3, copies the values of every column from row 2 into it, and copies
    ''' the row Tag as well. iCurRow is the insert position, one past the clicked row.
    ''' </summary>
    Private Sub eshListRowHeaders_HeaderDoubleClick(sender As Object, e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        Dim iCurRow As Integer = e.Row + 1
        Try
            Try
                ' A negative row means the click was not on a data row. Exit Try leaves only the
                ' inner Try, so the outer Finally still restores drawing.
                If e.Row < 0 Then Exit Try

                eshList.Redraw = False
                eshList.InsertRow(iCurRow, False)
                eshList.Copy(
                    New GrapeCity.Win.ElTabelle.Range(0, e.Row, eshList.MaxColumns - 1, e.Row),
                    New GrapeCity.Win.ElTabelle.Position(0, iCurRow),
                    GrapeCity.Win.ElTabelle.DataTransferMode.Values)

                eshList.Rows(iCurRow).Tag = eshList.Rows(e.Row).Tag
                Me.F_UpdateFlg = True
            Catch ex As Exception
                Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & ex.Message
                G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
            End Try
        Finally
            eshList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Down on the last row, while the grid is not editing a cell, appends one empty row
    ''' so the user can keep entering data. The change counts as unsaved even though the new row is
    ''' blank.
    ''' </summary>
    Private Sub eshList_KeyDown(sender As Object, e As KeyEventArgs) Handles eshList.KeyDown
        Try
            Try
                If e.KeyCode = Keys.Down _
                    AndAlso eshList.EditType = GrapeCity.Win.ElTabelle.EditType.Read _
                    AndAlso eshList.EditState = False _
                    AndAlso eshList.ActivePosition.Row = eshList.MaxRows - 1 Then

                    eshList.Redraw = False
                    eshList.MaxRows += 1
                    Me.F_UpdateFlg = True
                End If
            Catch ex As Exception
                Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & ex.Message
                G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
            End Try
        Finally
            eshList.Redraw = True
        End Try
    End Sub
    Private Sub eshList_EnteredCell(sender As Object, e As EventArgs) Handles eshList.EnteredCell
        Try
            ' Records the text a cell held when it was entered, so it is available as
            ' P_strEnteredText. P_fncDisp also resets it after each load.
            Me.P_strEnteredText = eshList.ActiveCell.Text
        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message
            G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
        End Try
    End Sub
#Region "色入力用"
    ''' <summary>
    ''' セルをダブルクリックしたときにColorDialogを出力する。
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>表示用色が入った列のみ</remarks>
    Private Sub eshList_CellDoubleClick(ByVal sender As Object, e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick
        ' Only the two color columns open the dialog; a double-click on any other column does
        ' nothing.
        Dim iCol As Integer = e.Column
        Dim iRow As Integer = e.Row
        Try
            Select Case iCol
                Case LIST_COL_NO.DISP_COLOR, LIST_COL_NO.DISP_FCOLOR
                    Using oDialog As New ColorDialog
                        Select Case iCol
                            Case LIST_COL_NO.DISP_COLOR
                                ' The dialog starts at the preview cell's current color, not at
                                ' the number typed in the color column, so it shows what the user
                                ' currently sees.
                                oDialog.Color = eshList(LIST_COL_NO.SAMPLE, iRow).BackColor
                            Case LIST_COL_NO.DISP_FCOLOR
                                oDialog.Color = eshList(LIST_COL_NO.SAMPLE, iRow).ForeColor
                        End Select
                        oDialog.FullOpen = True
                        oDialog.AnyColor = True
                        oDialog.SolidColorOnly = True
                        ' On cancel the method returns before writing anything. The Using block
                        ' still disposes the dialog.
                        If oDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                        Select Case iCol
                            Case LIST_COL_NO.DISP_COLOR
                                ' ToWin32 packs the color as red + green*256 + blue*65536. For
                                ' example, pure red gives 255, pure blue gives 16711680 and white
                                ' gives 16777215, all inside the 0 to 99999999 range of the
                                ' column's number editor. Only the number is written here; the
                                ' preview colors are applied in eshList_ValueChanged.
                                eshList(LIST_COL_NO.DISP_COLOR, iRow).Text = _
                                        System.Drawing.ColorTranslator.ToWin32(oDialog.Color).ToString
                            Case LIST_COL_NO.DISP_FCOLOR
                                eshList(LIST_COL_NO.DISP_FCOLOR, iRow).Text = _
                                        System.Drawing.ColorTranslator.ToWin32(oDialog.Color).ToString
                        End Select
                    End Using
                Case Else
            End Select

        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message
            G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Reacts to a changed cell by marking the form as unsaved and keeping the SAMPLE preview in
    ''' step with the color columns.
    ''' </summary>
    Private Sub eshList_ValueChanged(ByVal sender As Object, e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged
        Try
            ' P_fncDisp sets P_blnEdit to False while it loads, so loaded values neither mark the
            ' form dirty nor rerun this logic.
            If P_blnEdit = False Then Exit Sub
            Me.F_UpdateFlg = True
            Dim iRow As Integer = e.Position.Row
            Dim iCol As Integer = e.Position.Column
            Dim strVal As String = eshList(iCol, iRow).Text

            Me.Cursor = Cursors.WaitCursor
            Select Case iCol
                Case LIST_COL_NO.WORK_SHIFT
                    If strVal <> "" Then
                        eshList(iCol, iRow).Text = strVal.PadLeft(1, "0"c)
                    End If
                ' An empty background-color cell gives the preview the sheet's disabled color.
                ' Otherwise the number is turned back into a color, so 255 makes the preview
                ' background red.
                Case LIST_COL_NO.DISP_COLOR
                    If eshList(iCol, iRow).Text.CompareTo(String.Empty) = 0 Then
                        eshList(LIST_COL_NO.SAMPLE, iRow).BackColor = G_stcUserInfo.objSheetDisabledBackColor
                    Else
                        eshList(LIST_COL_NO.SAMPLE, iRow).BackColor = _
                                System.Drawing.ColorTranslator.FromWin32(CType(eshList(iCol, iRow).Text, Integer))
                    End If
                ' An empty text-color cell blanks the preview text. Otherwise the preview shows
                ' the word SAMPLE, the same literal P_fncDisp selects, in the chosen color.
                Case LIST_COL_NO.DISP_FCOLOR
                    If eshList(iCol, iRow).Text.CompareTo(String.Empty) = 0 Then
                        eshList(LIST_COL_NO.SAMPLE, iRow).Text = ""
                    Else
                        eshList(LIST_COL_NO.SAMPLE, iRow).Text = LIST_COL_NO.SAMPLE.ToString
                        eshList(LIST_COL_NO.SAMPLE, iRow).ForeColor = _
                                            System.Drawing.ColorTranslator.FromWin32(CType(eshList(iCol, iRow).Text, Integer))
                    End If
                Case Else
            End Select
        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message
            G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
        Finally
            ' This also runs when the method exits early because P_blnEdit is False, so the cursor
            ' is always reset.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Validates every grid row, asks for confirmation, then replaces the whole table inside one
    ''' database transaction and reloads the grid. The first failed check focuses the offending cell
    ''' and stops without saving.
    ''' </summary>
    Private Sub btnReg_Click(sender As Object, e As EventArgs) Handles btnReg.Click
        Try
            ' Clears the grid's sort before the row loop, which walks rows by index.
            Me.eshList.ClearSortString()
            Dim strMsg As String = ""
            G_fncSetStatusLabel(strMsg)
            ' A row whose shift, start time and end time are all empty is treated as unused and
            ' skipped. Any other row must have all three filled in and both colors set.
            For iRowCnt As Integer = 0 To eshList.MaxRows - 1
                ' 1. 行未入力チェック
                If eshList(LIST_COL_NO.WORK_SHIFT, iRowCnt).Text.CompareTo(String.Empty) = 0 AndAlso _
                    IsNothing(eshList(LIST_COL_NO.START_TIME, iRowCnt).Value) AndAlso _
                    IsNothing(eshList(LIST_COL_NO.END_TIME, iRowCnt).Value) Then
                    Continue For
                End If

                ' 2. 入力チェック
                If G_fncSheetNeedCheck( _
                            eshList, _
                            eshList(LIST_COL_NO.WORK_SHIFT, iRowCnt), _
                            eshList.ColumnHeaders(LIST_COL_NO.WORK_SHIFT, 0).Value) = False Then
                    '非入力の場合
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.WORK_SHIFT, iRowCnt)
                    ' G_fncSheetNeedCheck returns False for a missing required value. The cursor
                    ' is then moved to that cell and registration stops.
                    Exit Sub
                End If
                If G_fncSheetNeedCheck( _
                            eshList, _
                            eshList(LIST_COL_NO.START_TIME, iRowCnt), _
                            eshList.ColumnHeaders(LIST_COL_NO.START_TIME, 0).Value) = False Then
                    '非入力の場合
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.START_TIME, iRowCnt)
                    Exit Sub
                End If
                If G_fncSheetNeedCheck( _
                            eshList, _
                            eshList(LIST_COL_NO.END_TIME, iRowCnt), _
                            eshList.ColumnHeaders(LIST_COL_NO.END_TIME, 0).Value) = False Then
                    '非入力の場合
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.END_TIME, iRowCnt)
                    Exit Sub
                End If
                ' The color columns are checked here with their own message, built from the column
                ' header text.
                If eshList(LIST_COL_NO.DISP_COLOR, iRowCnt).Text = "" Then
                    strMsg = eshList.ColumnHeaders(LIST_COL_NO.DISP_COLOR, 0).Value & _
                        "を入力してください。"
                    G_fncMsgBox(strMsg, vbExclamation, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DISP_COLOR, iRowCnt)
                    eshList.Focus()
                    Exit Sub
                End If
                If eshList(LIST_COL_NO.DISP_FCOLOR, iRowCnt).Text = "" Then
                    strMsg = eshList.ColumnHeaders(LIST_COL_NO.DISP_FCOLOR, 0).Value & _
                        "を入力してください。"
                    G_fncMsgBox(strMsg, vbExclamation, My.Application.Info.Title)
                    eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DISP_FCOLOR, iRowCnt)
                    eshList.Focus()
                    Exit Sub
                End If

                '重複チェック 
                For intRowcnt2 As Integer = iRowCnt + 1 To eshList.MaxRows - 1
                    ' Each row's shift is compared only with the rows below it, so each pair is
                    ' checked once. For example, equal shifts in 0-based rows 0 and 3 report
                    ' "（1行目と4行目）" using 1-based numbers, and focus moves to the later row. Skipped
                    ' blank rows have an empty shift, which never equals a filled one.
                    If eshList(LIST_COL_NO.WORK_SHIFT, iRowCnt).Text = eshList(LIST_COL_NO.WORK_SHIFT, intRowcnt2).Text Then
                        strMsg = eshList.ColumnHeaders(LIST_COL_NO.WORK_SHIFT, 0).Value & _
                            "が重複している為、" & "登録できません。" & vbCrLf & _
                            "（" & iRowCnt + 1 & "行目と" & intRowcnt2 + 1 & "行目）"
                        G_fncMsgBox(strMsg, vbExclamation, My.Application.Info.Title)
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.WORK_SHIFT, intRowcnt2)
                        eshList.Focus()
                        Exit Sub
                    End If
                Next
            Next iRowCnt

            strMsg = "登録します。よろしいですか？"
            ' Any answer other than Yes leaves the database untouched.
            If G_fncMsgBox(strMsg, vbYesNo + vbQuestion, My.Application.Info.Title) <> vbYes Then

                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' The delete and all inserts in P_fncInsertSql belong to this transaction, so either
            ' the whole new table is committed or it is rolled back.
            G_objDbClient.BeginTransaction()
            Try
                eshList.Redraw = False
                Me.P_fncInsertSql()
                eshList.Redraw = True
                G_objDbClient.Commit()
                strMsg = "登録しました。"
                G_fncMsgBox(strMsg, vbInformation, My.Application.Info.Title)
                eshList.Redraw = False
                ' Reloading also clears F_UpdateFlg, so the saved data no longer counts as
                ' unsaved.
                P_fncDisp()
            Catch ex As Exception
                ' On failure the transaction is rolled back and the exception is rethrown. The
                ' outer handler's Finally then restores the cursor and drawing.
                G_objDbClient.Rollback()
                strMsg = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                            "内容：" & ex.Message
                G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
                Throw
            End Try
        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message
            G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
            eshList.Redraw = True
        End Try
    End Sub

    Private Sub btnExcelOutput_Click(sender As Object, e As EventArgs) Handles btnExcelOutput.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Exports the grid as it is on screen, using the file name from
            ' P_fncGetMasterExcelName.
            G_fncExcelOutput(eshList, Me.P_fncGetMasterExcelName)
        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message
            G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnDisplay_Click(sender As Object, e As EventArgs) Handles btnDisplay.Click
        Try
            ' Reloading replaces everything in the grid, so unsaved edits need the user's
            ' confirmation first. The default answer is "No", which keeps the edits.
            If F_UpdateFlg = True Then
                Dim strMsg As String = "保存されていません。よろしいですか？"
                Dim iResult As MsgBoxResult = G_fncMsgBox(strMsg, _
                                    MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                If iResult = MsgBoxResult.No Then Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            eshList.Redraw = False
            P_fncDisp()
        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message
            G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnMenu_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Try
            ' Closing goes through frmMST062_FormClosing, so the unsaved-changes prompt also
            ' applies to this button.
            Me.Close()
        Catch ex As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & vbCrLf & _
                "内容：" & ex.Message
            G_fncMsgBox(strMsg, vbCritical, My.Application.Info.Title)
        End Try
    End Sub
#Region "内部メソッド"
    ''' <summary>
    ''' Sets up the grid layout. Any exception is rethrown to the caller, frmMST062_Load, which
    ''' shows it.
    ''' </summary>
    Private Function P_fncSheetFormat() As Boolean
        Try
            Dim arrayShortcut() As Integer = New Integer() {GrapeCity.Win.ElTabelle.ShortcutAction.ActivateNextCellInRow}
            ' Enter moves to the next cell in the same row instead of the default action.
            eshList.ShortCuts.Add(Keys.Enter, arrayShortcut)
            eshList.AllowClipboard = True

            ' The column count comes from the enum, so LIST_COL_NO has seven members, giving seven
            ' columns. The enum order has to match the column order of the SELECT in P_fncDisp.
            eshList.MaxColumns = [Enum].GetNames(GetType(LIST_COL_NO)).Length
            ' Fifty rows give an empty grid room for new entries. P_fncDisp pads to the same
            ' minimum.
            eshList.MaxRows = 50
            eshList.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
            eshList.ForeColor = System.Drawing.Color.Black
            eshList.DisabledForeColor = System.Drawing.Color.Black
            eshList.AutoSort = True
            eshList.HighlightEditText = True
            eshList.RowHeaders.Visible = True
            eshList.ColumnHeaders.AllowResize = True
            eshList.RowHeaders.HighLight = True
            eshList.RowHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
            eshList.AutoExtendLastColumn = True
            '列見出し（１行目）
            eshList.ColumnHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
            eshList.ColumnHeaders(LIST_COL_NO.WORK_SHIFT, 0).Value = "勤務シフト"
            eshList.ColumnHeaders(LIST_COL_NO.START_TIME, 0).Value = "勤務開始時間"
            eshList.ColumnHeaders(LIST_COL_NO.END_TIME, 0).Value = "勤務終了時間"
            eshList.ColumnHeaders(LIST_COL_NO.SAMPLE, 0).Value = "プレビュー"
            eshList.ColumnHeaders(LIST_COL_NO.DISP_COLOR, 0).Value = "表示背景色"
            eshList.ColumnHeaders(LIST_COL_NO.DISP_FCOLOR, 0).Value = "表示文字色"
            eshList.ColumnHeaders(LIST_COL_NO.MEMO, 0).Value = "備考"

            eshList.Columns(LIST_COL_NO.WORK_SHIFT).Width = 100
            eshList.Columns(LIST_COL_NO.START_TIME).Width = 100
            eshList.Columns(LIST_COL_NO.END_TIME).Width = 100
            eshList.Columns(LIST_COL_NO.SAMPLE).Width = 100
            eshList.Columns(LIST_COL_NO.DISP_COLOR).Width = 100
            eshList.Columns(LIST_COL_NO.DISP_FCOLOR).Width = 100
            eshList.Columns(LIST_COL_NO.MEMO).Width = 100

            ' The required columns get the "need" background color. These are the same columns
            ' btnReg_Click checks.
            eshList.Columns(LIST_COL_NO.WORK_SHIFT).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.START_TIME).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.END_TIME).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.DISP_COLOR).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.DISP_FCOLOR).BackColor = G_stcUserInfo.objSheetNeedColor

            G_fncSetTextEditor(eshList, LIST_COL_NO.WORK_SHIFT, 1, System.Windows.Forms.ImeMode.Disable, True)
            G_fncSetLabelEditor(eshList, LIST_COL_NO.SAMPLE)
            G_fncSetTextEditor(eshList, LIST_COL_NO.MEMO, 100, System.Windows.Forms.ImeMode.Hiragana, False)
            ' Both time columns use an editor that takes and shows hours and minutes in 24-hour
            ' HH:mm form.
            Using dateEditor As New GrapeCity.Win.ElTabelle.Editors.DateEditor
                dateEditor.Format = New GrapeCity.Win.ElTabelle.Editors.DateFormat("HH:mm", "", "")
                dateEditor.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.DateDisplayFormat("HH:mm", "", "")

                eshList.Columns(LIST_COL_NO.START_TIME).ImeMode = System.Windows.Forms.ImeMode.Disable
                eshList.Columns(LIST_COL_NO.END_TIME).ImeMode = System.Windows.Forms.ImeMode.Disable
                eshList.Columns(LIST_COL_NO.START_TIME).Editor = dateEditor
                eshList.Columns(LIST_COL_NO.END_TIME).Editor = dateEditor
            End Using

            ' The color columns accept whole numbers from 0 to 99999999 in an eight-digit format,
            ' which covers every Win32 color value up to 16777215. Each column is given its own
            ' clone of the editor rather than one shared instance.
            Using numberEditor As New GrapeCity.Win.ElTabelle.Editors.NumberEditor
                numberEditor.MaxValue = 99999999
                numberEditor.MinValue = 0
                numberEditor.Format = New GrapeCity.Win.ElTabelle.Editors.NumberFormat("#######0", "", "", "-", "", "", "")
                numberEditor.DisplayFormat = numberEditor.Format

                eshList.Columns(LIST_COL_NO.DISP_COLOR).ImeMode = System.Windows.Forms.ImeMode.Disable
                eshList.Columns(LIST_COL_NO.DISP_FCOLOR).ImeMode = System.Windows.Forms.ImeMode.Disable

                eshList.Columns(LIST_COL_NO.DISP_COLOR).Editor = CType(numberEditor.Clone, GrapeCity.Win.ElTabelle.Editors.NumberEditor)
                eshList.Columns(LIST_COL_NO.DISP_FCOLOR).Editor = CType(numberEditor.Clone, GrapeCity.Win.ElTabelle.Editors.NumberEditor)
            End Using

            eshList.Columns(LIST_COL_NO.SAMPLE).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center

            ' The range "*:*" applies a thin border in the user's line color to every cell.
            eshList.SetBorder(New GrapeCity.Win.ElTabelle.Range("*:*"), _
                                     New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, _
                                     GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), _
                                     GrapeCity.Win.ElTabelle.Borders.All)
            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reloads the grid from BMT062, applies the preview colors and resets the edit state.
    ''' Exceptions are rethrown to the calling handler.
    ''' </summary>
    Private Function P_fncDisp() As Boolean
        Try
            Dim strSql As New System.Text.StringBuilder
            Dim iCnt As Integer = 0
            '更新処理の為、メンバー変数を使用する
            Me.P_blnEdit = False
            strSql = New System.Text.StringBuilder()

            strSql.Append(vbCrLf).Append("SELECT")
            strSql.Append(vbCrLf).Append("     BMT062.WORK_SHIFT")
            strSql.Append(vbCrLf).Append("    ,BMT062.START_TIME")
            strSql.Append(vbCrLf).Append("    ,BMT062.END_TIME")
            ' A constant string "SAMPLE" is selected as the fourth column so the preview cell
            ' shows that word. The SELECT columns follow the LIST_COL_NO order, so each value
            ' lands in its matching grid column.
            strSql.Append(vbCrLf).Append("    ,").Append(TORVAVIK.Common.Utility.UtilString.ToSql(LIST_COL_NO.SAMPLE.ToString)).Append("           AS SAMPLE")
            strSql.Append(vbCrLf).Append("    ,BMT062.DISP_COLOR")
            strSql.Append(vbCrLf).Append("    ,BMT062.DISP_FCOLOR")
            strSql.Append(vbCrLf).Append("    ,BMT062.MEMO")
            strSql.Append(vbCrLf).Append("FROM BMT062 ")

            ' Only rows with a shift code are loaded, sorted by shift code.
            strSql.Append(vbCrLf).Append("WHERE BMT062.WORK_SHIFT IS NOT NULL")


            strSql.Append(vbCrLf).Append("ORDER BY BMT062.WORK_SHIFT")


            ' Emptying the rows and detaching any data source clears the previous load before
            ' G_fncSqlToSheet fills the grid.
            eshList.MaxRows = 0
            eshList.DataSource = Nothing

            G_fncSqlToSheet( _
                                strSql.ToString, eshList, True, -1, -1)
            ' Each loaded row's stored color integers are turned back into preview colors. A
            ' stored 16711680 in the background column, for example, gives a blue preview
            ' background.
            For iCnt = 0 To eshList.MaxRows - 1
                eshList(LIST_COL_NO.SAMPLE, iCnt).BackColor = _
                        System.Drawing.ColorTranslator.FromWin32(CType(eshList(LIST_COL_NO.DISP_COLOR, iCnt).Value, Integer))
                eshList(LIST_COL_NO.SAMPLE, iCnt).ForeColor = _
                                    System.Drawing.ColorTranslator.FromWin32(CType(eshList(LIST_COL_NO.DISP_FCOLOR, iCnt).Value, Integer))
            Next

            ' For example, 12 loaded records leave 38 blank rows for entry, while 60 records stay
            ' at 60 rows.
            If eshList.MaxRows < 50 Then eshList.MaxRows = 50
            Me.P_strEnteredText = eshList.ActiveCell.Text
            Me.P_blnEdit = True
            ' A fresh load counts as saved, so closing now does not prompt.
            Me.F_UpdateFlg = False

            Return True

        Catch ex As Exception
            Throw
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Replaces the whole table. It deletes every row of BMT062, then inserts one row for each grid
    ''' row that has a shift, start time and end time. It must be called inside btnReg_Click's
    ''' transaction, so the delete is never committed without the inserts.
    ''' </summary>
    Private Function P_fncInsertSql() As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim iCnt As Integer
        Try
            ' Everything is deleted first, including rows that are no longer in the grid, so the
            ' grid becomes the whole contents of the table.
            G_objDbClient.ExecuteNonQuery(" DELETE FROM BMT062 ")
            For iCnt = 0 To eshList.MaxRows - 1
                ' A row is skipped if any of the three key values is missing. After btnReg_Click's
                ' validation, a row has either all three or none, so only fully blank rows are
                ' skipped here.
                If eshList(LIST_COL_NO.WORK_SHIFT, iCnt).Text.CompareTo(String.Empty) = 0 OrElse _
                        IsNothing(eshList(LIST_COL_NO.START_TIME, iCnt).Value) OrElse _
                        IsNothing(eshList(LIST_COL_NO.END_TIME, iCnt).Value) Then
                    Continue For
                End If

                strSql = New System.Text.StringBuilder()
                strSql.Append(vbTab & "INSERT INTO ")
                strSql.Append(vbTab & "BMT062( ")
                strSql.Append(vbTab & "     [WORK_SHIFT]")
                strSql.Append(vbTab & "    ,[DEL_FLG]")
                strSql.Append(vbTab & "    ,[DEL_DT]")
                strSql.Append(vbTab & "    ,[UPDT_DT]")
                strSql.Append(vbTab & "    ,[UPDT_USER]")
                strSql.Append(vbTab & "    ,[ISRT_DT]")
                strSql.Append(vbTab & "    ,[ISRT_USER]")
                strSql.Append(vbTab & "    ,[START_TIME]")
                strSql.Append(vbTab & "    ,[END_TIME]")
                strSql.Append(vbTab & "    ,[DISP_COLOR]")
                strSql.Append(vbTab & "    ,[DISP_FCOLOR]")
                strSql.Append(vbTab & "    ,[OUT_ORDER]")
                strSql.Append(vbTab & "    ,[MEMO]")
                strSql.Append(") VALUES (")
                ' Text values go through UtilString.ToSql, while the two color values go through
                ' UtilNumber.ToInt and are appended without quotes.
                strSql.Append(" ").Append(TORVAVIK.Common.Utility.UtilString.ToSql(eshList(LIST_COL_NO.WORK_SHIFT, iCnt).Text))
                ' Every inserted row starts as not deleted, with no deletion date, both timestamps
                ' set to NOW(), the current user's code as both insert user and update user, and
                ' OUT_ORDER set to 0.
                strSql.Append(",0 ") '「0」固定
                strSql.Append(",NULL ") '「NULL」固定
                strSql.Append(",NOW() ")
                strSql.Append(", ").Append(TORVAVIK.Common.Utility.UtilString.ToSql(G_stcUserInfo.strUserCd))
                strSql.Append(",NOW() ")
                strSql.Append(", ").Append(TORVAVIK.Common.Utility.UtilString.ToSql(G_stcUserInfo.strUserCd))
                strSql.Append(", ").Append(TORVAVIK.Common.Utility.UtilString.ToSql(eshList(LIST_COL_NO.START_TIME, iCnt).Text))
                strSql.Append(", ").Append(TORVAVIK.Common.Utility.UtilString.ToSql(eshList(LIST_COL_NO.END_TIME, iCnt).Text))
                strSql.Append(", ").Append(TORVAVIK.Common.Utility.UtilNumber.ToInt(eshList(LIST_COL_NO.DISP_COLOR, iCnt).Text))
                strSql.Append(", ").Append(TORVAVIK.Common.Utility.UtilNumber.ToInt(eshList(LIST_COL_NO.DISP_FCOLOR, iCnt).Text))
                strSql.Append(",0 ")
                strSql.Append(", ").Append(TORVAVIK.Common.Utility.UtilString.ToSql(eshList(LIST_COL_NO.MEMO, iCnt).Text))
                strSql.Append(");")

                ' Each row is sent as its own statement, within the caller's transaction.
                G_objDbClient.ExecuteNonQuery(strSql.ToString)
            Next

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
