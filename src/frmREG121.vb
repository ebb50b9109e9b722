' Edits a two-week work-shift roster in a grid that has one six-row block per user and one column
' per date, where each date holds up to two shifts, each with a start and end time. On load,
' P_fncCreateNote fills the legend panel with day-kind and shift labels, P_fncSheetFormat sets up
' the grid and stores the shift combo editor in the sheet's Tag, and P_fncDispList queries the 14
' days from the chosen date and fills the grid. Cell edits and pastes set P_blnChangeFlg, which
' date moves, reloads and closing check before throwing work away. Saving runs
' P_fncListEntryCheck, then P_fncInsert inside one transaction, then reloads the grid.
Imports TORVAVIK.Common.Utility

Public Class frmREG121
#Region "定数宣言"
    ''' <summary>
    ''' Fixed grid columns are the hidden user code, then the name, then START_POS (2), the first
    ''' date column; the date k days after the start date sits at START_POS + k.
    ''' </summary>
    Private Enum LIST_COL_NO
        USER_CD = 0
        USER_NM
        START_POS
    End Enum
    ''' <summary>
    ''' Row offsets inside each user's six-row block. The block of the user at position n starts at
    ''' row 6n, so row 6n + 3 is that user's second shift and row 6n + 5 its second end time. Shift
    ''' rows are the only rows with offset 0 or 3, which is what j Mod 3 = 0 tests in
    ''' eshList_CellNotify.
    ''' </summary>
    Private Enum LIST_ROW_NO
        WORK_SHIFT1 = 0
        WORK_START1
        WORK_END1
        WORK_SHIFT2
        WORK_START2
        WORK_END2
    End Enum
#End Region
    ''' <summary>The start date the grid shows, as P_fncDispList last loaded it.</summary>
    Private P_datDispDay As Date

#Region "イベント処理"
    Private Sub frmREG121_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form disposes itself once closed; frmREG121_FormClosing has already had its chance
        ' to cancel.
        Try
            'フォームを破棄
            Me.Dispose()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmREG121_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing with unsaved grid edits asks first. Anything but Yes (No is the default
            ' button) cancels the close and keeps the form and its edits.
            If P_blnChangeFlg Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmREG121_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The setup order matters: the legend labels must exist before cell edits look them up by
        ' name, and P_fncSheetFormat must store the shift combo editor in the sheet's Tag before
        ' P_fncDispList hands it to the shift rows.
        Try
            Dim blnRet As Boolean

            'コントロールをクリア
            G_fncClearControl(Me)

            ' P_fncDispList writes the shown date back to G_stcScInfo.datDate on every load, so
            ' another opening of this form starts at the date last shown.
            idaDispDay.Value = G_stcScInfo.datDate

            ' The section picker, code box and name label show only when bytISJcalType is Normal.
            ' When they are hidden the code box keeps what G_fncClearControl left, and an empty
            ' code means P_fncDispList adds no section filter.
            btnSectionCd.Visible = G_stcUserInfo.bytISJcalType = ISJCAL_TYPE.Normal
            iedSectionCd.Visible = btnSectionCd.Visible
            lblSectionNm.Visible = btnSectionCd.Visible

            'DATE Editor のコンフィグ設定
            G_fncSetInputManConfig(idaDispDay, 1)

            '備考の設定
            blnRet = P_fncCreateNote(pnlNote)

            'イベント処理を停止
            eshList.Redraw = False

            'シートフォメット設定
            blnRet = P_fncSheetFormat(eshList)

            'データセット
            blnRet = P_fncDispList(eshList, idaDispDay.Value.Date, iedSectionCd.Text)

        Catch ex As Exception
            ' A failure in any setup step is shown in a message box and the form stays open with
            ' whatever was built; Finally turns redraw back on even when P_fncDispList threw.
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            'イベント処理を再開
            eshList.Redraw = True
        End Try
    End Sub

    Private Sub frmREG121_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+F moves focus to the search box on the MDI parent, which CType requires to be a
            ' frmREG120; any other parent, or none, makes the call fail and the Catch shows the
            ' error.
            If e.Control AndAlso e.KeyCode = Keys.F Then
                CType(Me.MdiParent, frmREG120).txtSearch.Focus()
            End If
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                   "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    '----------------------------------------------------
    '　機能：ボタンイベント処理
    '----------------------------------------------------
    Private Sub btnMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu.Click
        Try
            ' Closing goes through frmREG121_FormClosing, so unsaved edits still get the
            ' confirmation there.
            Me.Close()
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    '----------------------------------------------------
    '　機能：再表示ボタン押下時処理
    '----------------------------------------------------
    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
        Dim blnRet As Boolean

        Try

            ' Reloading replaces the grid and clears P_blnChangeFlg, so unsaved edits need the
            ' user's Yes first. The reload uses the date now in the box, even if it differs from
            ' the date the grid shows.
            If P_blnChangeFlg Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If

            blnRet = P_fncDispList(eshList, idaDispDay.Value.Date, iedSectionCd.Text)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    '----------------------------------------------------
    '　機能：登録ボタン押下時処理
    '----------------------------------------------------
    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Try
            Dim blnRet As Boolean
            Dim ErrData As Hashtable

            ' With P_blnChangeFlg False, for example right after a load, there is nothing to save
            ' and nothing is written.
            If Not P_blnChangeFlg Then
                G_fncMsgBox("変更箇所が無いため登録できません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                idaDispDay.Focus()
                Exit Sub
            End If

            ' A blank date box is refused here because P_fncInsert builds each saved row's date
            ' from idaDispDay.Value.
            If idaDispDay.Value Is Nothing Then
                G_fncMsgBox("日付が正しくありません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                idaDispDay.Focus()
                Exit Sub
            End If

            ' P_fncListEntryCheck can change the grid before it reports: a date with only a second
            ' shift has that shift moved up into the first-shift rows, and the move stays even if
            ' the user then declines to save.
            ErrData = P_fncListEntryCheck(eshList, idaDispDay.Value.Date)

            ' On error the Hashtable holds the two text parts, the message style as an Integer and
            ' the failing cell. The message reads MESSAGE followed by MSG_CD, and the active cell
            ' jumps to column COL, row ROW.
            If ErrData("ERR") = True Then
                G_fncMsgBox(ErrData("MESSAGE").ToString & ErrData("MSG_CD").ToString, UtilNumber.ToInt(ErrData("BUTTONS").ToString), My.Application.Info.Title)
                eshList.ActivePosition = New GrapeCity.Win.ElTabelle.Position(CInt(ErrData("COL")), UtilNumber.ToInt(ErrData("ROW")))
                Exit Sub
            End If

            ' Only after the checks pass is the user asked to confirm; No leaves the grid dirty
            ' and unsaved.
            If G_fncMsgBox("登録します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            '登録
            G_objDbClient.BeginTransaction()
            ' Every delete and insert of P_fncInsert shares one transaction. A False return is
            ' turned into an exception, so both failure paths go through Rollback and none of the
            ' save is kept.
            Try
                If Not P_fncInsert(eshList) Then
                    Throw New ApplicationException("更新エラー")
                End If
                ' Commit runs only after every cell has been written. The reload that follows
                ' re-reads the saved rows and clears P_blnChangeFlg.
                G_objDbClient.Commit()
                G_fncMsgBox("登録しました。", MsgBoxStyle.Information, My.Application.Info.Title)

            Catch ex As Exception
                ' After Rollback the exception goes on to the outer Catch, which shows it and
                ' skips the reload, so the user's edits stay in the grid for another try.
                G_objDbClient.Rollback()
                Throw
            End Try

            '再検索
            blnRet = P_fncDispList(eshList, idaDispDay.Value.Date, iedSectionCd.Text)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            ' The wait cursor set before the save is reset here whether the save succeeded, was
            ' declined or was rolled back.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    '----------------------------------------------------
    '　機能：日付ボタン押下時処理
    '----------------------------------------------------
    Private Sub MoveDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRevMonth.Click, btnRevDay.Click, btnForwardDay.Click, btnForwardMonth.Click
        Try
            Dim blnRet As Boolean

            ' Moving the date drops unsaved edits, so it is confirmed first; declining leaves both
            ' the date and the grid as they were.
            If P_blnChangeFlg Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If

            If idaDispDay.Value Is Nothing Then
                G_fncMsgBox("年月を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                idaDispDay.Focus()
                Exit Sub
            End If

            ' Select Case True runs the first branch whose test is True. The day buttons move the
            ' date by 1 day and btnForwardMonth and btnRevMonth move it by 7 days, so a forward
            ' press from a Monday shows the two weeks from the next Monday. Case Else, which none
            ' of the four handled buttons reach, uses the database Sysdate.
            Select Case True
                Case sender.Equals(btnRevDay)
                    idaDispDay.Value = idaDispDay.Value.AddDays(-1)
                Case sender.Equals(btnForwardDay)
                    idaDispDay.Value = idaDispDay.Value.AddDays(1)
                Case sender.Equals(btnForwardMonth)
                    idaDispDay.Value = idaDispDay.Value.AddDays(7)
                Case sender.Equals(btnRevMonth)
                    idaDispDay.Value = idaDispDay.Value.AddDays(-7)
                Case Else
                    idaDispDay.Value = G_objDbClient.Sysdate
            End Select

            Me.Cursor = Cursors.WaitCursor

            ' The grid is rebuilt to start at the new date and cover it plus the next 13 days.
            blnRet = P_fncDispList(eshList, idaDispDay.Value.Date, iedSectionCd.Text)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub idaDispDay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles idaDispDay.Validating
        Try
            Dim blnRet As Boolean

            ' Validating runs each time focus leaves the date box, so every exit with a date
            ' reloads the grid, and unsaved edits must be confirmed first.
            If P_blnChangeFlg Then
                If G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.Yes Then
                    ' The edits stay, so the box goes back to the date the grid shows.
                    idaDispDay.Value = P_datDispDay
                    Exit Sub
                End If
            End If

            ' A cleared box gets a warning and no reload, so the grid keeps showing P_datDispDay.
            If idaDispDay.Value Is Nothing Then
                G_fncMsgBox("年月を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                idaDispDay.Focus()
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            blnRet = P_fncDispList(eshList, idaDispDay.Value.Date, iedSectionCd.Text)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnSectionCd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSectionCd.Click
        Try
            Dim blnRet As Boolean
            Dim dlgSub As frmLST000
            Dim rtn As frmLST000.Lst000_Return

            ' frmLST000 is asked by F_fncShow for a SECTION code. A blnReturn of False leaves the
            ' code, the name and the grid untouched.
            dlgSub = New frmLST000
            Using dlgSub
                rtn = dlgSub.F_fncShow(MASTER_NO.SECTION, "", "", "", False) '部門指定
                If rtn.blnReturn = False Then
                    Exit Sub
                End If
                ' The chosen code and name fill the boxes, and the grid then reloads for that
                ' section.
                iedSectionCd.Text = rtn.strCode
                lblSectionNm.Text = rtn.strName
            End Using
            Me.Cursor = Cursors.WaitCursor

            '再表示
            blnRet = P_fncDispList(eshList, idaDispDay.Value, iedSectionCd.Text)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


#End Region

    Private Sub iedSectionCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedSectionCd.Validating
        Try
            Dim blnRet As Boolean

            ' G_fncCodeToName looks up the typed section code under MASTER_NO.SECTION for the name
            ' label. The grid then reloads for the code, and an empty code lists the users of all
            ' sections.
            lblSectionNm.Text = G_fncCodeToName(MASTER_NO.SECTION, iedSectionCd, btnSectionCd.Text, "")

            Me.Cursor = Cursors.WaitCursor

            '再表示
            blnRet = P_fncDispList(eshList, idaDispDay.Value.Date, iedSectionCd.Text)

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub eshList_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles eshList.Enter
        ' While the grid has focus the legend panel's AutoScroll is off; the grid's Validating
        ' turns it back on when focus leaves.
        pnlNote.AutoScroll = False
    End Sub

    Private Sub eshList_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles eshList.Validating
        pnlNote.AutoScroll = True
    End Sub

    Private Sub eshList_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.CellNotifyEventArgs) Handles eshList.CellNotify
        ' j is the row and i the column of the cell that raised the notification.
        Dim j As Integer = e.Position.Row
        Dim i As Integer = e.Position.Column
        Dim objBackColor As Color
        Dim objForeColor As Color

        Try
            Select Case e.Name

                ' DataChanged and CellLeaveCommit both mark the grid dirty; only CellLeaveCommit
                ' also updates a shift cell's colors and time cells.
                Case GrapeCity.Win.ElTabelle.CellNotifyEvents.DataChanged
                    P_blnChangeFlg = True

                Case GrapeCity.Win.ElTabelle.CellNotifyEvents.CellLeaveCommit
                    P_blnChangeFlg = True
                    ' Only a shift cell (block offset 0 or 3) goes on; a time cell keeps what was
                    ' typed in it.
                    If j Mod 3 <> LIST_ROW_NO.WORK_SHIFT1 Then Exit Select
                    ' Redraw is off while the cell's colors and its two time cells change, and
                    ' Finally turns it back on.
                    eshList.Redraw = False

                    ' The committed cell is a shift cell. Its start and end time cells are the
                    ' next two rows, j + 1 and j + 2.
                    Dim strWorkShift As String = eshList.ActiveCell.Text

                    ' An empty shift, such as the combo's blank first item, gives the cell back
                    ' its date column's own colors, which P_fncDispList keeps in the column Tag,
                    ' and clears both time cells.
                    If strWorkShift.CompareTo(String.Empty) = 0 Then
                        Dim tmpObj As ArrayList = eshList.Columns(i).Tag
                        ' The Tag list holds Win32 color integers, back color first and fore color
                        ' second; FromWin32 turns them back into Colors.
                        eshList(i, j).BackColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(tmpObj.Item(0)))
                        eshList(i, j).ForeColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(tmpObj.Item(1)))
                        eshList(i, j + 1).Value = Nothing
                        eshList(i, j + 2).Value = Nothing
                    Else
                        '見出し部色設定
                        Dim strTimeRange As String
                        ' The legend labels from P_fncCreateNote are found by name: the label
                        ' named exactly as the shift gives the colors, and the one named shift &
                        ' "_TIME" gives the "START-END" text. A shift with no matching label
                        ' leaves the colors as Color.Empty, and its empty time text falls into the
                        ' Split case below.
                        strTimeRange = String.Empty
                        objBackColor = Nothing
                        objForeColor = Nothing

                        'パネルコントロールをループ
                        For Each ctlItem As Control In pnlNote.Controls
                            '型がLabelEx の場合のみ処理を行う
                            If Not TypeOf ctlItem Is TORVAVIK.Win.Controls.LabelEx Then
                                Continue For
                            End If
                            Select Case True
                                Case ctlItem.Name.CompareTo(strWorkShift & "_TIME") = 0
                                    strTimeRange = ctlItem.Text
                                Case ctlItem.Name.CompareTo(strWorkShift) = 0
                                    objBackColor = ctlItem.BackColor
                                    objForeColor = ctlItem.ForeColor
                                Case Else
                                    Continue For
                            End Select
                        Next

                        eshList(i, j).BackColor = objBackColor
                        eshList(i, j).ForeColor = objForeColor

                        ' The legend time text is "START-END", as joined in P_fncCreateNote.
                        ' Example: "09:00-18:00" puts "09:00" in the start row and "18:00" in the
                        ' end row. Text without a hyphen splits into one piece, so strTimes(1) throws
                        ' and the Catch reports it.
                        Dim strTimes() As String = strTimeRange.Split(New Char() {"-"c})
                        eshList(i, j + 1).Value = strTimes(0)
                        eshList(i, j + 2).Value = strTimes(1)
                    End If
            End Select

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            eshList.Redraw = True
        End Try
    End Sub

    Private Sub eshList_ClippingData(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClippingDataEventArgs) Handles eshList.ClippingData
        Try
            ' Only a paste marks the grid dirty; copying and other clipboard actions leave
            ' P_blnChangeFlg as it is.
            If e.ClippingAction = GrapeCity.Win.ElTabelle.ClippingAction.Paste Then
                P_blnChangeFlg = True
            End If

        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & _
                        "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

#Region "内部処理"
    '----------------------------------------------------
    '　機能：備考の作成
    '　引数：obj　Panel　備考表示用パネル
    '----------------------------------------------------
    Private Function P_fncCreateNote(ByRef obj As System.Windows.Forms.Panel) As Boolean
        Dim intLeft As Integer = 0
        Dim intTop As Integer = 0
        Dim i As Integer = 0

        Try
            Dim objSQL As New System.Text.StringBuilder
            Dim dbReader As System.Data.Common.DbDataReader
            Dim objLabel, objLabel2 As TORVAVIK.Win.Controls.LabelEx

            ' The first query reads the day kinds, which are the SAT004 rows whose KIND_CD is the
            ' literal 'BMT012.KIND_ID', in OUT_ORDER. P_fncDispList joins these same rows on
            ' FLG_ID to color the date columns.
            With objSQL
                .Append(vbCrLf).Append("SELECT ")
                .Append(vbCrLf).Append("     FLG_ID")
                .Append(vbCrLf).Append("    ,VALUE1")
                .Append(vbCrLf).Append("    ,VALUE2")
                .Append(vbCrLf).Append("    ,VALUE3 ")
                .Append(vbCrLf).Append("FROM SAT004")
                .Append(vbCrLf).Append("WHERE KIND_CD = 'BMT012.KIND_ID'")
                .Append(vbCrLf).Append("ORDER BY OUT_ORDER")
            End With

            'Label位置の初期設定
            intLeft = 8
            ' Day-kind entries go two to a row: a 37-wide color swatch, then a 72-wide caption 40
            ' pixels to its right. After each odd entry the next pair moves 120 to the right (8 to
            ' 128); after each even entry it goes back to 8 and drops 24. For example, the third
            ' entry sits at (8, 28).
            intTop = 4
            i = 0

            dbReader = G_objDbClient.ExecuteReader(objSQL.ToString)
            Using dbReader
                Do While dbReader.Read

                    '備考表示用コントロール作成
                    objLabel = New TORVAVIK.Win.Controls.LabelEx
                    objLabel2 = New TORVAVIK.Win.Controls.LabelEx

                    objLabel.Size = New System.Drawing.Size(37, 20)
                    objLabel2.Size = New System.Drawing.Size(72, 20)

                    objLabel.Location = New System.Drawing.Point(intLeft, intTop)
                    objLabel2.Location = New System.Drawing.Point(intLeft + 40, intTop)

                    objLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
                    objLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)

                    objLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                    objLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft

                    objLabel2.Text = dbReader("VALUE1").ToString

                    ' VALUE2 and VALUE3 are Win32 color integers for the swatch's back and fore
                    ' colors. The caption takes the panel's back color, so only the swatch is
                    ' colored.
                    objLabel.BackColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("VALUE2")))
                    objLabel.ForeColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("VALUE3")))
                    objLabel2.BackColor = obj.BackColor

                    '追加
                    obj.Controls.Add(objLabel)
                    obj.Controls.Add(objLabel2)

                    '表示位置調整
                    i += 1
                    If (i Mod 2 = 0) Then
                        intLeft = 8
                        intTop += 24
                    Else
                        intLeft += 120
                    End If
                Loop
            End Using


            With objSQL
                ' The builder is emptied and reused for the shift master query. It reads the
                ' BMT062 rows with DEL_FLG 0 in OUT_ORDER, then WORK_SHIFT order, the same order
                ' as the grid's shift combo.
                .Remove(0, objSQL.Length)

                .Append(vbCrLf).Append("SELECT")
                .Append(vbCrLf).Append("      WORK_SHIFT")
                .Append(vbCrLf).Append("     ,START_TIME")
                .Append(vbCrLf).Append("     ,END_TIME")
                .Append(vbCrLf).Append("     ,DISP_COLOR")
                .Append(vbCrLf).Append("     ,DISP_FCOLOR")
                .Append(vbCrLf).Append("FROM BMT062")
                .Append(vbCrLf).Append("WHERE DEL_FLG = 0")
                .Append(vbCrLf).Append("ORDER BY OUT_ORDER")
                .Append(vbCrLf).Append("        ,WORK_SHIFT")
            End With

            'Label位置の初期設定
            intLeft = 292
            ' Shift entries start at x = 292, to the right of the day kinds, four to a row at 292,
            ' 448, 604 and 760. The fifth entry wraps to 292 one row (24 pixels) lower.
            intTop = 4
            i = 0

            dbReader = G_objDbClient.ExecuteReader(objSQL.ToString)
            Using dbReader
                Do While dbReader.Read

                    '備考表示用コントロール作成
                    objLabel = New TORVAVIK.Win.Controls.LabelEx
                    objLabel2 = New TORVAVIK.Win.Controls.LabelEx

                    objLabel.Size = New System.Drawing.Size(70, 20)
                    objLabel2.Size = New System.Drawing.Size(76, 20)

                    objLabel.Location = New System.Drawing.Point(intLeft, intTop)
                    objLabel2.Location = New System.Drawing.Point(intLeft + 76, intTop)

                    objLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
                    objLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)

                    objLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                    objLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft

                    objLabel.Text = dbReader("WORK_SHIFT").ToString
                    ' The time label joins START_TIME and END_TIME with a hyphen, and
                    ' eshList_CellNotify splits on that hyphen to fill a shift's two time cells. A
                    ' hyphen inside either part would shift the split pieces.
                    objLabel2.Text = dbReader("START_TIME").ToString & "-" & dbReader("END_TIME").ToString

                    objLabel.BackColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("DISP_COLOR")))
                    objLabel.ForeColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("DISP_FCOLOR")))

                    ' The labels are named after the shift code, and the time label after the code
                    ' plus "_TIME"; eshList_CellNotify and P_fncListEntryCheck find them by these
                    ' names. The day-kind labels keep no name, so they match no shift.
                    objLabel.Name = dbReader("WORK_SHIFT").ToString
                    objLabel2.Name = dbReader("WORK_SHIFT").ToString & "_TIME"

                    '追加
                    obj.Controls.Add(objLabel)
                    obj.Controls.Add(objLabel2)

                    '表示位置調整
                    i += 1
                    If (i Mod 4 = 0) Then
                        intLeft = 292
                        intTop += 24
                    Else
                        intLeft += 156
                    End If
                Loop
            End Using

            ' Returns True once both legend groups are built; a failure is rethrown to the
            ' caller's handler.
            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function P_fncDispList(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx, ByVal dtiDay As Date, ByVal strSectionCd As String) As Boolean
        ' START_COL (2) is the first date column; a row's date lands in START_COL plus its day
        ' offset from the first date read.
        Const START_COL As Integer = LIST_COL_NO.START_POS      'データ表示開始列

        Try
            Dim objSQL As New System.Text.StringBuilder
            Dim dbReader As System.Data.Common.DbDataReader
            Dim datCWork As Date
            Dim datWork As Date
            Dim intColIndex As Integer

            Dim EditLabel As GrapeCity.Win.ElTabelle.Editors.LabelEditor
            Dim dateEdit As GrapeCity.Win.ElTabelle.Editors.DateEditor
            Dim strLastUserCd As String
            Dim objDayColors As ArrayList
            Dim i As Integer
            Dim intBlockRow As Integer
            Dim intDayColumn As Integer
            Dim strHeaderText As String
            Dim j As Integer

            'フォメット設定(NULL)
            eshSheet.Redraw = False

            ' The shown date is stored twice: in the shared G_stcScInfo.datDate, which
            ' frmREG121_Load reads, and in P_datDispDay, which idaDispDay_Validating restores when
            ' the user keeps unsaved edits.
            G_stcScInfo.datDate = dtiDay.Date
            P_datDispDay = dtiDay.Date

            '更新行数を初期化
            eshList.MaxRows = 0
            ' Rows go to zero and columns back to the two fixed ones, dropping every date column.
            ' The counts are set on eshList, which is the grid each caller passes as eshSheet.
            eshList.MaxColumns = START_COL
            eshSheet.Columns(LIST_COL_NO.USER_NM).Width = 158

            ' The query crosses each BMT012 date from dtiDay to dtiDay + 13 (14 days) with each
            ' BMT001 user whose DEL_FLG is 0, optionally only for one section, and adds each
            ' date's SAT004 colors. It then left-joins the user's BDT121 entry for that date, with
            ' the BMT062 colors of both shifts. Sorting by user, then date, brings each user's
            ' days together in date order, which the block and column logic below needs.
            With objSQL
                .Append(vbCrLf).Append("SELECT")
                .Append(vbCrLf).Append("     WK_TBL.USER_CD")
                .Append(vbCrLf).Append("    ,WK_TBL.HOLIDAY")
                .Append(vbCrLf).Append("    ,WK_TBL.USER_NM")
                .Append(vbCrLf).Append("    ,WK_TBL.BACK_COLOR AS MST_B_COLOR")
                .Append(vbCrLf).Append("    ,WK_TBL.FORE_COLOR AS MST_F_COLOR")
                .Append(vbCrLf).Append("    ,BDT121.WORK_SHIFT1")
                .Append(vbCrLf).Append("    ,BDT121.WORK_START1")
                .Append(vbCrLf).Append("    ,BDT121.WORK_END1")
                .Append(vbCrLf).Append("    ,BDT121.WORK_SHIFT2")
                .Append(vbCrLf).Append("    ,BDT121.WORK_START2")
                .Append(vbCrLf).Append("    ,BDT121.WORK_END2")
                .Append(vbCrLf).Append("    ,BDT121.SHIFT1_B_COLOR")
                .Append(vbCrLf).Append("    ,BDT121.SHIFT1_F_COLOR")
                .Append(vbCrLf).Append("    ,BDT121.SHIFT2_B_COLOR")
                .Append(vbCrLf).Append("    ,BDT121.SHIFT2_F_COLOR")
                .Append(vbCrLf).Append("FROM")
                .Append(vbCrLf).Append("((")
                .Append(vbCrLf).Append("    SELECT")
                .Append(vbCrLf).Append("          BMT012.HOLIDAY")
                .Append(vbCrLf).Append("         ,BMT012.USER_CD")
                .Append(vbCrLf).Append("         ,BMT012.USER_NM")
                .Append(vbCrLf).Append("         ,SAT004.VALUE2 AS BACK_COLOR")
                .Append(vbCrLf).Append("         ,SAT004.VALUE3 AS FORE_COLOR")
                .Append(vbCrLf).Append("    FROM")
                .Append(vbCrLf).Append("    ((")
                .Append(vbCrLf).Append("        SELECT")
                .Append(vbCrLf).Append("             BMT012.HOLIDAY")
                .Append(vbCrLf).Append("	    	  ,BMT012.KIND_ID")
                .Append(vbCrLf).Append("            ,BMT001.USER_CD")
                .Append(vbCrLf).Append("            ,BMT001.USER_NM")
                .Append(vbCrLf).Append("        FROM BMT012")
                .Append(vbCrLf).Append("            ,BMT001")
                .Append(vbCrLf).Append("        WHERE BMT012.HOLIDAY BETWEEN ").Append(UtilDate.ToSql(dtiDay, SqlDateMember.DateOnly))
                .Append(vbCrLf).Append("                                 AND ").Append(UtilDate.ToSql(dtiDay.AddDays(13), SqlDateMember.DateOnly))
                .Append(vbCrLf).Append("          AND BMT001.DEL_FLG = 0")
                ' An empty section code adds no filter, so users of all sections are listed; a
                ' given code is quoted through UtilString.ToSql.
                If strSectionCd.CompareTo(String.Empty) <> 0 Then
                    .Append(vbCrLf).Append("          AND BMT001.SECTION_CD = ").Append(UtilString.ToSql(strSectionCd))
                End If
                .Append(vbCrLf).Append("    ) AS BMT012")
                .Append(vbCrLf).Append("LEFT JOIN (SELECT * FROM SAT004 WHERE KIND_CD = 'BMT012.KIND_ID' ) AS SAT004")
                .Append(vbCrLf).Append("ON ( BMT012.KIND_ID = SAT004.FLG_ID ))")
                .Append(vbCrLf).Append(")AS WK_TBL")
                .Append(vbCrLf).Append("LEFT JOIN")
                .Append(vbCrLf).Append("(")
                .Append(vbCrLf).Append("    SELECT")
                .Append(vbCrLf).Append("         WORK_DT")
                .Append(vbCrLf).Append("        ,USER_CD")
                .Append(vbCrLf).Append("        ,WORK_SHIFT1")
                .Append(vbCrLf).Append("        ,WORK_START1")
                .Append(vbCrLf).Append("        ,WORK_END1")
                .Append(vbCrLf).Append("        ,WORK_SHIFT2")
                .Append(vbCrLf).Append("        ,WORK_START2")
                .Append(vbCrLf).Append("        ,WORK_END2")
                .Append(vbCrLf).Append("        ,TMP001.DISP_COLOR  AS SHIFT1_B_COLOR")
                .Append(vbCrLf).Append("        ,TMP001.DISP_FCOLOR AS SHIFT1_F_COLOR")
                .Append(vbCrLf).Append("        ,TMP002.DISP_COLOR  AS SHIFT2_B_COLOR")
                .Append(vbCrLf).Append("        ,TMP002.DISP_FCOLOR AS SHIFT2_F_COLOR")
                .Append(vbCrLf).Append("    FROM ((BDT121")
                .Append(vbCrLf).Append("    LEFT JOIN ")
                .Append(vbCrLf).Append("    (")
                .Append(vbCrLf).Append("        SELECT * FROM BMT062")
                .Append(vbCrLf).Append("        WHERE DEL_FLG = 0")
                .Append(vbCrLf).Append("    )TMP001")
                .Append(vbCrLf).Append("    ON ( BDT121.WORK_SHIFT1 = TMP001.WORK_SHIFT))")
                .Append(vbCrLf).Append("    LEFT JOIN")
                .Append(vbCrLf).Append("    (")
                .Append(vbCrLf).Append("        SELECT * FROM BMT062")
                .Append(vbCrLf).Append("        WHERE DEL_FLG = 0")
                .Append(vbCrLf).Append("    )TMP002")
                .Append(vbCrLf).Append("    ON ( BDT121.WORK_SHIFT2 = TMP002.WORK_SHIFT))")
                .Append(vbCrLf).Append(")BDT121")
                .Append(vbCrLf).Append("ON (   WK_TBL.HOLIDAY = BDT121.WORK_DT")
                .Append(vbCrLf).Append("	 AND WK_TBL.USER_CD = BDT121.USER_CD ))")
                .Append(vbCrLf).Append("ORDER BY WK_TBL.USER_CD, WK_TBL.HOLIDAY")
            End With

            j = 0

            dbReader = G_objDbClient.ExecuteReader(objSQL.ToString)
            Using dbReader
                ' With no rows the function returns False before the merge and border steps, with
                ' the emptied grid counted as unchanged. The Finally block still sets the frozen
                ' columns and turns redraw back on.
                If dbReader.HasRows = False Then
                    P_blnChangeFlg = False
                    Exit Function
                End If

                ' strLastUserCd starts empty, so the first row counts as a new user, and datWork
                ' starts as Nothing, which for a Date is Date.MinValue.
                strLastUserCd = String.Empty
                intColIndex = 0
                intBlockRow = 0     '選択行
                datWork = Nothing
                EditLabel = New GrapeCity.Win.ElTabelle.Editors.LabelEditor
                EditLabel.WordWrap = False
                EditLabel.UseAmpersand = False

                dateEdit = New GrapeCity.Win.ElTabelle.Editors.DateEditor
                dateEdit.Format = New GrapeCity.Win.ElTabelle.Editors.DateFormat("HH:mm", "", "")
                dateEdit.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.DateDisplayFormat("HH:mm", "", "")
                dateEdit.HighlightText = GrapeCity.Win.ElTabelle.Editors.HighlightText.All
                Do While dbReader.Read

                    ' datWork is set only once, from the first row read, and stays the base for
                    ' every column offset.
                    If datWork.Equals(Date.MinValue) Then
                        datWork = UtilDate.ToDate(dbReader("HOLIDAY"))
                    End If

                    datCWork = UtilDate.ToDate(dbReader("HOLIDAY"))

                    'ユーザー変わり目?
                    If Not dbReader("USER_CD").ToString.CompareTo(strLastUserCd) = 0 Then
                        ' A new user closes the previous block: its code and name cells are merged
                        ' down to the last row, and the new block starts at the current row count.
                        ' For the first user MaxRows is 0, so nothing merges and intBlockRow stays
                        ' 0.
                        If eshSheet.MaxRows > 0 Then
                            eshSheet.Merge(New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.USER_CD, intBlockRow, LIST_COL_NO.USER_CD, eshSheet.MaxRows - 1))
                            eshSheet.Merge(New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.USER_NM, intBlockRow, LIST_COL_NO.USER_NM, eshSheet.MaxRows - 1))
                            intBlockRow = eshSheet.MaxRows
                        End If

                        '行数追加
                        eshSheet.MaxRows += 6
                        ' Six rows are added per user. Both shift rows take the combo editor that
                        ' P_fncSheetFormat stored in eshSheet.Tag. The time rows get the HH:mm
                        ' editor cell by cell below, and only the block's first row holds the code
                        ' and the name.
                        eshSheet.Rows(intBlockRow + LIST_ROW_NO.WORK_SHIFT1).Editor = eshSheet.Tag
                        eshSheet.Rows(intBlockRow + LIST_ROW_NO.WORK_SHIFT2).Editor = eshSheet.Tag

                        eshSheet(LIST_COL_NO.USER_CD, intBlockRow).Editor = EditLabel.Clone
                        eshSheet(LIST_COL_NO.USER_NM, intBlockRow).Editor = EditLabel.Clone

                        eshSheet(LIST_COL_NO.USER_CD, intBlockRow).Text = dbReader("USER_CD").ToString
                        eshSheet(LIST_COL_NO.USER_NM, intBlockRow).Text = dbReader("USER_NM").ToString


                        ' Each block's name cell gets a double black left border.
                        eshSheet.SetBorder(New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.USER_NM, intBlockRow, LIST_COL_NO.USER_NM, intBlockRow), _
                                           New GrapeCity.Win.ElTabelle.BorderLine(Color.Black, GrapeCity.Win.ElTabelle.BorderLineStyle.Double), GrapeCity.Win.ElTabelle.Borders.Left)

                        ' Every row of the new block, from intBlockRow to the new last row, is
                        ' centered.
                        For i = intBlockRow To eshSheet.MaxRows - 1
                            eshSheet.Rows(i).AlignHorizontal = GrapeCity.Win.ElTabelle.AlignHorizontal.Center
                        Next
                    End If

                    ' Day columns are added only while the first block is being filled
                    ' (intBlockRow = 0), one per row read. Later users land in these same columns
                    ' through intColIndex, so every user needs the same dates; the BMT012 × BMT001
                    ' cross join gives that.
                    If intBlockRow = 0 Then
                        intDayColumn = 0
                        strHeaderText = String.Empty
                        objDayColors = New ArrayList

                        ' Each row of the first user appends one date column, 92 wide. Its Tag
                        ' keeps a clone of the day kind's [back, fore] Win32 color pair, which
                        ' eshList_CellNotify and P_fncListEntryCheck use to restore a cleared
                        ' shift cell's color.
                        eshSheet.MaxColumns += 1
                        intDayColumn = eshSheet.MaxColumns - 1
                        '項目幅
                        eshSheet.Columns(intDayColumn).Width = 92
                        'マスタDBの背景色／文字色設定
                        objDayColors.Clear()
                        objDayColors.Add(UtilNumber.ToInt(dbReader("MST_B_COLOR")))
                        objDayColors.Add(UtilNumber.ToInt(dbReader("MST_F_COLOR")))
                        eshSheet.Columns(intDayColumn).BackColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(objDayColors(0)))
                        eshSheet.Columns(intDayColumn).ForeColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(objDayColors(1)))

                        eshSheet.Columns(intDayColumn).Tag = objDayColors.Clone

                        ' The header is "MM/dd", a line break and "(ddd)". P_fncInsert reads the
                        ' year plus this text back as the date, and P_fncListEntryCheck removes
                        ' the break for its messages.
                        strHeaderText = datCWork.ToString("MM/dd") & vbNewLine & datCWork.ToString("(ddd)")
                        eshSheet.ColumnHeaders(intDayColumn).Value = strHeaderText
                    End If

                    '日付差計算
                    intColIndex = CInt(datCWork.Subtract(datWork).TotalDays)

                    ' intColIndex is the number of whole days between this row's date and the
                    ' first row's date. For example, a row three days after the first date gives
                    ' 3, so its cells are in column START_COL + 3 = 5. All four time cells of that
                    ' date get the shared HH:mm editor, even when no shift is stored.
                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_START1).Editor = dateEdit
                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_END1).Editor = dateEdit

                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_START2).Editor = dateEdit
                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_END2).Editor = dateEdit


                    ' The user code is recorded before the data checks, so the GoTo skips below
                    ' still leave the user-change test right for the next row.
                    strLastUserCd = dbReader("USER_CD").ToString()

                    'データ取得
                    If dbReader("WORK_SHIFT1").ToString().CompareTo(String.Empty) = 0 Then
                        GoTo Next_Data
                    End If

                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_SHIFT1).Text = dbReader("WORK_SHIFT1").ToString()
                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_START1).Text = dbReader("WORK_START1").ToString()
                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_END1).Text = dbReader("WORK_END1").ToString()
                    ' Shift cells take the BMT062 colors joined for their shift; the time cells
                    ' keep the column's day-kind colors.
                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_SHIFT1).BackColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("SHIFT1_B_COLOR")))
                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_SHIFT1).ForeColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("SHIFT1_F_COLOR")))

                    If dbReader("WORK_SHIFT2").ToString().CompareTo(String.Empty) = 0 Then
                        GoTo Next_Data
                    End If

                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_SHIFT2).Text = dbReader("WORK_SHIFT2").ToString()
                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_START2).Text = dbReader("WORK_START2").ToString()
                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_END2).Text = dbReader("WORK_END2").ToString()
                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_SHIFT2).BackColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("SHIFT2_B_COLOR")))
                    eshSheet(START_COL + intColIndex, intBlockRow + LIST_ROW_NO.WORK_SHIFT2).ForeColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("SHIFT2_F_COLOR")))
Next_Data:
                Loop

                '解放
                EditLabel = Nothing
                dateEdit = Nothing
            End Using

            ' The loop merges only when the user changes, so the last block's code and name cells
            ' are merged here.
            eshSheet.Merge(New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.USER_CD, intBlockRow, LIST_COL_NO.USER_CD, eshSheet.MaxRows - 1))
            eshSheet.Merge(New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.USER_NM, intBlockRow, LIST_COL_NO.USER_NM, eshSheet.MaxRows - 1))

            '線（グリッド）表示設定
            eshSheet.SetBorder(New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.START_POS, 0, eshSheet.MaxColumns - 1, eshSheet.MaxRows - 1), _
                               New GrapeCity.Win.ElTabelle.BorderLine(G_stcUserInfo.objSheetLineColor, GrapeCity.Win.ElTabelle.BorderLineStyle.Double), GrapeCity.Win.ElTabelle.Borders.AllGrid)

            ' A double grid in G_stcUserInfo's line color first covers all date cells. Then, for
            ' each block starting at row 0, 6, 12 and so on, a thick black line goes under the
            ' first end-time row (offset 2) and a double black line under the second (offset 5),
            ' marking the shift and user boundaries.
            For j = 0 To eshSheet.MaxRows - 1 Step 6
                eshSheet.SetBorder(New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.START_POS, j + LIST_ROW_NO.WORK_END1, eshSheet.MaxColumns - 1, j + LIST_ROW_NO.WORK_END1), _
                                             New GrapeCity.Win.ElTabelle.BorderLine(Color.Black, GrapeCity.Win.ElTabelle.BorderLineStyle.Thick), GrapeCity.Win.ElTabelle.Borders.Bottom)

                eshSheet.SetBorder(New GrapeCity.Win.ElTabelle.Range(LIST_COL_NO.START_POS, j + LIST_ROW_NO.WORK_END2, eshSheet.MaxColumns - 1, j + LIST_ROW_NO.WORK_END2), _
                                          New GrapeCity.Win.ElTabelle.BorderLine(Color.Black, GrapeCity.Win.ElTabelle.BorderLineStyle.Double), GrapeCity.Win.ElTabelle.Borders.Bottom)
            Next

            ' The grid now matches the database, so the change flag is cleared.
            P_blnChangeFlg = False

        Catch ex As Exception
            ' Failures go to the caller's handler. Finally then freezes the two fixed columns when
            ' there is at least one date column; for example, 16 columns gives 15 > 2, so
            ' START_POS (2) is used. With only the fixed columns, MaxColumns - 1 = 1 is used.
            Throw
        Finally
            '列固定
            eshSheet.FreezeColumns = IIf(eshSheet.MaxColumns - 1 > 2, LIST_COL_NO.START_POS, eshSheet.MaxColumns - 1)
            '再表示
            eshSheet.Redraw = True
        End Try
    End Function

    Private Function P_fncSheetFormat(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean
        Try
            'クリップボード処理を強列にする
            eshList.AllowClipboard = True
            ' Clipboard copy and paste carry cell values only; a paste is what
            ' eshList_ClippingData counts as an edit.
            eshList.ClipMode = GrapeCity.Win.ElTabelle.DataTransferMode.Values

            '列数
            eshSheet.MaxColumns = LIST_COL_NO.START_POS
            '行数
            eshSheet.MaxRows = 0
            'フォント設定
            eshSheet.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            '行見出しを非表示
            eshSheet.RowHeaders.Visible = False

            Dim key() As Integer = {GrapeCity.Win.ElTabelle.KeyArrow.Flag}
            eshList.ShortCuts.Add(Keys.Enter, key)

            'マウスホイール無し
            eshList.MouseWheelAction = GrapeCity.Win.ElTabelle.MouseWheelAction.None

            '列見出し設定
            eshSheet.ColumnHeaders.AllowResize = True

            '列見出しフォント設定
            eshSheet.ColumnHeaders.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            '折り返しない
            eshSheet.ColumnHeaders.WordWrap = GrapeCity.Win.ElTabelle.WordWrapMode.Character
            ' Headers have two lines, the date and the weekday that P_fncDispList writes, so the
            ' header row is 40 high and wraps by character.
            eshSheet.ColumnHeaders.Style = GrapeCity.Win.ElTabelle.HeaderStyle.MultiLine
            'スタイル設定
            eshSheet.ColumnHeaders.HighLight = False
            eshSheet.ColumnHeaders.GetRow(0).Height = 40

            ' The code column is hidden but stays in the grid, because P_fncInsert reads each
            ' block's USER_CD cell to save rows and to look up the section.
            eshSheet.Columns(LIST_COL_NO.USER_CD).Hidden = True
            '見出し文字
            eshSheet.ColumnHeaders(LIST_COL_NO.USER_CD, 0).Value = LIST_COL_NO.USER_CD.ToString
            eshSheet.ColumnHeaders(LIST_COL_NO.USER_NM, 0).Value = "氏名"
            '編集不可
            eshSheet.Columns(LIST_COL_NO.USER_NM).Enabled = False
            ' Names cannot be edited, and the disabled column shows white instead of a disabled
            ' color.
            eshSheet.Columns(LIST_COL_NO.USER_NM).DisabledBackColor = Color.White

            ' The shift combo lists a blank item first, so picking it clears a shift, followed by
            ' each active BMT062 shift in the legend's order. Its text cannot be typed, so only
            ' listed items are picked through it.
            Using cboList As New GrapeCity.Win.ElTabelle.Editors.SuperiorComboEditor
                'コンボボックスリスト設定
                cboList.HighlightText = GrapeCity.Win.ElTabelle.Editors.HighlightText.All
                cboList.Editable = False
                cboList.ShowDropDown = GrapeCity.Win.ElTabelle.Editors.Visibility.Auto

                cboList.Items.Clear()
                cboList.Items.Add("")

                Dim dbReader As System.Data.Common.DbDataReader
                dbReader = G_objDbClient.ExecuteReader("SELECT WORK_SHIFT FROM BMT062 WHERE DEL_FLG = 0 ORDER BY OUT_ORDER, WORK_SHIFT")

                Using dbReader
                    Do While dbReader.Read
                        cboList.Items.Add(dbReader("WORK_SHIFT").ToString)
                    Loop
                End Using
                ' A clone goes into the sheet's Tag because Using disposes cboList at End Using;
                ' P_fncDispList puts this Tag on both shift rows of every block.
                eshSheet.Tag = cboList.Clone
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function P_fncListEntryCheck(ByVal eshSheet As TORVAVIK.Win.Controls.SheetEx, ByVal dtPrm As Date) As Hashtable
        Dim dtStart1 As Date
        Dim dtStart2 As Date
        Dim strShift1 As String
        Dim strShift2 As String
        Dim objColor As ArrayList
        Dim objCtrl As Control

        Try
            ' The result starts as an error (ERR True, ROW 0) and becomes ERR False only after
            ' every block passes. On the first failure, ROW, COL, MSG_CD, BUTTONS and MESSAGE are
            ' filled and the function exits.
            P_fncListEntryCheck = New Hashtable
            P_fncListEntryCheck.Add("ERR", True)
            P_fncListEntryCheck.Add("ROW", 0)

            '-----------------------------------
            '勤務シフト　色設定
            '-----------------------------------
            For i As Integer = LIST_COL_NO.START_POS To eshSheet.MaxColumns - 1
                ' First pass, over every date column and every block: a block with no first shift
                ' but with a second one has the second moved up. The shift's colors come from its
                ' legend label, the three values are copied from offsets 3–5 to 0–2, offsets 3–5
                ' are emptied, and the second shift cell gets back its day-kind back color from
                ' the column Tag.
                For j As Integer = 0 To eshSheet.MaxRows - 1 Step 6
                    strShift1 = eshSheet(i, j + LIST_ROW_NO.WORK_SHIFT1).Text
                    strShift2 = eshSheet(i, j + LIST_ROW_NO.WORK_SHIFT2).Text
                    If strShift1.CompareTo(String.Empty) = 0 AndAlso strShift2.CompareTo(String.Empty) <> 0 Then
                        For Each objCtrl In pnlNote.Controls
                            '型がLabelEx の場合のみ処理を行う
                            If Not TypeOf objCtrl Is TORVAVIK.Win.Controls.LabelEx Then
                                Continue For
                            End If
                            If objCtrl.Name.CompareTo(strShift2) <> 0 Then
                                Continue For
                            End If
                            eshSheet(i, j).BackColor = objCtrl.BackColor
                            eshSheet(i, j).ForeColor = objCtrl.ForeColor
                        Next
                        eshSheet.Copy(New GrapeCity.Win.ElTabelle.Range(i, j + LIST_ROW_NO.WORK_SHIFT2, i, j + LIST_ROW_NO.WORK_END2), _
                                 New GrapeCity.Win.ElTabelle.Position(i, j), GrapeCity.Win.ElTabelle.DataTransferMode.Values)
                        eshSheet(i, j).Text = strShift2
                        eshSheet.Fill(New GrapeCity.Win.ElTabelle.Range(i, j + LIST_ROW_NO.WORK_SHIFT2, i, j + LIST_ROW_NO.WORK_END2), Nothing)

                        objColor = eshList.Columns(i).Tag
                        eshSheet(i, j + LIST_ROW_NO.WORK_SHIFT2).BackColor = System.Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(objColor(0)))
                    End If


                Next
            Next

            '-----------------------------------
            'マスタチェック
            '-----------------------------------
            For i As Integer = LIST_COL_NO.START_POS To eshSheet.MaxColumns - 1
                ' Second pass, in the same column-then-block order: a block with no first shift
                ' passes. Otherwise both first times must be set, and a second shift, if any,
                ' needs both of its times, must differ from the first and must not start earlier.
                ' The first failing cell is reported.
                For j As Integer = 0 To eshSheet.MaxRows - 1 Step 6
                    strShift1 = eshSheet(i, j + LIST_ROW_NO.WORK_SHIFT1).Text

                    If String.IsNullOrEmpty(strShift1) Then
                        Continue For
                    End If

                    If eshSheet(i, j + LIST_ROW_NO.WORK_START1).Value Is Nothing OrElse _
                       eshSheet(i, j + LIST_ROW_NO.WORK_END1).Value Is Nothing Then
                        ' ROW points at the block's first-shift row, and the message reads the
                        ' header date without its break, the user name, then "さんの勤務時間を入力してください。".
                        P_fncListEntryCheck.Item("ROW") = j
                        P_fncListEntryCheck.Add("COL", i)
                        P_fncListEntryCheck.Add("MSG_CD", "入力してください。")
                        P_fncListEntryCheck.Add("BUTTONS", CInt(MsgBoxStyle.Exclamation))
                        P_fncListEntryCheck.Add("MESSAGE", eshList.ColumnHeaders(i, 0).Value.ToString.Replace(vbCrLf, "") & " " & eshList(LIST_COL_NO.USER_NM, j).Text & "さんの勤務時間を")
                        Exit Function
                    End If

                    strShift2 = eshSheet(i, j + LIST_ROW_NO.WORK_SHIFT2).Text
                    If String.IsNullOrEmpty(strShift2) Then
                        Continue For
                    End If

                    If eshSheet(i, j + LIST_ROW_NO.WORK_START2).Value Is Nothing OrElse _
                       eshSheet(i, j + LIST_ROW_NO.WORK_END2).Value Is Nothing Then
                        P_fncListEntryCheck.Item("ROW") = j + LIST_ROW_NO.WORK_SHIFT2
                        P_fncListEntryCheck.Add("COL", i)
                        P_fncListEntryCheck.Add("MSG_CD", "入力してください。")
                        P_fncListEntryCheck.Add("BUTTONS", CInt(MsgBoxStyle.Exclamation))
                        P_fncListEntryCheck.Add("MESSAGE", eshList.ColumnHeaders(i, 0).Value.ToString.Replace(vbCrLf, "") & " " & eshList(LIST_COL_NO.USER_NM, j).Text & "さんの勤務時間を")
                        Exit Function
                    End If

                    If strShift1.CompareTo(strShift2) = 0 Then
                        P_fncListEntryCheck.Item("ROW") = j
                        P_fncListEntryCheck.Add("COL", i)
                        P_fncListEntryCheck.Add("MSG_CD", "が誤っています。")
                        P_fncListEntryCheck.Add("BUTTONS", CInt(MsgBoxStyle.Exclamation))
                        P_fncListEntryCheck.Add("MESSAGE", eshList.ColumnHeaders(i, 0).Value.ToString.Replace(vbCrLf, "") & " " & eshList(LIST_COL_NO.USER_NM, j).Text & "さんの勤務シフト")
                        Exit Function
                    End If

                    '日付チェック
                    dtStart1 = UtilDate.ToDate(dtPrm.AddDays(i).ToString("yyyy/MM/dd") & " " & eshSheet(i, j + LIST_ROW_NO.WORK_START1).Text)
                    dtStart2 = UtilDate.ToDate(dtPrm.AddDays(i).ToString("yyyy/MM/dd") & " " & eshSheet(i, j + LIST_ROW_NO.WORK_START2).Text)

                    If dtStart1.CompareTo(dtStart2) > 0 Then
                        P_fncListEntryCheck.Item("ROW") = j
                        P_fncListEntryCheck.Add("COL", i)
                        P_fncListEntryCheck.Add("MSG_CD", "日付が正しくありません。")
                        P_fncListEntryCheck.Add("BUTTONS", CInt(MsgBoxStyle.Exclamation))
                        P_fncListEntryCheck.Add("MESSAGE", eshList.ColumnHeaders(i, 0).Value.ToString.Replace(vbCrLf, "") & " " & eshList(LIST_COL_NO.USER_NM, j).Text & "さんの")
                        Exit Function
                    End If
                Next
            Next
            ' This is reached only when no block failed. ROW stays 0 and COL is never added, so
            ' btnReg_Click reads COL only when ERR is True.
            P_fncListEntryCheck.Item("ERR") = False
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function P_fncInsert(ByVal eshSheet As GrapeCity.Win.ElTabelle.Sheet) As Boolean
        Dim datTime As Date
        Dim strSec As String
        Dim strUsr As String

        Try
            ' Walks every user block (rows 0, 6, 12 and so on), then every date column. For each
            ' user and date the BDT121 row is deleted, and a new row is inserted only when the
            ' first shift is set. It runs inside btnReg_Click's transaction and returns True once
            ' every statement has run.
            For i As Integer = 0 To eshSheet.MaxRows - 1 Step 6

                strUsr = eshSheet(LIST_COL_NO.USER_CD, i).Text
                ' The user's current BMT001 section is stored with each inserted row; a user with
                ' no BMT001 row gets an empty code.
                strSec = P_fncGetUsrToSec(strUsr)

                For j As Integer = LIST_COL_NO.START_POS To eshSheet.MaxColumns - 1
                    ' The date comes from idaDispDay's year plus the column header. When the box
                    ' shows a December date and the header's month is smaller, the column falls in
                    ' the next year, so one year is added; for example, a January header under a
                    ' December start gets the following year.
                    datTime = UtilDate.ToDate(idaDispDay.Value.ToString("yyyy/") & eshSheet.ColumnHeaders(j).Value)
                    '12月→1月に日付加算
                    If (idaDispDay.Value.Month = 12 AndAlso idaDispDay.Value.Month > datTime.Month) Then
                        datTime = datTime.AddYears(1)
                    End If

                    Dim objSQL As New System.Text.StringBuilder

                    '削除
                    With objSQL
                        .Append(vbCrLf).Append("DELETE FROM BDT121 ")
                        .Append(vbCrLf).Append("WHERE WORK_DT = ").Append(UtilDate.ToSql(datTime, SqlDateMember.DateOnly))
                        .Append(vbCrLf).Append("  AND USER_CD = ").Append(UtilString.ToSql(eshSheet(LIST_COL_NO.USER_CD, i).Text))
                    End With
                    G_objDbClient.ExecuteNonQuery(objSQL.ToString)

                    ' The delete runs for every cell before the empty-shift test, so a cleared
                    ' first shift leaves that day with no row at all.
                    If eshSheet(j, i).Text.CompareTo(String.Empty) = 0 Then
                        Continue For
                    End If

                    objSQL = New System.Text.StringBuilder

                    '追加
                    With objSQL
                        .Append(vbCrLf).Append("INSERT INTO BDT121")
                        .Append(vbCrLf).Append("( ")
                        .Append(vbCrLf).Append("     [WORK_DT]")
                        .Append(vbCrLf).Append("    ,[USER_CD]")
                        .Append(vbCrLf).Append("    ,[UPDT_DT]")
                        .Append(vbCrLf).Append("    ,[UPDT_USER]")
                        .Append(vbCrLf).Append("    ,[ISRT_DT]")
                        .Append(vbCrLf).Append("    ,[ISRT_USER]")
                        .Append(vbCrLf).Append("    ,[SECTION_CD]")
                        .Append(vbCrLf).Append("    ,[WORK_SHIFT1]")
                        .Append(vbCrLf).Append("    ,[WORK_START1]")
                        .Append(vbCrLf).Append("    ,[WORK_END1]")
                        .Append(vbCrLf).Append("    ,[WORK_SHIFT2]")
                        .Append(vbCrLf).Append("    ,[WORK_START2]")
                        .Append(vbCrLf).Append("    ,[WORK_END2]")
                        .Append(vbCrLf).Append(")")
                        .Append(vbCrLf).Append("VALUES")
                        .Append(vbCrLf).Append("( ")
                        .Append(vbCrLf).Append("     ").Append(UtilDate.ToSql(datTime, SqlDateMember.DateOnly))
                        .Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(strUsr))
                        ' NOW() stamps both the update and insert times, and the current user from
                        ' G_stcUserInfo is recorded as both updater and inserter.
                        .Append(vbCrLf).Append("    ,NOW()")
                        .Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                        .Append(vbCrLf).Append("    ,NOW()")
                        .Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))
                        .Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(strSec))
                        ' Values are read from eshList, the grid passed in as eshSheet, and each
                        ' time is stored as its cell text.
                        .Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(eshList(j, i).Text))
                        .Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(eshList(j, i + LIST_ROW_NO.WORK_START1).Text))
                        .Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(eshList(j, i + LIST_ROW_NO.WORK_END1).Text))
                        ' With no second shift, the three second-shift columns are stored as NULL,
                        ' not as empty strings.
                        If eshList(j, i + LIST_ROW_NO.WORK_SHIFT2).Text.CompareTo(String.Empty) = 0 Then
                            .Append(vbCrLf).Append("    ,NULL")
                            .Append(vbCrLf).Append("    ,NULL")
                            .Append(vbCrLf).Append("    ,NULL")
                        Else
                            .Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(eshList(j, i + LIST_ROW_NO.WORK_SHIFT2).Text))
                            .Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(eshList(j, i + LIST_ROW_NO.WORK_START2).Text))
                            .Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(eshList(j, i + LIST_ROW_NO.WORK_END2).Text))
                        End If
                        .Append(vbCrLf).Append(")")
                    End With
                    G_objDbClient.ExecuteNonQuery(objSQL.ToString)
                Next
            Next

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function P_fncGetUsrToSec(ByVal strCode As String) As String
        ' Returns the SECTION_CD of the first BMT001 row for the code, or the empty string when
        ' there is none.
        P_fncGetUsrToSec = String.Empty

        Try
            Dim objSQL As New System.Text.StringBuilder
            Dim dbReader As System.Data.Common.DbDataReader

            With objSQL
                .Append(vbCrLf).Append("SELECT")
                .Append(vbCrLf).Append("     SECTION_CD AS CODE")
                .Append(vbCrLf).Append("FROM BMT001")
                .Append(vbCrLf).Append("WHERE USER_CD = ").Append(UtilString.ToSql(strCode))
            End With
            dbReader = G_objDbClient.ExecuteReader(objSQL.ToString)
            Using dbReader
                If dbReader.Read Then
                    P_fncGetUsrToSec = dbReader("CODE").ToString
                End If
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function


#End Region

End Class
