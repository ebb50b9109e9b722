Imports TORVAVIK.Common.Utility

Partial Public Class frmREG122
    Inherits frmBase

    Friend WithEvents chkInHoliday As TORVAVIK.Win.Controls.CheckBoxEx
    Friend WithEvents idaPlanDtTo As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents iedSupplement As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents icoWorkKind As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents idaPlanEndTime As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents idaPlanStartTime As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents radHolidayWork As TORVAVIK.Win.Controls.RadioButtonEx
    Friend WithEvents radHoliday As TORVAVIK.Win.Controls.RadioButtonEx
    Friend WithEvents icoContents As TORVAVIK.Win.Controls.ComboEx
    Friend WithEvents iedContents As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents eshList As TORVAVIK.Win.Controls.SheetEx
    Friend WithEvents iedUserCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents chkReplace As TORVAVIK.Win.Controls.CheckBoxEx
    Friend WithEvents chkWeek As TORVAVIK.Win.Controls.CheckBoxEx
    Friend WithEvents idaPlanDtFrom As TORVAVIK.Win.Controls.DateEx

#Region " 定数定義 "

    ''' <summary>
    ''' Defaults used when the start or end time is left empty, covering the whole day.
    ''' </summary>
    Private Const P_START_TIME As String = "00:00"
    Private Const P_END_TIME As String = "23:59"

#End Region

#Region " イベント処理 "

    ''' <summary>表示中の日（予定一覧の日付と担当者）</summary>
    Private P_stcDispInfo As New PlanInfo

    Private Sub frmREG122_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call G_fncClearControl(Me)
            Call G_fncSetInputManConfig(idaDispDay, 1)
            Call G_fncSetInputManConfig(iedUserCd, 1)

            Call Me.P_fncSheetFormat(eshList)
            Call Me.P_fncSheetFormatView(eshView)

            '予定種別（削除されていないもの）：名称を表示、コードを値とする
            Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader( _
                    "SELECT WORK_KIND_CD, WORK_KIND_NM FROM BMT063 WHERE DEL_FLG = 0 ORDER BY WORK_KIND_CD")
                While dbReader.Read
                    icoWorkKind.Items.Add(New GrapeCity.Win.ElTabelle.Editors.ComboItem(dbReader("WORK_KIND_NM").ToString, dbReader("WORK_KIND_CD").ToString))
                End While
            End Using
            '内容の一覧（SAT004 の KIND_CD は icoContents の Tag）
            Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader( _
                    "SELECT VALUE1 FROM SAT004 WHERE KIND_CD = @p0 ORDER BY OUT_ORDER, FLG_ID", icoContents.Tag)
                While dbReader.Read
                    icoContents.Items.Add(dbReader("VALUE1").ToString)
                End While
            End Using
            ' The contents are chosen from the list until btnContents switches to free text.
            icoContents.Visible = True
            iedContents.Visible = False

            idaDispDay.Value = G_stcScInfo.datDate
            iedUserCd.Text = G_stcUserInfo.strUserCd
            lblUserNm.Text = G_stcUserInfo.strUserNm

            Call Me.P_fncDispMonth(G_stcScInfo.datDate)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmREG122_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not Me.P_fncConfirmDiscard() Then e.Cancel = True
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>一覧の日付クリック：その日の予定表と新規入力を表示する</summary>
    Private Sub eshList_CellClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshList.CellClick
        Try
            If e.Row < 0 OrElse Not TypeOf eshList(0, e.Row).Tag Is PlanInfo Then Exit Sub
            If Not Me.P_fncConfirmDiscard() Then Exit Sub
            Call Me.P_fncDispDay(CType(eshList(0, e.Row).Tag, PlanInfo).dtPlanDt)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>予定表クリック：予定ならその明細を、それ以外は新規入力を表示する</summary>
    Private Sub eshView_CellClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles eshView.CellClick
        Try
            If Not Me.P_fncConfirmDiscard() Then Exit Sub
            Dim stcPlanInfo As PlanInfo = P_stcDispInfo
            If e.Row >= 0 AndAlso TypeOf eshView(e.Column, e.Row).Tag Is PlanInfo AndAlso CType(eshView(e.Column, e.Row).Tag, PlanInfo).blnExists Then
                stcPlanInfo = CType(eshView(e.Column, e.Row).Tag, PlanInfo)
            End If
            G_stcScInfo.lngDetailNo = stcPlanInfo.lngDetailNo
            Call Me.P_fncDispPlan(stcPlanInfo)
            Call Me.P_fncClearRep(False)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Try
            If Not G_fncNeedCheck(icoWorkKind, lblWorkKind.Text, True, Nothing, Nothing, False, False) Then Exit Sub
            If Not G_fncNeedCheck(If(icoContents.Visible, CType(icoContents, Control), iedContents), lblContents.Text, True, Nothing, Nothing, False, False) Then Exit Sub
            If Not G_fncNeedCheck(idaPlanDt, lblPlanDt.Text, True, Nothing, Nothing, False, False) Then Exit Sub
            If chkReplace.Checked AndAlso Not G_fncNeedCheck(idaPlanDtTo, lblSpan.Text, True, Nothing, Nothing, False, False) Then Exit Sub

            Call Me.P_fncSaveInTransaction("登録します。よろしいですか？", "登録しました。", AddressOf P_fncInsertUpdate)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Try
            Call Me.P_fncSaveInTransaction("削除します。よろしいですか？", "削除しました。", AddressOf P_fncDelete)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 確認の上、予定日の登録または削除を1つのトランザクションで行い、完了を知らせて表示し直す。
    ''' </summary>
    Private Function P_fncSaveInTransaction(ByVal strAsk As String, ByVal strDone As String, ByVal fncSave As Func(Of Date, Boolean)) As Boolean
        If G_fncMsgBox(strAsk, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) <> MsgBoxResult.Yes Then Return False

        G_objDbClient.BeginTransaction()
        Try
            fncSave(idaPlanDt.Value.Date)
            G_objDbClient.Commit()
        Catch ex As Exception
            G_objDbClient.Rollback()
            Throw
        End Try
        G_fncMsgBox(strDone, MsgBoxStyle.Information, My.Application.Info.Title)
        Return Me.P_fncDispMonth(P_stcDispInfo.dtPlanDt)
    End Function

    ''' <summary>連続登録：期間を予定日から入力できるようにする</summary>
    Private Sub chkReplace_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReplace.CheckedChanged
        Try
            Call Me.P_fncClearRep(chkReplace.Checked)
            If chkReplace.Checked Then idaPlanDtFrom.Value = idaPlanDt.Value
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub radNormal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles radNormal.CheckedChanged, radHoliday.CheckedChanged, radHolidayWork.CheckedChanged
        lblNormal.Visible = radNormal.Checked
        lblHoliday.Visible = radHoliday.Checked
        lblHolidayWork.Visible = radHolidayWork.Checked
    End Sub

    ''' <summary>内容の入力を一覧と自由入力で切り替える</summary>
    Private Sub btnContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContents.Click
        icoContents.Visible = Not icoContents.Visible
        iedContents.Visible = Not icoContents.Visible
    End Sub

    ''' <summary>＜＜ ＞＞ は前月・次月、再表示は同じ月を表示し直す</summary>
    Private Sub btnMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRevMonth.Click, btnForwardMonth.Click, btnDisplay.Click
        Try
            If idaDispDay.Value Is Nothing Then
                G_fncMsgBox("年月を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                idaDispDay.Focus()
                Exit Sub
            End If
            If Not Me.P_fncConfirmDiscard() Then Exit Sub
            If sender Is btnRevMonth Then idaDispDay.Value = idaDispDay.Value.AddMonths(-1)
            If sender Is btnForwardMonth Then idaDispDay.Value = idaDispDay.Value.AddMonths(1)
            Call Me.P_fncDispMonth(idaDispDay.Value.Date)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.Close()
    End Sub

    Private Sub btnUserCd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserCd.Click
        Try
            If Not Me.P_fncConfirmDiscard() Then Exit Sub
            Using frmLST000 As New frmLST000
                With frmLST000.F_fncShow(MASTER_NO.USER, "", "", "", False)
                    If Not .blnReturn Then Exit Sub
                    iedUserCd.Text = .strCode
                    lblUserNm.Text = .strName
                End With
            End Using
            Call Me.P_fncDispMonth(P_stcDispInfo.dtPlanDt)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub iedUserCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedUserCd.Validating
        Try
            ' Only a changed code reads the list again.
            If iedUserCd.Text = P_stcDispInfo.strUserCd Then Exit Sub
            lblUserNm.Text = G_fncCodeToName(MASTER_NO.USER, iedUserCd, btnUserCd.Text, "")
            Call Me.P_fncDispMonth(P_stcDispInfo.dtPlanDt)
        Catch ex As Exception
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>未保存の変更があれば破棄してよいか確認する（True:続けてよい）</summary>
    Private Function P_fncConfirmDiscard() As Boolean
        If Not P_blnChangeFlg Then Return True
        Return G_fncMsgBox("保存されていません。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, _
                           My.Application.Info.Title) = MsgBoxResult.Yes
    End Function

    ''' <summary>日の月の一覧を表示し、その日の予定表と新規入力を表示する</summary>
    Private Function P_fncDispMonth(ByVal dtDay As Date) As Boolean
        Call Me.P_fncDispMonthList(eshList, dtDay, iedUserCd.Text)
        Return Me.P_fncDispDay(dtDay)
    End Function

    ''' <summary>日の予定表（lblInfo に日付）と新規入力を表示する</summary>
    Private Function P_fncDispDay(ByVal dtDay As Date) As Boolean
        G_stcScInfo.datDate = dtDay.Date
        P_stcDispInfo.Clear()
        P_stcDispInfo.dtPlanDt = dtDay.Date
        P_stcDispInfo.strUserCd = iedUserCd.Text
        lblInfo.Text = dtDay.ToString("yyyy/MM/dd")
        Call Me.P_fncDispView(eshView, P_stcDispInfo)
        G_stcScInfo.lngDetailNo = 0
        Call Me.P_fncDispPlan(P_stcDispInfo)
        Call Me.P_fncClearRep(False)
        Return True
    End Function

#End Region

#Region " プライベートメソッド "

#Region " 登録 "

    ''' <summary>
    ''' データ登録
    ''' </summary>
    ''' <param name="dtPlanDt">予定日</param>
    ''' <returns>True:OK, False:NG</returns>
    Private Function P_fncInsertUpdate(ByVal dtPlanDt As Date) As Boolean

        Dim blnRet As Boolean
        Dim blnHoliday As Boolean
        Dim dtPlan As Date
        Dim intAddDay As Integer
        Dim lngDtlNo As Long

        Try

            '（予定日付）を削除
            If Me.P_fncDelete(dtPlanDt) = False Then
                Exit Try
            End If

            ' A zero detail number means a new entry. The next free number is taken and stored
            ' back in G_stcScInfo, so an existing entry keeps its own number after the delete
            ' above.
            If G_stcScInfo.lngDetailNo = 0 Then
                G_stcScInfo.lngDetailNo = Me.P_fncGetMaxDetailNo(dtPlanDt, Me.iedUserCd.Text)
            End If

            '挿入SQL発行
            G_objDbClient.ExecuteNonQuery(Me.P_fncInsertSql(dtPlanDt, Me.iedUserCd.Text, G_stcScInfo.lngDetailNo))

            If Me.chkReplace.Checked = False Then
                blnRet = True
                Exit Try
            End If

            '差替の場合
            dtPlan = Me.idaPlanDtFrom.Value.Date
            ' Weekly repeats step 7 days; otherwise the entry repeats every day.
            intAddDay = CType(IIf(Me.chkWeek.Checked = True, 7, 1), Integer)

            ' The loop tests the next date before stepping, so it starts from the From date but
            ' never inserts on it. The first repeat is From plus one step. Example: From the 1st
            ' to the 15th, weekly, inserts the 8th and the 15th. If To is earlier than From plus
            ' one step, nothing repeats.
            While dtPlan.AddDays(intAddDay).CompareTo(Me.idaPlanDtTo.Value.Date) <= 0

                dtPlan = dtPlan.AddDays(intAddDay)

                blnHoliday = Me.P_fncHoliday(dtPlan.Date)

                ' A repeat day is skipped in three cases: it is a holiday and holidays are not
                ' included, leave status falls on a holiday, or holiday-work status falls on a
                ' weekday. Holiday here means P_fncHoliday, so only calendar kinds 1, 2 and 4
                ' count.
                If Me.chkInHoliday.Checked = False AndAlso blnHoliday = True Then
                    '祝日を含めない場合は登録しない
                ElseIf Me.radHoliday.Checked = True AndAlso Me.chkInHoliday.Checked = True AndAlso blnHoliday = True Then
                    '休日指定かつ祝日の場合は登録しない
                ElseIf Me.radHolidayWork.Checked = True AndAlso blnHoliday = False Then
                    '休日出勤指定かつ平日の場合は登録しない
                Else
                    ' Repeat days are not cleared first, unlike the planned day. Each one gets the
                    ' next free detail number for that day, so entries already on it stay beside
                    ' the new one.
                    lngDtlNo = Me.P_fncGetMaxDetailNo(dtPlan.Date, Me.iedUserCd.Text)
                    G_objDbClient.ExecuteNonQuery(Me.P_fncInsertSql(dtPlan.Date, Me.iedUserCd.Text, lngDtlNo))
                End If

            End While

            blnRet = True

        Catch ex As Exception
            Throw
        End Try

        ' False only when the delete fails; database errors are rethrown to the caller.
        Return blnRet

    End Function

    ''' <summary>
    ''' 画面の明細（予定日、担当者、G_stcScInfo.lngDetailNo）を削除する。明細番号0（新規）は何もしない。
    ''' </summary>
    ''' <param name="dtPlanDt">予定日</param>
    ''' <returns>True:OK</returns>
    Private Function P_fncDelete(ByVal dtPlanDt As Date) As Boolean

        If G_stcScInfo.lngDetailNo = 0 Then Return True
        G_objDbClient.ExecuteNonQuery("DELETE FROM BDT122 WHERE PLAN_DT = @p0 AND USER_CD = @p1 AND DETAIL_NO = @p2", _
                                      dtPlanDt.Date, Me.iedUserCd.Text, G_stcScInfo.lngDetailNo)
        Return True

    End Function

    ''' <summary>
    ''' データ挿入用SQL文を取得する
    ''' </summary>
    ''' <param name="dtPlanDay">対象日付</param>
    ''' <param name="strUserCode">ユーザコード</param>
    ''' <returns>取得したSQL文</returns>
    Private Function P_fncInsertSql(ByVal dtPlanDay As Date, _
                                    ByVal strUserCode As String, _
                                    ByVal lngDetailNo As Long) As String

        Dim strSql As New Text.StringBuilder

        Try

            '開始時間、終了時間
            If Me.idaPlanStartTime.Value Is Nothing Then
                ' An empty time is written back into the control, so the screen shows 00:00 after
                ' saving and every repeat day reuses that value.
                Me.idaPlanStartTime.Value = P_START_TIME
            End If
            Dim dtWorkStart As Date = UtilDate.ToDate(dtPlanDay.ToString("yyyy/MM/dd") & " " _
                                 & Me.idaPlanStartTime.Value.ToString("HH:mm"))
            If Me.idaPlanEndTime.Value Is Nothing Then
                ' As with the start, an empty end becomes 23:59 on screen as well.
                Me.idaPlanEndTime.Value = P_END_TIME
            End If
            Dim dtWorkEnd As Date = UtilDate.ToDate(dtPlanDay.ToString("yyyy/MM/dd") & " " _
                                 & Me.idaPlanEndTime.Value.ToString("HH:mm"))

            ' An end earlier than the start means the shift runs past midnight, so the end moves
            ' to the next day. Example: 22:00 to 06:00 on the 5th is stored as the 5th 22:00 to
            ' the 6th 06:00. Equal times are not shifted.
            If dtWorkStart.CompareTo(dtWorkEnd) > 0 Then
                dtWorkEnd = dtWorkEnd.AddDays(1)
            End If

            '内容
            Dim strContents As String
            ' The combo is used while it is visible; otherwise the free-text contents are saved.
            If Me.icoContents.Visible = True Then
                strContents = Me.icoContents.Text
            Else
                strContents = Me.iedContents.Text
            End If

            '休日区分
            Dim enmHolidayId As HOLIDAY_ID
            ' The month list counts HOLIDAY_ID 0, 1 and 3 as normal, leave and holiday work, so
            ' these enum members must keep those integer values.
            If Me.radHoliday.Checked = True Then
                enmHolidayId = HOLIDAY_ID.HOLIDAY
            ElseIf Me.radHolidayWork.Checked = True Then
                enmHolidayId = HOLIDAY_ID.HOLIDAY_WORK
            Else
                enmHolidayId = HOLIDAY_ID.NORMAL
            End If

            strSql.Remove(0, strSql.Length)
            strSql.Append(vbCrLf).Append("INSERT INTO BDT122")
            strSql.Append(vbCrLf).Append("( ")
            strSql.Append(vbCrLf).Append("     [PLAN_DT]")
            strSql.Append(vbCrLf).Append("    ,[USER_CD]")
            strSql.Append(vbCrLf).Append("    ,[DETAIL_NO]")
            strSql.Append(vbCrLf).Append("    ,[UPDT_DT]")
            strSql.Append(vbCrLf).Append("    ,[UPDT_USER]")
            strSql.Append(vbCrLf).Append("    ,[ISRT_DT]")
            strSql.Append(vbCrLf).Append("    ,[ISRT_USER]")
            strSql.Append(vbCrLf).Append("    ,[WORK_KIND_CD]")
            strSql.Append(vbCrLf).Append("    ,[PLAN_START]")
            strSql.Append(vbCrLf).Append("    ,[PLAN_END]")
            strSql.Append(vbCrLf).Append("    ,[CONTENTS]")
            strSql.Append(vbCrLf).Append("    ,[SUPPLEMENT]")
            strSql.Append(vbCrLf).Append("    ,[OPEN_FLG]")
            strSql.Append(vbCrLf).Append("    ,[HOLIDAY_ID]")
            strSql.Append(vbCrLf).Append(")")
            strSql.Append(vbCrLf).Append("VALUES")
            strSql.Append(vbCrLf).Append("( ")
            strSql.Append(vbCrLf).Append("     ").Append(UtilDate.ToSql(dtPlanDay.Date))							'[PLAN_DT]
            strSql.Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(strUserCode))							'[USER_CD]
            strSql.Append(vbCrLf).Append("    ,").Append(lngDetailNo)			                                    '[DETAIL_NO]
            ' Both timestamps come from the database's NOW() and both user columns from the
            ' logged-in user, so an entry re-saved after the delete looks newly created.
            strSql.Append(vbCrLf).Append("    ,NOW()")																'[UPDT_DT]
            strSql.Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))              '[UPDT_USER]
            strSql.Append(vbCrLf).Append("    ,NOW()")																'[ISRT_DT]
            strSql.Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(G_stcUserInfo.strUserCd))				'[ISRT_USER]
            strSql.Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(CType(Me.icoWorkKind.SelectedItem.Value, String)))               '[WORK_KIND_CD]
            strSql.Append(vbCrLf).Append("    ,").Append(UtilDate.ToSql(dtWorkStart, SqlDateMember.Minute))						'[PLAN_START]
            strSql.Append(vbCrLf).Append("    ,").Append(UtilDate.ToSql(dtWorkEnd, SqlDateMember.Minute))						'[PLAN_END]
            strSql.Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(strContents))			                '[CONTENTS]
            strSql.Append(vbCrLf).Append("    ,").Append(UtilString.ToSql(Me.iedSupplement.Text))				'[SUPPLEMENT]
            ' New entries are always inserted with OPEN_FLG 0.
            strSql.Append(vbCrLf).Append("    ,0")																	'[OPEN_FLG]
            strSql.Append(vbCrLf).Append("    ,").Append(CType(enmHolidayId, Integer))									'[HOLIDAY_ID]
            strSql.Append(vbCrLf).Append(")")

        Catch ex As Exception
            Throw
        End Try

        Return strSql.ToString

    End Function

#End Region

#Region " 最大の詳細NO取得 "

    ''' <summary>
    ''' 最大の詳細番号を取得する
    ''' </summary>
    ''' <param name="dtDay">対象日付</param>
    ''' <param name="strUserCd">ユーザー</param>
    ''' <returns>詳細番号</returns>
    Private Function P_fncGetMaxDetailNo(ByVal dtDay As Date, _
                                         ByVal strUserCd As String) As Long

        Dim lngRet As Long

        Try

            Dim strSql As New Text.StringBuilder

            strSql.Append(vbCrLf).Append("SELECT  MAX(DETAIL_NO) AS MAX_DETAIL_NO ")
            strSql.Append(vbCrLf).Append("FROM    BDT122 ")
            strSql.Append(vbCrLf).Append("WHERE PLAN_DT   = ").Append(UtilDate.ToSql(dtDay.Date))
            strSql.Append(vbCrLf).Append("  AND USER_CD   = ").Append(UtilString.ToSql(strUserCd))

            Using dbReader As Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSql.ToString)

                ' An aggregate query returns one row even when no entries match, with a NULL
                ' maximum. So HasRows is rarely False, and a day's first entry normally goes
                ' through Read.
                If dbReader.HasRows = False Then
                    lngRet = 1
                    Exit Try
                End If

                If dbReader.Read = True Then
                    ' The next number is the day's highest plus one; numbering is per user and
                    ' day.
                    lngRet = UtilNumber.ToInt(dbReader("MAX_DETAIL_NO")) + 1
                    Exit Try
                End If

            End Using

        Catch ex As Exception
            Throw
        End Try

        Return lngRet

    End Function

#End Region

#Region " 祝日チェック "

    ''' <summary>
    ''' 祝日チェック
    ''' </summary>
    ''' <param name="dtDay">祝日チェックの日付</param>
    ''' <returns>True:祝日である、False:祝日でない</returns>
    Private Function P_fncHoliday(ByVal dtDay As DateTime) As Boolean

        Dim blnRet As Boolean

        Try

            '休日情報があるか判断する
            Dim strSql As New Text.StringBuilder

            strSql.Append(vbCrLf).Append("SELECT")
            strSql.Append(vbCrLf).Append("     KIND_ID")
            ' Only calendar kinds 1, 2 and 4 count as holidays. Other kinds, or a date with no
            ' calendar row, return False.
            strSql.Append(vbCrLf).Append("    ,IIF( KIND_ID = 1 OR KIND_ID = 2 OR KIND_ID = 4, 1, 0 ) AS HOLIDAY_FLG")
            strSql.Append(vbCrLf).Append("FROM  BMT012 ")
            strSql.Append(vbCrLf).Append("WHERE HOLIDAY   = ").Append(UtilDate.ToSql(dtDay.Date))

            Using dbReader As Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSql.ToString)

                ' Only the first matching calendar row is read.
                If dbReader.Read Then
                    blnRet = (UtilNumber.ToInt(dbReader("HOLIDAY_FLG").ToString) <> 0)
                    Exit Try
                End If

            End Using

        Catch ex As Exception
            Throw
        End Try

        Return blnRet

    End Function

#End Region

#Region " 対象月の一覧を表示する "

    ''' <summary>
    ''' 指定月の一覧を表示する
    ''' </summary>
    ''' <returns>True:OK, False:NG</returns>
    Private Function P_fncDispMonthList(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx, _
                                        ByVal dtDispDay As Date, _
                                        ByVal strDispUserCd As String) As Boolean

        Const intCol As Integer = 0

        Try

            eshSheet.MaxRows = 0

            Dim dtTargetMonth As Date
            ' First and last day of the displayed month. For any day of a 30-day month this gives
            ' the 1st and the 30th.
            Dim dtSearchMonth As Date = New Date(dtDispDay.Year, dtDispDay.Month, 1)
            Dim dtSearchMonthED As Date = dtSearchMonth.AddMonths(1).AddDays(-1)

            Dim strSql As New Text.StringBuilder

            ' The list has one row per BMT012 date in the month, in date order. A day with no
            ' BMT012 row does not appear, even if it has entries.
            strSql.Append(vbCrLf).Append("SELECT")
            strSql.Append(vbCrLf).Append("     BMT012.HOLIDAY")
            strSql.Append(vbCrLf).Append("    ,BDT122.NORMAL_COUNT")
            strSql.Append(vbCrLf).Append("    ,BDT122.HOLIDAY_COUNT")
            strSql.Append(vbCrLf).Append("    ,BDT122.HOLIDAY_WORK_COUNT")
            strSql.Append(vbCrLf).Append("    ,BMT012.KIND_ID")
            strSql.Append(vbCrLf).Append("    ,SAT004.VALUE2 AS BACK_COLOR")
            strSql.Append(vbCrLf).Append("    ,SAT004.VALUE3 AS FORE_COLOR")
            strSql.Append(vbCrLf).Append("    ,BDT121.WORK_START1")
            ' Shows the second work end when present, otherwise the first, so the column holds the
            ' day's last end time.
            strSql.Append(vbCrLf).Append("    ,IIF( BDT121.WORK_END2 IS NOT NULL, BDT121.WORK_END2, BDT121.WORK_END1 ) AS WORK_END2")
            strSql.Append(vbCrLf).Append("    ,BMT012.MEMO")
            strSql.Append(vbCrLf).Append("FROM ")
            ' Each opening bracket here closes after one of the ON clauses below, so adding or
            ' removing a join means changing both.
            strSql.Append(vbCrLf).Append("((((")
            strSql.Append(vbCrLf).Append("    SELECT * FROM BMT012")
            strSql.Append(vbCrLf).Append("    WHERE HOLIDAY >= ").Append(UtilDate.ToSql(dtSearchMonth))
            strSql.Append(vbCrLf).Append("      AND HOLIDAY <= ").Append(UtilDate.ToSql(dtSearchMonthED, SqlDateMember.End))
            strSql.Append(vbCrLf).Append(") AS BMT012")

            strSql.Append(vbCrLf).Append("LEFT JOIN")
            strSql.Append(vbCrLf).Append("(")
            strSql.Append(vbCrLf).Append("    SELECT * FROM SAT004")
            ' 'BMT012.KIND_ID' is a literal key stored in SAT004, not a column reference. It picks
            ' the colour rows that belong to calendar kinds.
            strSql.Append(vbCrLf).Append("    WHERE KIND_CD = 'BMT012.KIND_ID' ")
            strSql.Append(vbCrLf).Append(") AS SAT004")
            strSql.Append(vbCrLf).Append("ON ( BMT012.KIND_ID = SAT004.FLG_ID ))")

            strSql.Append(vbCrLf).Append("LEFT JOIN")
            strSql.Append(vbCrLf).Append("(")
            strSql.Append(vbCrLf).Append("    SELECT * FROM BDT121")           '基本スケジュールマスタ
            strSql.Append(vbCrLf).Append("    WHERE USER_CD = ").Append(UtilString.ToSql(strDispUserCd))

            strSql.Append(vbCrLf).Append(") AS BDT121")
            strSql.Append(vbCrLf).Append("ON ( BMT012.HOLIDAY = BDT121.WORK_DT ))")

            strSql.Append(vbCrLf).Append("LEFT JOIN")
            strSql.Append(vbCrLf).Append("(")
            strSql.Append(vbCrLf).Append("    SELECT")
            strSql.Append(vbCrLf).Append("         PLAN_DT")
            strSql.Append(vbCrLf).Append("        ,USER_CD ")
            ' Counts this user's entries per day for each status; the counts drive the three
            ' status icons.
            strSql.Append(vbCrLf).Append("        ,SUM( IIF( HOLIDAY_ID = 0, 1, 0 ) ) AS NORMAL_COUNT")
            strSql.Append(vbCrLf).Append("        ,SUM( IIF( HOLIDAY_ID = 1, 1, 0 ) ) AS HOLIDAY_COUNT")
            strSql.Append(vbCrLf).Append("        ,SUM( IIF( HOLIDAY_ID = 3, 1, 0 ) ) AS HOLIDAY_WORK_COUNT")
            strSql.Append(vbCrLf).Append("    FROM BDT122")
            strSql.Append(vbCrLf).Append("    WHERE USER_CD = ").Append(UtilString.ToSql(strDispUserCd))
            strSql.Append(vbCrLf).Append("    GROUP BY PLAN_DT, USER_CD")
            strSql.Append(vbCrLf).Append(") AS BDT122")
            strSql.Append(vbCrLf).Append("ON ( BMT012.HOLIDAY = BDT122.PLAN_DT ))")
            strSql.Append(vbCrLf).Append("ORDER BY BMT012.HOLIDAY")

            Using dbReader As Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSql.ToString)

                Dim intRow As Integer = -1
                Dim stcPlnInf As New PlanInfo

                While dbReader.Read

                    stcPlnInf.Clear()
                    intRow += 1

                    ' Rows are added one at a time as records arrive. MaxRows was reset to 0
                    ' above, so no rows from an earlier month remain.
                    If intRow >= eshSheet.MaxRows Then
                        eshSheet.MaxRows += 1
                    End If

                    eshList(POS_DATE, intRow).Text = UtilDate.ToDate(dbReader("HOLIDAY")).ToString("dd日（ddd）")

                    ' Today comes from G_objDbClient.Sysdate rather than the local clock, and that
                    ' row's date is shown in bold.
                    dtTargetMonth = G_objDbClient.Sysdate.Date

                    If dtTargetMonth.CompareTo(UtilDate.ToDate(dbReader("HOLIDAY")).Date) = 0 Then
                        Me.eshList(POS_DATE, intRow).Font = New System.Drawing.Font("ＭＳ ゴシック", 9, Drawing.FontStyle.Bold)
                    End If

                    If UtilNumber.ToLong(dbReader("NORMAL_COUNT").ToString) > 0 Then
                        eshList(POS_NORMAL, intRow).Editor = Me.P_fncGetImage(HOLIDAY_ID.NORMAL)
                    End If

                    If UtilNumber.ToLong(dbReader("HOLIDAY_COUNT").ToString) > 0 Then
                        eshList(POS_HOLIDAY, intRow).Editor = Me.P_fncGetImage(HOLIDAY_ID.HOLIDAY)
                    End If

                    If UtilNumber.ToLong(dbReader("HOLIDAY_WORK_COUNT").ToString) > 0 Then
                        eshList(POS_HOLIDAY_WORK, intRow).Editor = Me.P_fncGetImage(HOLIDAY_ID.HOLIDAY_WORK)
                    End If

                    eshList(POS_WORK_START, intRow).Text = dbReader("WORK_START1").ToString
                    eshList(POS_WORK_END, intRow).Text = dbReader("WORK_END2").ToString
                    eshList(POS_MEMO, intRow).Text = dbReader("MEMO").ToString

                    ' The colours are stored as Win32 colour integers, which FromWin32 reads with
                    ' red in the low byte, then green, then blue.
                    eshList.Rows(intRow).BackColor = Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("BACK_COLOR").ToString))
                    eshList.Rows(intRow).ForeColor = Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("FORE_COLOR").ToString))
                    eshList.Rows(intRow).DisabledBackColor = Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("BACK_COLOR").ToString))
                    eshList.Rows(intRow).DisabledForeColor = Drawing.ColorTranslator.FromWin32(UtilNumber.ToInt(dbReader("FORE_COLOR").ToString))

                    '隠しプロパティ設定
                    dtTargetMonth = UtilDate.ToDate(dbReader("HOLIDAY"))
                    ' Every cell of the row carries the day and user in Tag, so any clicked cell
                    ' identifies the entry. The selection loop below reads column 0.
                    stcPlnInf.dtPlanDt = dtTargetMonth.Date
                    stcPlnInf.strUserCd = strDispUserCd

                    For i As Integer = 0 To eshList.MaxColumns - 1
                        eshList.Item(i, intRow).Tag = stcPlnInf
                    Next

                End While

            End Using

            If eshSheet.MaxRows > 0 Then

                Me.eshList.ColumnHeaders.Visible = True
                eshList.FreezeColumns = 4

                'Set border
                eshSheet.SetBorder(New GrapeCity.Win.ElTabelle.Range( _
                                               0 _
                                             , 0 _
                                             , eshSheet.MaxColumns - 1 _
                                             , eshSheet.MaxRows - 1 _
                                            ) _
                                            , New GrapeCity.Win.ElTabelle.BorderLine _
                                            ( _
                                              G_stcUserInfo.objSheetLineColor _
                                            , CType(7, GrapeCity.Win.ElTabelle.BorderLineStyle) _
                                            ) _
                                            , CType(63, GrapeCity.Win.ElTabelle.Borders))


                Dim stcPlanInfo As New PlanInfo
                For i As Integer = 0 To eshSheet.MaxRows - 1

                    'データ選択の設定
                    stcPlanInfo = CType(eshSheet.Item(0, i).Tag, PlanInfo)
                    ' The row for dtDispDay becomes active. If the month has no such row, the
                    ' active position is left unchanged.
                    If stcPlanInfo.dtPlanDt.CompareTo(dtDispDay.Date) = 0 Then
                        eshSheet.ActivePosition = New GrapeCity.Win.ElTabelle.Position(intCol, i)
                        Exit For
                    End If

                Next

            End If

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region

#Region " シートレイアウト設定:編集用 "

    ''' <summary>
    ''' シートフォーマット設定：編集用
    ''' </summary>
    ''' <returns>True：OK, False：NG</returns>
    Private Function P_fncSheetFormat(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean

        Try

            '列数を設定
            eshSheet.MaxColumns = 7
            '行数を設定
            eshSheet.MaxRows = 0
            eshSheet.Font = New Drawing.Font("ＭＳ ゴシック", 9)
            eshSheet.ForeColor = Color.Black
            eshSheet.DisabledForeColor = Color.Black
            eshSheet.AutoSort = False
            eshSheet.HighlightEditText = True

            '各行のインジケータを非表示
            eshSheet.RowHeaders.Visible = False
            eshSheet.ColumnHeaders.AllowResize = True
            eshSheet.RowHeaders.HighLight = True
            eshSheet.EditType = 2
            eshSheet.HighlightColor = System.Drawing.Color.White
            eshSheet.AutoExtendLastColumn = True

            'タイトル行の設定
            eshSheet.ColumnHeaders.Font = New Drawing.Font("ＭＳ ゴシック", 9)
            eshSheet.ColumnHeaders.Item(POS_DATE, 0).Value = "日付"
            eshSheet.ColumnHeaders.Item(POS_WORK_START, 0).Value = "勤務開始"
            eshSheet.ColumnHeaders.Item(POS_WORK_END, 0).Value = "勤務終了"
            eshSheet.ColumnHeaders.Item(POS_MEMO, 0).Value = "備考"

            'リサイズ
            eshSheet.Columns(POS_DATE).Width = 66
            eshSheet.Columns(POS_WORK_START).Width = 60
            eshSheet.Columns(POS_WORK_END).Width = 60

            eshSheet.ColumnHeaders.Item(POS_NORMAL, 0).Value = "予休出"
            ' The three status columns share one merged header.
            eshSheet.ColumnHeaders.Merge(New GrapeCity.Win.ElTabelle.Range(POS_NORMAL _
                                                       , 0 _
                                                       , POS_HOLIDAY_WORK _
                                                       , 0))

            ' Each status column gets its own clone because the template editor is disposed when
            ' this Using block ends.
            Using imgEd As New GrapeCity.Win.ElTabelle.Editors.ImageEditor

                imgEd.DisplayMode = CType(1, GrapeCity.Win.ElTabelle.Editors.ImageDisplayMode) '拡大
                imgEd.MaintainScale = True

                For i As Integer = POS_NORMAL To POS_HOLIDAY_WORK
                    eshSheet.Columns(i).Editor = CType(imgEd.Clone, GrapeCity.Win.ElTabelle.Editors.GridEditor)
                    eshSheet.Columns(i).Width = 16
                Next

            End Using

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region

#Region " シートレイアウト設定:表示用 "

    ''' <summary>
    ''' シートフォーマット設定：表示用
    ''' </summary>
    ''' <returns>True：OK, False：NG</returns>
    Private Function P_fncSheetFormatView(ByRef eshSheet As TORVAVIK.Win.Controls.SheetEx) As Boolean

        Try

            Dim i As Integer
            Dim j As Integer

            '列数を設定
            eshSheet.MaxColumns = 1 + (24 * 2)
            '行数を設定
            eshSheet.MaxRows = 0
            eshSheet.Font = New Drawing.Font("ＭＳ ゴシック", 9)
            eshSheet.ForeColor = Color.Black
            eshSheet.DisabledForeColor = Color.Black
            eshSheet.AutoSort = False
            eshSheet.HighlightEditText = False
            eshSheet.KeepHighlighted = False

            eshSheet.RowHeaders.Visible = True
            eshSheet.RowHeaders.AllowResize = False
            eshSheet.RowHeaders.HighLight = True

            eshSheet.EditType = 2
            eshSheet.HighlightColor = System.Drawing.Color.White

            '１列目の幅のみ調節可能にする
            eshSheet.ColumnHeaders.GetColumn(0).AllowResize = True

            For i = 1 To eshSheet.MaxColumns - 1
                eshSheet.ColumnHeaders.GetColumn(i).AllowResize = False
            Next

            'タイトル行の設定
            eshSheet.ColumnHeaders.Font = New Drawing.Font("ＭＳ ゴシック", 9)
            eshSheet.ColumnHeaders.Item(0, 0).Value = "内容"

            'リサイズ
            eshSheet.Columns(0).Width = 130

            j = 0
            ' Each pair of slot columns shares one header labelled with the hour. Columns 1–2 show
            ' "00" and columns 47–48 show "23".
            For i = 1 To eshSheet.MaxColumns - 1 Step 2
                eshSheet.ColumnHeaders.Merge(New GrapeCity.Win.ElTabelle.Range(i _
                                                        , 0 _
                                                        , i + 1 _
                                                        , 0))
                eshSheet.ColumnHeaders.Item(i, 0).Value = String.Format("{0:00}", j)
                j += 1
            Next

            For i = 1 To eshSheet.MaxColumns - 1
                eshSheet.Columns(i).Width = 18
            Next

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region

#End Region

End Class
