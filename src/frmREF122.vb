' Shows a one-week plan sheet with a row block for each user and a column for each day, starting
' at the chosen date. Load builds the holiday-kind legend with P_fncInitNotes before the first
' P_fncDisp, because P_fncDisp colours the day headers from those legend labels. P_fncDisp runs
' one joined query and walks its ordered rows, filling visible day cells and hidden tip columns.
' The cell click handler reads those tip columns back. The date, group code and navigation events
' all redisplay through P_fncDisp. The tip object and the start date live in the shared
' G_stcScInfo, which P_fncDisp writes back.
Option Explicit On

Imports System.Text


Imports GrapeCity.Win.ElTabelle		                                    '//エルシート用
Imports TORVAVIK.Common
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Win

Public Class frmREF122

#Region " フィールド定義 "

    '"表示"色
    Private objShiftRangeColor As Color = System.Drawing.Color.FromArgb(255, 255, 255, 192)
    '"名前"色
    Private objNmRangeColor As Color = System.Drawing.Color.FromArgb(255, 255, 255, 255)

    '区分領域色
    Private lblHolidayColor() As Label
    ''' <summary>
    ''' Legend swatch and caption labels, rebuilt by P_fncInitNotes with one pair per SAT004 row.
    ''' P_fncDisp indexes lblHolidayColor directly by a calendar row's KIND_ID (1 to 4).
    ''' </summary>
    Private lblHolidayValue() As Label

    '画面表示時の基準日
    Private datDispDay As DateTime = G_objDbClient.Sysdate()

    ''' <summary>
    ''' Smallest row block per user: the name and shift row plus at least one plan row. Merging the
    ''' name cell over the block relies on the block having this height.
    ''' </summary>
    Private Const MIN_ROW_CNT As Integer = 2
    ''' <summary>
    ''' Number of day columns. It is also the offset from a day column to its hidden tip column, so
    ''' the sheet has 2 * 7 + 1 = 15 columns: name, seven days, then seven tip columns.
    ''' </summary>
    Private Const DISP_DT As Integer = 7

#End Region

#Region " フォームイベント(フォーム)"
    ''' <summary>フォームアクティベート</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Sub frmREF122_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Reloads whenever the form regains focus, so changes made in other windows appear. With
        ' an empty date this is skipped, because P_fncDisp would otherwise clear the sheet and
        ' show its input prompt on every activation.
        Try
            If idaDispDay.Value IsNot Nothing Then
                'リスト再表示
                P_fncDisp()
            End If
        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                   "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>フォームディアクティベート</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Sub frmREF122_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' The shared tip is closed so it does not stay floating over another window.
        Try
            'フォーカス移動時にチップを閉じる
            G_stcScInfo.objTip.CloseTip()
        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                   "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>フォームクローズ</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Sub frmREF122_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Disposeを単独で呼び出すとGCにて再利用されてしまうため
            Me.Dispose()
        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                   "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>フォームロード</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Sub frmREF122_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Disabling the form keeps user input from firing events before the legend and sheet
        ' exist. The Finally re-enables it even when loading fails.
        Try
            Me.Enabled = False

            'フレームを初期化
            Call P_fncInitNotes(Me.pnlNote)

            '領域のすべてのコントロールを初期化
            Call G_fncClearControl(Me)

            '日付項目のMask,範囲チェック
            Call G_fncSetInputManConfig(Me.idaDispDay, 1)

            ' The start date comes from G_stcScInfo.datDate, which P_fncDisp updates, so reopening
            ' the form shows the last week viewed.
            idaDispDay.Value = G_stcScInfo.datDate

            ' The group code also comes from the shared screen info. The name is looked up from it
            ' so both fields agree before the first query.
            iedGroupCd.Text = G_stcScInfo.strGroupCd
            lblGroupNm.Text = G_fncCodeToName(MASTER_NO.GROUP, iedGroupCd, "", "")

            '独自にチップコントロールをインスタンス化
            G_stcScInfo.objTip = New RichTip

            'リスト再表示
            P_fncDisp()

        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                  "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>フォームのリサイズ イベント</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Sub frmREF122_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Column widths and row heights depend on the sheet size, so they are recomputed on every
        ' resize; P_fncResize also closes an open tip.
        Try
            Call P_fncResize()
        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                   "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>個人予定(週表示)Move</summary>
    Private Sub frmREF122_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move
        ' The tip is positioned in screen terms from cell coordinates, so moving the form would
        ' leave it in the wrong place.
        Try
            'チップが残るのを防ぐ
            If G_stcScInfo.objTip IsNot Nothing Then G_stcScInfo.objTip.CloseTip()
        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                   "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region " フォームイベント（コントロール・その他） "
    '''=========================================================================
    ''' <summary>
    ''' ワークグループボタン押下イベント
    ''' </summary>
    ''' <remarks>
    ''' Created 2010/08/31
    ''' </remarks>
    '''=========================================================================
    Private Sub btnGroupCd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupCd.Click
        Try
            Dim stcRtn As frmLST000.Lst000_Return

            ' Opens the group master selection list. The dialog is disposed right after its return
            ' structure is read, and fields are updated only when the user confirmed a choice.
            stcRtn = frmLST000.F_fncShow(MASTER_NO.GROUP, "", "", "", False)
            frmLST000.Dispose()
            If stcRtn.blnReturn = True Then
                iedGroupCd.Text = stcRtn.strCode
                lblGroupNm.Text = stcRtn.strName

                'リスト再表示
                Call P_fncDisp()
            End If
        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                    "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>ワークグループ項目Validating</summary>
    ''' <remarks>
    ''' Created 2010/08/31
    ''' </remarks>
    Private Sub iedGroupCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedGroupCd.Validating

        Try

            ' sender is typed Object, so Text and MaxLength are resolved at run time on the input
            ' control. An empty code clears the name, and the query then lists every user instead
            ' of one group.
            If sender.Text.CompareTo(String.Empty) = 0 Then
                lblGroupNm.Text = String.Empty
            Else
                ' Short codes are zero-filled to the field length, for example "5" becomes "005"
                ' with MaxLength 3, so they match stored group codes.
                sender.Text = sender.Text.PadLeft(sender.MaxLength, "0")

                ' The sheet is reloaded after every validation of this field, even when the code
                ' is unchanged.
                lblGroupNm.Text = G_fncCodeToName(MASTER_NO.GROUP, iedGroupCd, btnGroupCd.Text, "")

            End If

            'リスト再表示
            Call P_fncDisp()

        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                   "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>予定日Validating</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Sub idaDispDay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles idaDispDay.Validating
        Try
            ' Reloads only when the entered date differs from the one recorded at the last
            ' validation; the new date is then recorded.
            If datDispDay.CompareTo(CType(idaDispDay.Value, DateTime)) <> 0 Then
                ' An empty date clears the rows and returns focus directly, without the message
                ' P_fncDisp would show.
                If IsNothing(idaDispDay.Value) Then
                    eshList.MaxRows = 0
                    '初期SetFocus 
                    idaDispDay.Focus()
                Else
                    'リスト再表示
                    Call P_fncDisp()
                End If
                datDispDay = CType(idaDispDay.Value, DateTime)
            End If
        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                   "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>週移動ボタン、日移動ボタン押下イベント</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Sub MoveDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRevDay.Click, btnForwardDay.Click, btnRevMonth.Click, btnForwardMonth.Click
        Try
            '日付空の場合
            If IsNothing(idaDispDay.Value) Then
                eshList.MaxRows = 0
                '初期SetFocus 
                Dim strMsg As String = "日付を入力してください。"
                G_fncMsgBox(strMsg, MsgBoxStyle.Exclamation, _
                            My.Application.Info.Title)
                idaDispDay.Focus()
                Exit Sub
            End If

            ' The Day buttons shift the date by one day and the Month buttons by seven, keeping
            ' the sheet aligned to a full week.
            If sender Is Me.btnRevDay Then
                idaDispDay.Value = idaDispDay.Value.AddDays(-1)
            ElseIf sender Is Me.btnRevMonth Then
                idaDispDay.Value = idaDispDay.Value.AddDays(-7)
            ElseIf sender Is Me.btnForwardDay Then
                idaDispDay.Value = idaDispDay.Value.AddDays(1)
            ElseIf sender Is Me.btnForwardMonth Then
                idaDispDay.Value = idaDispDay.Value.AddDays(7)
            Else
                ' Any other sender gets today's database date, passed through a yyyy/MM/dd string
                ' so the time of day is dropped.
                idaDispDay.Value = GrapeCity.Win.Input.DateTimeEx.ParseExact(G_objDbClient.Sysdate.ToString("yyyy/MM/dd"), "yyyy/MM/dd", Nothing)
            End If

            P_fncDisp()
        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                   "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>エクセル出力ボタン Click</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Sub btnExcelOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelOutput.Click
        Try
            ' Zero rows means nothing is shown: either the date was empty or the query returned no
            ' rows.
            If eshList.MaxRows = 0 Then
                Dim strMsg As String = "該当データが存在しません。"
                G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
            Else
                '初期カーソル
                Me.Cursor = Cursors.WaitCursor

                ' Exports the sheet as currently displayed under the fixed title passed here.
                Call G_fncElTabelleSaveXlsFile(Me.eshList, "個人予定（週表示）", True, -1, -1, False)
                '再びカーソルをデフォルトに戻す
                Me.Cursor = Cursors.Default
            End If

        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                   "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>再表示 Click</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
        Try
            'リスト再表示
            Call P_fncDisp()
        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                   "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>閉じる</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応</remarks>
    Private Sub btnMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' Closing raises FormClosed, which disposes the form.
            Me.Close()
        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                    "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region " フォームイベント（Sheet） "

    ''' <summary>シートクリック</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Sub eshList_CellClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellClick
        Dim intCol As Integer
        Dim intRow As Integer

        Try
            ' The clicked position is kept so the tip can be placed at that cell's rectangle.
            intRow = e.Row                                                          '//現在クリックされた行
            intCol = e.Column                                                       '//現在クリックされた列

            ' Any previous tip is closed first, so a click on an empty cell still removes the old
            ' one.
            If G_stcScInfo.objTip IsNot Nothing Then G_stcScInfo.objTip.CloseTip()

            ' For a day column c (1 to 7) the tip text is kept in hidden column c+7, written when the
            ' plan rows are filled. No text there means no plan was written on that row; the name
            ' column 0 has no tip.
            If e.Column < 1 OrElse eshList(e.Column + DISP_DT, e.Row).Text = "" Then Exit Sub

            Dim strParam() As String
            ' The stored text is the detail block, a comma, then the member name. It is split at
            ' the last comma, so part 0 is the detail with any comma of its own and part 1 the name.
            strParam = RegularExpressions.Regex.Split(eshList(e.Column + DISP_DT, e.Row).Text, ",(?=[^,]*$)")

            ' For example, "D,1,NM" splits into "D,1" and "NM". An empty detail part leaves no tip
            ' to show.
            If strParam(0) = "" Then Exit Sub

            ' The tip is offset 10 px right and 7 px down from the cell's top-left corner. Its
            ' title is the member name and its body is the four-line detail block.
            G_stcScInfo.objTip.ShowTip(Me.eshList, eshList.PositionToRectangle(New Position(intCol, intRow)).X + 10, eshList.PositionToRectangle(New Position(intCol, intRow)).Y + 7, strParam(1), strParam(0), IconType.None)

        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                   "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>シートスクロール</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Sub eshList_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles eshList.Scroll
        ' Scrolling moves cells away from the spot where the tip was drawn, so the tip is closed.
        Try
            'チップが残るのを防ぐ
            G_stcScInfo.objTip.CloseTip()

        Catch exp As Exception
            Dim strMsg As String = Me.Text & "でエラーが発生しました。" & ControlChars.CrLf & _
                                 "内容：" & exp.Message
            G_fncMsgBox(strMsg, MsgBoxStyle.Critical, _
                        My.Application.Info.Title)
        End Try
    End Sub

#End Region

#Region " メソッド "

    ''' <summary>リスト表示処理</summary>
    ''' <remarks>個人予定（週表示）データ再表示</remarks>
    ''' <history>
    ''' Created 2009/09/08 BASE対応
    ''' </history>
    Private Function P_fncDisp() As Boolean

        ' Disposed in Finally. It stays Nothing on the early empty-date exit, which the Finally
        ' check allows for.
        Dim dtrData As System.Data.Common.DbDataReader
        Dim datDispEndDay As DateTime
        Dim intRowCnt As Integer
        Dim intColCnt As Integer

        Dim intRow As Integer
        Dim intCol As Integer


        ' A single multiline TextEditor instance is assigned to every cell written below, so
        ' CRLF-joined shift and detail text wraps.
        Dim txeReadOnly As New GrapeCity.Win.ElTabelle.Editors.TextEditor()
        Dim strSql As New System.Text.StringBuilder()

        Dim strStart As String
        Dim strEnd As String
        Dim strReturn As String
        Dim strUserCd As String = ""
        Dim strWorkDt As String = ""

        Try
            '日付空の場合
            If IsNothing(idaDispDay.Value) Then
                eshList.MaxRows = 0
                '初期SetFocus 
                Dim strMsg As String = "日付を入力してください。"
                G_fncMsgBox(strMsg, MsgBoxStyle.Exclamation, _
                            My.Application.Info.Title)
                idaDispDay.Focus()
                Exit Function
            End If

            '初期カーソル
            Me.Cursor = Cursors.WaitCursor

            '//画面描画を停止
            eshList.Redraw = False

            ' Writing the date back to shared screen info lets Load reopen the form on this week.
            G_stcScInfo.datDate = idaDispDay.Value.Date

            ' The end is exclusive: a start of day D gives D to D+6 through the query's >= and <
            ' tests, seven dates.
            datDispEndDay = idaDispDay.Value.BaseDate.AddDays(DISP_DT)

            '//列数0
            eshList.MaxColumns = 0
            eshList.MaxRows = 0

            '//列数再設定
            eshList.MaxColumns = 2 * DISP_DT + 1

            eshList.ViewMode = GrapeCity.Win.ElTabelle.ViewMode.Flat

            eshList.RowHeaders.Visible = False                          '行ヘッダ非表示
            eshList.FreezeColumns = 1                                   '固定列設定

            ' Columns 8 to 14 hold the tip text for day columns 1 to 7 and are never shown.
            For intColCnt = DISP_DT + 1 To eshList.MaxColumns - 1
                eshList.Columns(intColCnt).Hidden = True
            Next

            For intColCnt = 1 To DISP_DT
                ' Day headers are filled only while the first user's rows are read, so with no
                ' data they stay blank.
                eshList.ColumnHeaders(intColCnt).Value = ""
            Next

            '初期化
            eshList.CellRange = New Range("*:*")
            eshList.CellBackColor = Color.White
            txeReadOnly.MultiLine = True
            eshList.CellAlignVertical = AlignVertical.Center

            eshList.CellRange = New Range("A:A")
            eshList.CellBackColor = objNmRangeColor
            eshList.CellAlignVertical = AlignVertical.Center

            ' 30 px leaves room for the two-line day header: month/day, then the weekday.
            eshList.ColumnHeaders.GetRow(0).Height = 30

            eshList.Columns(0).Width = 110

            eshList.ColumnHeaders(0).Value = "氏　名"

            '---------------------------------------------------------------------
            '予定データ取得
            '---------------------------------------------------------------------
            strSql.Remove(0, strSql.Length)

            strSql.Append(" SELECT BDT121.WORK_SHIFT1 ")
            strSql.Append("       ,BDT121.WORK_START1 ")
            strSql.Append("       ,BDT121.WORK_END1 ")

            strSql.Append("       ,BDT121.WORK_SHIFT2 ")
            strSql.Append("       ,BDT121.WORK_START2 ")
            strSql.Append("       ,BDT121.WORK_END2 ")

            strSql.Append("       ,BDT122.* ")
            strSql.Append("       ,BMT063.WORK_KIND_NM ")

            strSql.Append("       ,TMP_01.HOLIDAY    AS TMP_01_HOLIDAY ")
            strSql.Append("       ,TMP_01.KIND_ID    AS TMP_01_KIND_ID ")
            strSql.Append("       ,TMP_01.USER_CD    AS TMP_01_USER_CD ")

            strSql.Append("       ,TMP_02.USER_NM    AS TMP_02_USER_NM ")

            strSql.Append("       FROM ((((")

            '祝日と在籍者リストを取得
            strSql.Append("      ( ")
            ' TMP_01 pairs every calendar row in the range with every user: group members from
            ' BMT061 when a group code is set, otherwise all of BMT001. Each user therefore gets a
            ' row per calendar date even with no shift or plan.
            strSql.Append("        SELECT BMT012.HOLIDAY   AS HOLIDAY")
            strSql.Append("              ,BMT012.KIND_ID   AS KIND_ID")
            If iedGroupCd.Text <> "" Then
                strSql.Append("              ,BMT061.USER_CD ")
                strSql.Append("          FROM BMT012, BMT061 ")
            Else
                strSql.Append("              ,BMT001.USER_CD ")
                strSql.Append("          FROM BMT012, BMT001 ")
            End If
            strSql.Append("         WHERE BMT012.HOLIDAY   >= " & idaDispDay.ToSql)
            strSql.Append("           AND BMT012.HOLIDAY   <  " & datDispEndDay.ToSql)
            If iedGroupCd.Text <> "" Then
                strSql.Append("   AND BMT061.GROUP_CD = " & iedGroupCd.ToSql)
            End If

            strSql.Append("      ) TMP_01  ")
            ' The left joins add that day's shift row and each plan row. A date with n plans
            ' yields n result rows, each repeating the shift and name columns.
            strSql.Append("             LEFT OUTER JOIN BDT121 ")
            strSql.Append("                 ON TMP_01.HOLIDAY   = BDT121.WORK_DT ")
            strSql.Append("                 AND TMP_01.USER_CD   = BDT121.USER_CD) ")
            strSql.Append("             LEFT OUTER JOIN BDT122 ")
            strSql.Append("                 ON TMP_01.HOLIDAY   = BDT122.PLAN_DT ")
            strSql.Append("                 AND TMP_01.USER_CD   = BDT122.USER_CD) ")
            strSql.Append("             LEFT OUTER JOIN BMT001 TMP_02 ")
            strSql.Append("                 ON TMP_01.USER_CD   = TMP_02.USER_CD) ")
            strSql.Append("             LEFT OUTER JOIN BMT063 ")
            strSql.Append("                 ON BDT122.WORK_KIND_CD = BMT063.WORK_KIND_CD) ")
            ' The loop depends on this ordering. Rows arrive grouped by user, then by date, then
            ' in plan order, so a change of user or date marks a new block or column.
            strSql.Append("  ORDER BY TMP_01.USER_CD, TMP_01.HOLIDAY, BDT122.PLAN_START, BDT122.PLAN_END, BDT122.DETAIL_NO ")

            ' G_objDbClient.SQLの実行
            dtrData = G_objDbClient.ExecuteReader(strSql.ToString)

            ' With no rows the sheet keeps zero rows and blank headers, which the Excel button
            ' then reports as no data.
            If dtrData.HasRows Then
                intRowCnt = 0
                intRow = 0
                strUserCd = ""
                strWorkDt = ""

                While dtrData.Read
                    ' A new user code starts a new row block. The previous block is first padded
                    ' to MIN_ROW_CNT rows and its name cell merged down to the last row.
                    If strUserCd <> dtrData("TMP_01_USER_CD") & "" Then
                        If strUserCd <> "" Then
                            '//行数が足りない場合、拡張する
                            If eshList.MaxRows - intRowCnt < MIN_ROW_CNT Then         '// 現在シートに設定されている行数
                                eshList.MaxRows = MIN_ROW_CNT + intRowCnt
                            End If

                            If eshList.MaxRows > 1 Then                         '//行が拡張されていれば、セル結合
                                eshList.Merge(New Range(0, intRowCnt, 0, eshList.MaxRows - 1))
                            End If
                        End If

                        ' One row is appended as the new user's first row, and intRowCnt holds its
                        ' index. intCol restarts at 0 so the user's first date lands in column 1.
                        eshList.MaxRows = eshList.MaxRows + 1

                        intRowCnt = eshList.MaxRows - 1
                        intCol = 0
                        eshList(intCol, intRowCnt).Text = dtrData("TMP_02_USER_NM") & ""
                        eshList(intCol, intRowCnt).Editor = txeReadOnly

                        ' Cleared so the first date of the new user always opens a column,
                        ' whatever date the previous user ended on.
                        strWorkDt = ""
                    End If

                    ' Columns are assigned by counting distinct dates per user, not from the date
                    ' itself. Only the first result row of each date advances the column, and a
                    ' date missing from BMT012 produces no column.
                    If strWorkDt <> CType(dtrData("TMP_01_HOLIDAY") & "", DateTime).ToString("yyyy/MM/dd") Then

                        intCol = intCol + 1
                        ' All users share the same dates, so headers and holiday colours are set
                        ' only while the first user (row 0) is filled.
                        If intRowCnt = 0 Then
                            eshList.Columns(intCol).Hidden = False

                            eshList.ColumnHeaders(intCol).Value = CType(dtrData("TMP_01_HOLIDAY") & "", DateTime).ToString("MM/dd") & Chr(13) & Chr(10) & CType(dtrData("TMP_01_HOLIDAY") & "", DateTime).ToString("ddd")

                            '圧縮モード時表示セルに塗色を設定
                            eshList.CellRange = New Range(intCol, 0, intCol, 0, GrapeCity.Win.ElTabelle.RangeStyle.Both)

                            ' Val of an empty KIND_ID is 0, which falls to white. Kinds 1 to 4
                            ' take the colour of the legend swatch at that index, in SAT004
                            ' OUT_ORDER position.
                            Select Case Val(dtrData("TMP_01_KIND_ID") & "")
                                Case 1
                                    eshList.CellBackColor = lblHolidayColor(1).BackColor
                                Case 2
                                    eshList.CellBackColor = lblHolidayColor(2).BackColor
                                Case 3
                                    eshList.CellBackColor = lblHolidayColor(3).BackColor
                                Case 4
                                    eshList.CellBackColor = lblHolidayColor(4).BackColor
                                Case Else
                                    eshList.CellBackColor = Color.White
                            End Select
                        End If

                        '//当日表示を組み立てる
                        strStart = ""

                        If (dtrData("WORK_SHIFT1") & "") <> "" Then
                            strStart = strStart & dtrData("WORK_START1") & "-" & dtrData("WORK_END1")
                        End If

                        If (dtrData("WORK_SHIFT2") & "") <> "" Then
                            If strStart <> "" Then strStart = strStart & Chr(13) & Chr(10)
                            strStart = strStart & dtrData("WORK_START2") & "-" & dtrData("WORK_END2")
                        End If


                        eshList(intCol, intRowCnt).Text = strStart
                        eshList(intCol, intRowCnt).Editor = txeReadOnly
                        ' Cells already given a holiday colour keep it; only still-white cells get
                        ' the shift colour.
                        If eshList(intCol, intRowCnt).BackColor = Color.White Then
                            eshList(intCol, intRowCnt).BackColor = objShiftRangeColor
                        End If
                        eshList(intCol, intRowCnt).AlignHorizontal = AlignHorizontal.Center
                        ' Plans for this date start on the row just below the user's first row.
                        intRow = intRowCnt
                    End If

                    ' A non-empty PLAN_DT means the plan join matched. Each plan goes one row
                    ' lower in the same column. For example, three plans on the first date use
                    ' rows first+1 to first+3, and a later date with one plan reuses row first+1.
                    If dtrData("PLAN_DT") & "" <> "" Then
                        intRow = intRow + 1

                        '//行数が足りない場合、拡張する
                        If intRow > eshList.MaxRows - 1 Then
                            eshList.MaxRows = intRow + 1
                        End If

                        strStart = CType(dtrData("PLAN_START") & "", DateTime).ToString("HH:mm")
                        strEnd = CType(dtrData("PLAN_END") & "", DateTime).ToString("HH:mm")

                        eshList(intCol, intRow).Text = strStart & "-" & strEnd & " " & dtrData("CONTENTS")
                        eshList(intCol, intRow).Editor = txeReadOnly

                        ' Detail for the tip: four labelled lines holding the time span, kind
                        ' name, contents and supplement.
                        strReturn = "【日時】" & strStart & "" & "-" & strEnd & "" & Chr(13) & Chr(10) & "【種別】" & dtrData("WORK_KIND_NM") & "" & Chr(13) & Chr(10) & "【内容】" & dtrData("CONTENTS") & "" & Chr(13) & Chr(10) & "【補足】" & dtrData("SUPPLEMENT") & "".ToString

                        ' The name is appended after the last comma. The click handler splits on
                        ' that last comma, so commas inside the detail are safe.
                        eshList(intCol + DISP_DT, intRow).Text = strReturn & "," & dtrData("TMP_02_USER_NM") & ""

                    End If

                    ' Remembered for the next result row's user-change and date-change tests.
                    strUserCd = dtrData("TMP_01_USER_CD") & ""
                    strWorkDt = CType(dtrData("TMP_01_HOLIDAY") & "", DateTime).ToString("yyyy/MM/dd")

                End While


                '//行数が足りない場合、拡張する
                If eshList.MaxRows - intRowCnt < MIN_ROW_CNT Then         '// 現在シートに設定されている行数
                    eshList.MaxRows = MIN_ROW_CNT + intRowCnt
                End If

                If eshList.MaxRows > 1 Then                         '//行が拡張されていれば、セル結合
                    eshList.Merge(New Range(0, intRowCnt, 0, eshList.MaxRows - 1))
                End If

                eshList.SetBorder(New Range("*:*"), New BorderLine(G_stcUserInfo.objSheetLineColor, BorderLineStyle.Mixed), Borders.Around Or Borders.All)
            End If

            ' Row heights and column widths are fitted to the new content.
            Call P_fncResize()

        Catch exp As Exception
            ' Rethrown so the calling event handler shows the message. The Finally still disposes
            ' the reader and restores the cursor and redraw.
            Throw
        Finally

            If dtrData IsNot Nothing Then dtrData.Dispose()

            '再びカーソルをデフォルトに戻す
            Me.Cursor = Cursors.Default

            '//画面描画を再開
            eshList.Redraw = True

        End Try
    End Function

    ''' <summary>シートRESIZE処理</summary>
    ''' <remarks>
    ''' Created 2009/09/08 BASE対応
    ''' </remarks>
    Private Function P_fncResize() As Boolean
        Dim intWidth As Integer
        Dim intRowCnt As Integer


        Try
            ' Returns False unless every step completes.
            P_fncResize = False

            '//画面描画を停止
            eshList.Redraw = False


            'チップが残るのを防ぐ
            If G_stcScInfo.objTip IsNot Nothing Then G_stcScInfo.objTip.CloseTip()

            '//シートの横幅を取得
            ' The sheet width less 20 is split evenly over the name column and seven day columns.
            ' For example, 988 - 20 = 968 gives 121 each.
            intWidth = eshList.Width - 20

            ' A width of 20 or less, as when the sheet is collapsed, leaves column widths
            ' unchanged. CInt rounds the quotient to the nearest integer.
            If intWidth > 0 Then
                'columnの幅合わせ
                eshList.Columns(0).Width = CInt(intWidth / (DISP_DT + 1))
                eshList.Columns(1).Width = CInt(intWidth / (DISP_DT + 1))
                eshList.Columns(2).Width = CInt(intWidth / (DISP_DT + 1))
                eshList.Columns(3).Width = CInt(intWidth / (DISP_DT + 1))
                eshList.Columns(4).Width = CInt(intWidth / (DISP_DT + 1))
                eshList.Columns(5).Width = CInt(intWidth / (DISP_DT + 1))
                eshList.Columns(6).Width = CInt(intWidth / (DISP_DT + 1))
                eshList.Columns(7).Width = CInt(intWidth / (DISP_DT + 1))

            End If

            ' Each row takes the height of its tallest content, so two-line shift cells and
            ' wrapped plans show in full. Rows with no content keep their height.
            For intRowCnt = 0 To eshList.MaxRows - 1
                '行幅設定
                If eshList.Rows(intRowCnt).MaxContentHeight > 0 Then
                    eshList.Rows(intRowCnt).Height = eshList.Rows(intRowCnt).MaxContentHeight
                End If
            Next

            '//画面描画を再開
            eshList.Redraw = True

            P_fncResize = True

        Catch exp As Exception
            Throw
        End Try

    End Function

    ''' <summary>区分枠設定処理</summary>
    ''' <remarks>区分枠に色等を設定する</remarks>
    ''' <history>
    ''' Created 2009/06/25 BASE対応
    ''' </history>
    Private Function P_fncInitNotes(ByRef obj As Panel) As Boolean

        Dim intPositionX As Integer = 0
        Dim intPositionY As Integer = 0
        Dim intCnt As Integer = 0
        Dim dtrValue As System.Data.Common.DbDataReader
        Dim strSQL As StringBuilder

        Try
            '祝日区分数を取得
            strSQL = New StringBuilder
            ' One SAT004 row per holiday kind: VALUE1 is the caption, VALUE2 the swatch back
            ' colour and VALUE3 its fore colour, read in OUT_ORDER.
            strSQL.Append(vbCrLf).Append("SELECT ")
            strSQL.Append(vbCrLf).Append("     FLG_ID")
            strSQL.Append(vbCrLf).Append("    ,VALUE1")
            strSQL.Append(vbCrLf).Append("    ,VALUE2")
            strSQL.Append(vbCrLf).Append("    ,VALUE3 ")
            strSQL.Append(vbCrLf).Append("FROM SAT004")
            strSQL.Append(vbCrLf).Append("WHERE KIND_CD = 'BMT012.KIND_ID'")
            strSQL.Append(vbCrLf).Append("ORDER BY OUT_ORDER")

            dtrValue = G_objDbClient.ExecuteReader(strSQL.ToString)
            ' Using disposes the reader even if building a label throws.
            Using dtrValue
                With dtrValue
                    'Colorコントロール初期位置設定
                    intPositionX = 8
                    intPositionY = 4

                    intCnt = 0
                    ' The arrays are emptied before rebuilding, so their indices line up with the
                    ' query's row order.
                    ReDim lblHolidayColor(-1)
                    ReDim lblHolidayValue(-1)

                    While dtrValue.Read()
                        ReDim Preserve lblHolidayColor(intCnt)
                        ReDim Preserve lblHolidayValue(intCnt)

                        lblHolidayColor(intCnt) = New Label
                        lblHolidayValue(intCnt) = New Label


                        '色設定
                        lblHolidayColor(intCnt).BackColor = ColorTranslator.FromWin32(.Item("VALUE2") & "")
                        lblHolidayColor(intCnt).ForeColor = ColorTranslator.FromWin32(.Item("VALUE3") & "")

                        lblHolidayValue(intCnt).BackColor = obj.BackColor
                        'Sizeプロパティの設定
                        lblHolidayColor(intCnt).Size = New Drawing.Size(37, 20)
                        lblHolidayValue(intCnt).Size = New Drawing.Size(72, 20)

                        'Locationプロパティの設定
                        lblHolidayColor(intCnt).Location = New System.Drawing.Point(intPositionX, intPositionY)
                        ' The caption sits 40 px right of its swatch and 4 px lower to line up
                        ' with the text. For example, the first swatch at (8,4) puts its caption
                        ' at (48,8).
                        lblHolidayValue(intCnt).Location = New System.Drawing.Point(intPositionX + 40, intPositionY + 4)

                        ''Nameプロパティの設定
                        lblHolidayColor(intCnt).Name = .Item("FLG_ID") & ""
                        lblHolidayValue(intCnt).Name = .Item("FLG_ID") & ""

                        ''値の設定
                        lblHolidayValue(intCnt).Text = .Item("VALUE1") & ""

                        'TextAlign
                        lblHolidayColor(intCnt).TextAlign = ContentAlignment.MiddleLeft
                        lblHolidayValue(intCnt).Font = New Font("ＭＳ ゴシック", 9)

                        '作成したコントロールをパネルに追加
                        obj.Controls.Add(lblHolidayColor(intCnt))
                        obj.Controls.Add(lblHolidayValue(intCnt))

                        intCnt = intCnt + 1
                        '位置設定
                        If intCnt Mod 7 = 0 Then
                            intPositionX = 8
                            intPositionY = intPositionY + 24
                        Else
                            intPositionX = intPositionX + 120
                        End If
                    End While

                End With
            End Using

        Catch exp As Exception
            Throw
        End Try
    End Function
#End Region

End Class
