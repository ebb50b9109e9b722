' Maintains the BMT063 master table of schedule kinds through one editable grid, eshList, with a
' code, a name, background and text colours, a function ID and a memo for each kind.
' P_fncSheetFormat lays out the grid once, and P_fncDisp then fills it from BMT063 joined to the
' SAT004 function-ID labels. The grid events add rows, pick colours and keep the preview cell in
' step with the colour numbers. btnReg_Click checks every non-blank row, then inside one
' transaction P_fncInsertSql deletes the whole table and inserts the grid's rows again.
' F_UpdateFlg marks unsaved edits, and P_blnEdit keeps programmatic fills from counting as edits.
Imports TORVAVIK.Common.Utility
Imports QuaneNo.modBaseVariable
Imports QuaneNo.modBaseFunction


Public Class frmMST063
    ''' <summary>
    ''' Column indices of eshList. The SELECT in P_fncDisp lists its columns in this same order, so
    ''' reordering members means changing both together.
    ''' </summary>
    Private Enum LIST_COL_NO
        WORK_KIND_CD                    '0.予定種別コード
        WORK_KIND_NM                    '1.予定種別名称
        SAMPLE                          '2.プレビュー
        DISP_COLOR                      '3.表示用背景色
        DISP_FCOLOR                     '4.表示用文字色
        FUNC_ID                         '5.機能ID
        FUNC_ID_NM                      '6.機能ID
        MEMO                            '7.備考
    End Enum
    '***************************************
    'イベント（フォーム）
    '***************************************
    Private Sub frmMST063_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' Drawing stays off while the sheet is formatted and filled, and Finally turns it back
            ' on even when loading fails.
            eshList.Redraw = False
            ' The row-header handler is attached here by AddHandler because its method has no
            ' Handles clause.
            AddHandler eshList.RowHeaders.HeaderDoubleClick, AddressOf eshListRowHeaders_HeaderDoubleClick
            ' Formatting must come before P_fncDisp, because the fill relies on the 8 columns and
            ' the editors set up there.
            Call P_fncSheetFormat()                         'Sheetの書式設定
            P_fncDisp()
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try

    End Sub

    Private Sub frmMST063_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' DefaultButton2 makes No the default, so pressing Enter on the prompt keeps the form
            ' open with its unsaved edits.
            If F_UpdateFlg AndAlso G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmMST063_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Me.Dispose()
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmMST063_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+F moves focus to the search box of the MDI parent, which is cast to frmREG120.
            ' A form with no MDI parent ignores the key.
            If e.Control = True AndAlso _
               e.KeyCode = Keys.F AndAlso _
               Not Me.MdiParent Is Nothing Then
                CType(Me.MdiParent, frmREG120).txtSearch.Focus()
            End If
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    '***************************************
    'イベント（eshListRowHeaders）
    '***************************************
    Private Sub eshListRowHeaders_HeaderDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        '　行追加
        Dim intDispRowCnt As Integer = e.Row + 1
        Try
            ' A negative row index does nothing.
            If e.Row < 0 Then Exit Try
            eshList.Redraw = False
            eshList.InsertRow(intDispRowCnt, False)
            ' The copy covers every column of the clicked row, format and text, so the duplicate
            ' keeps the preview cell's colours as well as the colour numbers.
            eshList.Copy(New GrapeCity.Win.ElTabelle.Range(0, e.Row, eshList.MaxColumns - 1, e.Row), New GrapeCity.Win.ElTabelle.Position(0, intDispRowCnt), GrapeCity.Win.ElTabelle.DataTransferMode.Format Or GrapeCity.Win.ElTabelle.DataTransferMode.Text)
            ' The row Tag is not part of the copied range, so it is carried over by hand.
            eshList.Rows(intDispRowCnt).Tag = eshList.Rows(e.Row).Tag

            F_UpdateFlg = True
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try
    End Sub

    '***************************************
    'イベント（eshList）
    '***************************************
    Private Sub eshList_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles eshList.KeyDown
        Try
            ' The Down arrow adds a row only when the cursor is on the last row and no cell is
            ' being edited. For example, with 50 rows and the cursor on index 49, the sheet grows
            ' to 51 rows.
            If e.KeyCode = Keys.Down AndAlso _
               eshList.EditType = GrapeCity.Win.ElTabelle.EditType.None AndAlso _
               eshList.EditState = False AndAlso _
               eshList.ActivePosition.Row = eshList.MaxRows - 1 Then
                eshList.Redraw = False
                eshList.MaxRows += 1
                F_UpdateFlg = True
            End If
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try
    End Sub

    Private Sub eshList_EnteredCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles eshList.EnteredCell
        Try
            ' The text is recorded when a cell is entered. P_fncDisp also resets it after each
            ' reload.
            P_strEnteredText = eshList.ActiveCell.Text
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub eshList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellDoubleClick
        Dim intCol As Integer = e.Column
        Dim intRow As Integer = e.Row
        Try
            Select Case intCol
                ' Only the two colour-number columns open the picker; double-clicks on other
                ' columns do nothing.
                Case LIST_COL_NO.DISP_COLOR, LIST_COL_NO.DISP_FCOLOR
                    'カラー選択ダイアログをインスタンス化
                    Using clrPicker As New ColorDialog
                        '色の初期表示
                        Select Case intCol
                            Case LIST_COL_NO.DISP_COLOR
                                ' The dialog opens on the preview cell's current colours, not on
                                ' the stored number.
                                clrPicker.Color = eshList.Item(LIST_COL_NO.SAMPLE, intRow).BackColor
                            Case LIST_COL_NO.DISP_FCOLOR
                                clrPicker.Color = eshList.Item(LIST_COL_NO.SAMPLE, intRow).ForeColor
                        End Select
                        clrPicker.FullOpen = True
                        clrPicker.AnyColor = True
                        clrPicker.SolidColorOnly = True

                        ' Cancel leaves the cell unchanged.
                        If clrPicker.ShowDialog() <> DialogResult.OK Then Exit Try

                        Select Case intCol
                            '書式ダミーセル：COLOR(R|G|B) → (B|G|R) 整数文字列に変換
                            Case LIST_COL_NO.DISP_COLOR
                                ' ToWin32 packs the colour as red + green*256 + blue*65536. Pure
                                ' red is 255, pure blue is 16711680, and white is 16777215, which
                                ' is within the 8-digit number editor.
                                eshList.Item(LIST_COL_NO.DISP_COLOR, intRow).Text = System.Drawing.ColorTranslator.ToWin32(clrPicker.Color)
                            Case LIST_COL_NO.DISP_FCOLOR
                                eshList.Item(LIST_COL_NO.DISP_FCOLOR, intRow).Text = System.Drawing.ColorTranslator.ToWin32(clrPicker.Color)
                        End Select
                    End Using
            End Select
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
    Private Sub eshList_ValueChanged(ByVal sender As Object, _
                                     ByVal e As GrapeCity.Win.ElTabelle.ValueChangedEventArgs) Handles eshList.ValueChanged
        Dim intCol As Integer
        Dim intRow As Integer
        Dim strValue As String
        Try
            ' P_blnEdit is False while P_fncDisp fills the sheet, so values loaded from the
            ' database neither set F_UpdateFlg nor rerun the preview logic.
            If P_blnEdit = False Then Exit Try

            F_UpdateFlg = True
            intRow = e.Position.Row
            intCol = e.Position.Column
            strValue = eshList.Item(intCol, intRow).Text

            Me.Cursor = Cursors.WaitCursor

            With eshList
                Select Case intCol
                    '予定種別コード
                    Case LIST_COL_NO.WORK_KIND_CD
                        If strValue <> "" Then
                            ' Code values are only rewritten when the cell is non-empty; an
                            ' emptied code cell is left as is.
                            eshList.Item(intCol, intRow).Text = strValue.PadLeft(1, "0"c)
                        End If

                        '表示背景色
                    Case LIST_COL_NO.DISP_COLOR
                        ' An emptied background colour shows the preview in the sheet's disabled
                        ' colour, not in the colour that was there before.
                        If eshList.Item(intCol, intRow).Text.CompareTo(String.Empty) = 0 Then
                            '未設定時
                            eshList.Item(LIST_COL_NO.SAMPLE, intRow).BackColor = G_stcUserInfo.objSheetDisabledBackColor
                        Else
                            eshList.Item(LIST_COL_NO.SAMPLE, intRow).BackColor = _
                            System.Drawing.ColorTranslator.FromWin32(CInt(eshList.Item(intCol, intRow).Text))
                        End If

                        '表示文字色
                    Case LIST_COL_NO.DISP_FCOLOR
                        ' An emptied text colour blanks the preview text instead of recolouring
                        ' it.
                        If eshList.Item(intCol, intRow).Text.CompareTo(String.Empty) = 0 Then
                            '未設定時
                            eshList.Item(LIST_COL_NO.SAMPLE, intRow).Text = ""
                        Else
                            ' The preview text is the enum member's name, the same literal
                            ' P_fncDisp selects into the SAMPLE column.
                            eshList.Item(LIST_COL_NO.SAMPLE, intRow).Text = LIST_COL_NO.SAMPLE.ToString()
                            eshList.Item(LIST_COL_NO.SAMPLE, intRow).ForeColor = _
                            System.Drawing.ColorTranslator.FromWin32(CInt(eshList.Item(intCol, intRow).Text))
                        End If

                    Case Else
                        '処理を行わない
                End Select
            End With
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    '***************************************
    'イベント（登録）
    '***************************************
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Try
            Dim intRowCnt As Integer
            Dim intRowCnt2 As Integer
            Dim Exp As Exception
            Dim strFldName As String

            ' The sort is cleared first, because AutoSort is on and rows may be shown in a sorted
            ' order.
            eshList.ClearSortString()

            strFldName = ""
            ' Passing an empty string clears the status label before validation starts.
            G_fncSetStatusLabel(strFldName)

            '空キーチェック
            With eshList
                ' Checks run row by row in column order: code, name, background colour, text
                ' colour, function ID, then duplicates. The first failure puts the cursor on the
                ' offending cell and leaves without saving anything.
                For intRowCnt = 0 To eshList.MaxRows - 1

                    '全体入力省略チェック
                    If eshList.Item(LIST_COL_NO.WORK_KIND_CD, intRowCnt).Text.CompareTo(String.Empty) = 0 AndAlso eshList.Item(LIST_COL_NO.WORK_KIND_NM, intRowCnt).Text.CompareTo(String.Empty) = 0 Then
                        ' A row with both code and name empty is skipped, wherever it stands, so
                        ' blank rows above the data leave the rows below them checked and saved.
                        Continue For
                    End If

                    '空データ時
                    If Not G_fncSheetNeedCheck(eshList, eshList.Item(LIST_COL_NO.WORK_KIND_CD, intRowCnt), eshList.ColumnHeaders(LIST_COL_NO.WORK_KIND_CD, 0).Value) Then
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.WORK_KIND_CD, intRowCnt)
                        Exit Try
                    End If

                    If Not G_fncSheetNeedCheck(eshList, eshList.Item(LIST_COL_NO.WORK_KIND_NM, intRowCnt), eshList.ColumnHeaders(LIST_COL_NO.WORK_KIND_NM, 0).Value) Then
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.WORK_KIND_NM, intRowCnt)
                        Exit Try
                    End If

                    ' The colour columns get their own message instead of G_fncSheetNeedCheck,
                    ' asking for the column by its header text.
                    If (eshList.Item(LIST_COL_NO.DISP_COLOR, intRowCnt).Text = "") Then
                        G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.DISP_COLOR, 0).Value & "を入力してください。", _
                                    MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DISP_COLOR, intRowCnt)
                        eshList.Focus()
                        Exit Try
                    End If

                    If (eshList.Item(LIST_COL_NO.DISP_FCOLOR, intRowCnt).Text = "") Then
                        G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.DISP_FCOLOR, 0).Value & "を入力してください。", _
                                    MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.DISP_FCOLOR, intRowCnt)
                        eshList.Focus()
                        Exit Try
                    End If
                    If Not G_fncSheetNeedCheck(eshList, eshList.Item(LIST_COL_NO.FUNC_ID, intRowCnt), eshList.ColumnHeaders(LIST_COL_NO.FUNC_ID, 0).Value) Then
                        eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.FUNC_ID, intRowCnt)
                        Exit Try
                    End If

                    '重複データチェック
                    For intRowCnt2 = intRowCnt + 1 To eshList.MaxRows - 1
                        If eshList.Item(LIST_COL_NO.WORK_KIND_CD, intRowCnt).Text = eshList.Item(LIST_COL_NO.WORK_KIND_CD, intRowCnt2).Text Then

                            G_fncMsgBox(eshList.ColumnHeaders(LIST_COL_NO.WORK_KIND_CD, 0).Value & "が重複している為、登録できません。" & ControlChars.CrLf & _
                                        "（" & intRowCnt + 1 & "行目と" & intRowCnt2 + 1 & "行目）", _
                                        MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(LIST_COL_NO.WORK_KIND_CD, intRowCnt2)
                            eshList.Focus()
                            Exit Try
                        End If
                    Next intRowCnt2
                Next intRowCnt
            End With

            If G_fncMsgBox("登録します。よろしいですか？", _
                            MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
                            My.Application.Info.Title) <> MsgBoxResult.Yes Then
                Exit Try
            End If

            '更新処理
            Me.Cursor = Cursors.WaitCursor
            ' The transaction spans the delete-all and every insert in P_fncInsertSql, so a
            ' failure part way through leaves the table as it was.
            G_objDbClient.BeginTransaction()
            Try
                eshList.Redraw = False
                P_fncInsertSql()                                       '追加更新処理
                eshList.Redraw = True
                ' Commit comes only after every row has been inserted.
                G_objDbClient.Commit()

                Call G_fncMsgBox("登録しました。", MsgBoxStyle.Information, My.Application.Info.Title)

                eshList.Redraw = False
                ' Reloading puts the rows in code order and clears F_UpdateFlg through P_fncDisp.
                P_fncDisp()                                            '一覧データを取得

            Catch Exp
                ' Rollback undoes the DELETE and any rows already inserted. The exception is then
                ' rethrown to the outer handler.
                G_objDbClient.Rollback()
                Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + Exp.Message, _
                          MsgBoxStyle.Critical, My.Application.Info.Title)
                Throw
            End Try

        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            Me.Cursor = Cursors.Default
            eshList.Redraw = True
        End Try

    End Sub

    '***************************************
    'イベント（EXCEL出力）
    '***************************************
    Private Sub btnExcelOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelOutput.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            eshList.Redraw = False

            For intRowCnt As Integer = 0 To eshList.MaxRows - 1
                ' Copies the combo text into the plain FUNC_ID_NM column and swaps which of the
                ' two is visible, so the export gets plain text. Finally reverses the swap, even
                ' when the export fails.
                eshList.Item(LIST_COL_NO.FUNC_ID_NM, intRowCnt).Text = eshList.Item(LIST_COL_NO.FUNC_ID, intRowCnt).Text
            Next intRowCnt

            ' Only the plain-text copy is visible while G_fncExcelOutput runs.
            eshList.Columns(LIST_COL_NO.FUNC_ID).Hidden = True
            eshList.Columns(LIST_COL_NO.FUNC_ID_NM).Hidden = False
            eshList.Redraw = True

            G_fncExcelOutput(eshList, P_fncGetMasterExcelName())              'Excel出力処理

            eshList.Redraw = False

        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)

        Finally
            ' These two lines restore the layout P_fncSheetFormat set up: the combo column visible
            ' and the text copy hidden.
            eshList.Columns(LIST_COL_NO.FUNC_ID).Hidden = False
            eshList.Columns(LIST_COL_NO.FUNC_ID_NM).Hidden = True
            eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    '***************************************
    'イベント（再表示）
    '***************************************
    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
        Try
            ' Reloading throws away unsaved grid edits, so the prompt comes first, with No as the
            ' default.
            If F_UpdateFlg AndAlso G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Try
            End If
            Me.Cursor = Cursors.WaitCursor
            eshList.Redraw = False
            ' P_fncDisp clears F_UpdateFlg, so after a reload the form counts as saved.
            Call P_fncDisp()                                       '一覧データを取得

        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    '***************************************
    'イベント（閉じる）
    '***************************************
    Private Sub btnMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" + ControlChars.CrLf + "内容：" + ex.Message, _
                      MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    '***************************************
    'プライベート関数（シートの書式設定）
    '***************************************
    Private Function P_fncSheetFormat() As Boolean
        Try
            ' ShortCuts takes an array of actions; this one has a single entry.
            Dim Col(0) As Integer '一列だけ指定

            ' Enter moves to the next cell in the same row instead of the row below.
            Col(0) = GrapeCity.Win.ElTabelle.ShortcutAction.ActivateNextCellInRow
            eshList.ShortCuts.Add(Keys.Enter, Col)
            eshList.AllowClipboard = True
            'シートの設定
            eshList.MaxColumns = 8
            ' The sheet always starts with 50 rows; P_fncDisp keeps at least this many after a
            ' reload.
            eshList.MaxRows = 50
            eshList.Font = New Font("ＭＳ ゴシック", 9)
            eshList.ForeColor = Color.Black
            eshList.DisabledForeColor = Color.Black
            eshList.AutoSort = True
            eshList.HighlightEditText = True                       '編集中のデータを太字にする
            eshList.RowHeaders.Visible = True                      'RowHeaderを表示する
            eshList.ColumnHeaders.AllowResize = True
            eshList.RowHeaders.HighLight = True                    'カレントセルがある行の行番号の文字をボールドにする
            eshList.RowHeaders.Font = New Font("ＭＳ ゴシック", 9) '行番号のフォント
            eshList.AutoExtendLastColumn = True                    '最後列自動拡張（横に間延び）
            eshList.ColumnHeaders.Font = New Font("ＭＳ ゴシック", 9) '列見出しのフォント
            '列名称の設定
            eshList.ColumnHeaders(LIST_COL_NO.WORK_KIND_CD, 0).Value = "予定種別コード"
            eshList.ColumnHeaders(LIST_COL_NO.WORK_KIND_NM, 0).Value = "予定種別名"
            eshList.ColumnHeaders(LIST_COL_NO.SAMPLE, 0).Value = "プレビュー"
            eshList.ColumnHeaders(LIST_COL_NO.DISP_COLOR, 0).Value = "表示背景色"
            eshList.ColumnHeaders(LIST_COL_NO.DISP_FCOLOR, 0).Value = "表示文字色"
            eshList.ColumnHeaders(LIST_COL_NO.FUNC_ID, 0).Value = "機能ID"
            eshList.ColumnHeaders(LIST_COL_NO.FUNC_ID_NM, 0).Value = "機能ID"
            eshList.ColumnHeaders(LIST_COL_NO.MEMO, 0).Value = "備考"

            '列幅設定
            eshList.Columns(LIST_COL_NO.WORK_KIND_CD).Width = 100
            eshList.Columns(LIST_COL_NO.WORK_KIND_NM).Width = 150
            eshList.Columns(LIST_COL_NO.SAMPLE).Width = 100
            eshList.Columns(LIST_COL_NO.DISP_COLOR).Width = 100
            eshList.Columns(LIST_COL_NO.DISP_FCOLOR).Width = 100
            eshList.Columns(LIST_COL_NO.FUNC_ID).Width = 100
            eshList.Columns(LIST_COL_NO.FUNC_ID_NM).Width = 100
            eshList.Columns(LIST_COL_NO.MEMO).Width = 100

            ' FUNC_ID_NM holds the label loaded by the query and the plain text used for Excel
            ' output, so it stays hidden in normal use.
            eshList.Columns(LIST_COL_NO.FUNC_ID_NM).Hidden = True

            '入力必須項目の網掛け色の設定はフォームLOAD時に一括でセット
            eshList.Columns(LIST_COL_NO.WORK_KIND_CD).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.WORK_KIND_NM).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.DISP_COLOR).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.DISP_FCOLOR).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.FUNC_ID).BackColor = G_stcUserInfo.objSheetNeedColor
            eshList.Columns(LIST_COL_NO.FUNC_ID_NM).BackColor = G_stcUserInfo.objSheetNeedColor

            'マスタールールに従って列ごとに入力規則を設定
            Call G_fncSetTextEditor(eshList, LIST_COL_NO.WORK_KIND_CD, 1, ImeMode.Disable, True)
            Call G_fncSetTextEditor(eshList, LIST_COL_NO.WORK_KIND_NM, 10, ImeMode.Hiragana, False)
            Call G_fncSetLabelEditor(eshList, LIST_COL_NO.SAMPLE)                    'プレビュー
            ' The colour columns accept whole numbers from 0 to 99999999, which covers every Win32
            ' colour value up to 16777215.
            Call G_fncSetNumberEditor(eshList, LIST_COL_NO.DISP_COLOR, 8, 0, 0D, 99999999D)         '表示背景色
            Call G_fncSetNumberEditor(eshList, LIST_COL_NO.DISP_FCOLOR, 8, 0, 0D, 99999999D)        '表示文字色
            ' The combo is keyed by "BMT063.FUNC_ID", the same KIND_CD that P_fncDisp uses to
            ' filter SAT004 for the labels.
            Call G_fncSetSuperiorComboEditor(eshList, _
                                             LIST_COL_NO.FUNC_ID, 4, "BMT063.FUNC_ID", _
                                             False, ImeMode.Disable, True)                                '機能ID
            Call G_fncSetTextEditor(eshList, LIST_COL_NO.MEMO, 100, ImeMode.Hiragana, False)

            '中央寄せ
            eshList.Columns(LIST_COL_NO.SAMPLE).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center

            'セル罫線
            eshList.SetBorder(New GrapeCity.Win.ElTabelle.Range("*:*"), _
                              New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Thin), _
                              GrapeCity.Win.ElTabelle.Borders.All)
            ' Errors are rethrown so that frmMST063_Load reports them; True is returned only when
            ' formatting completed.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '***************************************
    'プライベート関数（一覧取得処理）
    '***************************************
    Private Function P_fncDisp() As Boolean
        Dim sqlCmd As New System.Text.StringBuilder             'SQLコマンド
        Dim intRowCnt As Integer                                '行カウント

        Try
            sqlCmd = New System.Text.StringBuilder
            intRowCnt = 0
            P_blnEdit = False

            sqlCmd = New System.Text.StringBuilder
            '予定種別マスタよりデータを取得
            sqlCmd.Append(Constants.vbCrLf).Append("SELECT")
            sqlCmd.Append(Constants.vbCrLf).Append("     BMT063.WORK_KIND_CD")
            sqlCmd.Append(Constants.vbCrLf).Append("    ,BMT063.WORK_KIND_NM")
            ' A constant text column fills every preview cell with the word SAMPLE, the same text
            ' eshList_ValueChanged writes.
            sqlCmd.Append(Constants.vbCrLf).Append("    ,").Append(UtilString.ToSql(LIST_COL_NO.SAMPLE.ToString())).Append("   AS SAMPLE")
            sqlCmd.Append(Constants.vbCrLf).Append("    ,BMT063.DISP_COLOR")
            sqlCmd.Append(Constants.vbCrLf).Append("    ,BMT063.DISP_FCOLOR")
            sqlCmd.Append(Constants.vbCrLf).Append("    ,BMT063.FUNC_ID")
            sqlCmd.Append(Constants.vbCrLf).Append("    ,TMP001.VALUE1 AS FUNC_ID_NM")
            sqlCmd.Append(Constants.vbCrLf).Append("    ,BMT063.MEMO")
            sqlCmd.Append(Constants.vbCrLf).Append("FROM (BMT063")
            ' The LEFT JOIN keeps kinds whose FUNC_ID has no SAT004 label; their FUNC_ID_NM comes
            ' back empty.
            sqlCmd.Append(Constants.vbCrLf).Append("LEFT JOIN (SELECT * FROM SAT004")
            sqlCmd.Append(Constants.vbCrLf).Append("           WHERE KIND_CD  = 'BMT063.FUNC_ID') TMP001")
            sqlCmd.Append(Constants.vbCrLf).Append("     ON BMT063.FUNC_ID = TMP001.FLG_ID) ")
            ' Rows without a code are excluded, so every loaded row has a key.
            sqlCmd.Append(Constants.vbCrLf).Append("WHERE BMT063.WORK_KIND_CD IS NOT NULL")
            sqlCmd.Append(Constants.vbCrLf).Append("ORDER BY BMT063.WORK_KIND_CD")

            ' The sheet is emptied and unbound before G_fncSqlToSheet fills it, so no rows from
            ' the previous load remain.
            eshList.MaxRows = 0
            eshList.DataSource = Nothing
            Call G_fncSqlToSheet(sqlCmd.ToString, eshList, True, -1, -1)

            For intRowCnt = 0 To eshList.MaxRows - 1

                ' The combo is set from the joined label text, not from the stored FUNC_ID.
                G_fncSetSupComboValue(eshList.Item(LIST_COL_NO.FUNC_ID, intRowCnt), _
                                      eshList.Item(LIST_COL_NO.FUNC_ID_NM, intRowCnt).Text)

                ' Stored colours go back through FromWin32; for example, DISP_COLOR 255 paints the
                ' preview background red.
                eshList.Item(LIST_COL_NO.SAMPLE, intRowCnt).BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(eshList.Item(LIST_COL_NO.DISP_COLOR, intRowCnt).Value))
                eshList.Item(LIST_COL_NO.SAMPLE, intRowCnt).ForeColor = System.Drawing.ColorTranslator.FromWin32(CInt(eshList.Item(LIST_COL_NO.DISP_FCOLOR, intRowCnt).Value))
            Next

            '最低行数を確保
            If eshList.MaxRows < 50 Then
                eshList.MaxRows = 50
            End If

            P_strEnteredText = eshList.ActiveCell.Text
            ' Edits start counting only from here, after the fill, and F_UpdateFlg is reset to
            ' match the freshly loaded data.
            P_blnEdit = True
            F_UpdateFlg = False

            Return True
        Catch ex As Exception

            Throw
        Finally

        End Try
    End Function

    '***************************************
    'プライベート関数（SQLコマンド発行処理）
    '***************************************
    Private Function P_fncInsertSql() As Boolean
        Dim sqlCmd As New System.Text.StringBuilder             'SQLコマンド
        Dim intRowCnt As Integer                                 '行カウント
        Try
            '全てのデータ削除
            G_objDbClient.ExecuteNonQuery(" DELETE FROM BMT063 ")
            '明細分ループ
            P_fncInsertSql = False

            ' Every row is sent, including rows appended beyond the first 50, except rows with
            ' both code and name empty, as in btnReg_Click.
            For intRowCnt = 0 To eshList.MaxRows - 1

                '全体入力省略チェック
                If eshList.Item(LIST_COL_NO.WORK_KIND_CD, intRowCnt).Text.CompareTo(String.Empty) = 0 AndAlso eshList.Item(LIST_COL_NO.WORK_KIND_NM, intRowCnt).Text.CompareTo(String.Empty) = 0 Then
                    Continue For
                End If

                sqlCmd = New System.Text.StringBuilder

                ' One INSERT is built and run per row. Text values go through UtilString.ToSql and
                ' numbers through UtilNumber.ToInt.
                sqlCmd.Append(vbTab & "INSERT INTO ")            'データ追加
                sqlCmd.Append(vbTab & "BMT063( ")
                sqlCmd.Append(vbTab & "     [WORK_KIND_CD]")
                sqlCmd.Append(vbTab & "    ,[DEL_FLG]")
                sqlCmd.Append(vbTab & "    ,[DEL_DT]")
                sqlCmd.Append(vbTab & "    ,[UPDT_DT]")
                sqlCmd.Append(vbTab & "    ,[UPDT_USER]")
                sqlCmd.Append(vbTab & "    ,[ISRT_DT]")
                sqlCmd.Append(vbTab & "    ,[ISRT_USER]")
                sqlCmd.Append(vbTab & "    ,[WORK_KIND_NM]")
                sqlCmd.Append(vbTab & "    ,[DISP_COLOR]")
                sqlCmd.Append(vbTab & "    ,[DISP_FCOLOR]")
                sqlCmd.Append(vbTab & "    ,[FUNC_ID]")
                sqlCmd.Append(vbTab & "    ,[OUT_ORDER]")
                sqlCmd.Append(vbTab & "    ,[MEMO]")
                sqlCmd.Append(") VALUES (")
                sqlCmd.Append(" ").Append(UtilString.ToSql(eshList.Item(LIST_COL_NO.WORK_KIND_CD, intRowCnt).Text))     'WORK_KIND_CD   -   予定種別コード
                ' Rebuilt rows are never marked deleted, and both timestamps and both user columns
                ' are set fresh, so the earlier insert date and user are not kept.
                sqlCmd.Append(",0 ")                           'DEL_FLG        -   削除フラグ
                sqlCmd.Append(",NULL ")                        'DEL_DT         -   削除日時
                sqlCmd.Append(",NOW() ")                       'UPDT_DT        -   更新日時
                sqlCmd.Append(", ").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))  'UPDT_USER      -   更新者
                sqlCmd.Append(",NOW() ")                       'ISRT_DT        -   登録日時
                sqlCmd.Append(", ").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))  'ISRT_USER      -   登録者
                sqlCmd.Append(", ").Append(UtilString.ToSql(eshList.Item(LIST_COL_NO.WORK_KIND_NM, intRowCnt).Text))     'WORK_KIND_NM   -   予定種別名
                sqlCmd.Append(", ").Append(UtilNumber.ToInt(eshList.Item(LIST_COL_NO.DISP_COLOR, intRowCnt).Text))     '書式ダミーセル：(B|G|R) → 10進数整数に変換
                sqlCmd.Append(", ").Append(UtilNumber.ToInt(eshList.Item(LIST_COL_NO.DISP_FCOLOR, intRowCnt).Text))     '書式ダミーセル：(B|G|R) → 10進数整数に変換
                ' The combo's Value member, not its display text, is stored. An empty combo is
                ' stored as NULL.
                If eshList.Item(LIST_COL_NO.FUNC_ID, intRowCnt).Text <> "" Then
                    sqlCmd.Append(",").Append(UtilNumber.ToInt(G_fncGetSupComboValue(eshList.Item(LIST_COL_NO.FUNC_ID, intRowCnt), _
                                GrapeCity.Win.ElTabelle.Editors.TargetMember.Value)))
                Else
                    sqlCmd.Append(", NULL")
                End If
                ' OUT_ORDER is always written as 0.
                sqlCmd.Append(",0 ")
                sqlCmd.Append(", ").Append(UtilString.ToSql(eshList.Item(LIST_COL_NO.MEMO, intRowCnt).Text))
                sqlCmd.Append(");")
                G_objDbClient.ExecuteNonQuery(sqlCmd.ToString)
            Next intRowCnt

            ' Reaching this line means every insert succeeded; any failure is rethrown to
            ' btnReg_Click, which rolls back.
            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
