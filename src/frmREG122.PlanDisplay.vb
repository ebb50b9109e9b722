' Shows one user's work plan for a single date in two places: a timeline sheet of half-hour
' columns and an edit group for one plan entry. P_fncDispView fills the sheet in two passes. The
' first pass draws the attendance work periods from BDT121. The second draws the plan details from
' BDT122. Both passes turn each start/end pair into a column span through P_fncGetPos and store a
' PlanInfo in the Tag of the span's first cell. P_fncDispPlan loads the edit group from an
' attendance pattern or an existing detail row, and it clears P_blnChangeFlg, which
' TextChanged_ValueChanged sets when edits happen.
Imports System.Text
Imports TORVAVIK.Common
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Win.Controls
Imports GrapeCity.Win.ElTabelle

Partial Public Class frmREG122
    Inherits frmBase

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents spcContents As System.Windows.Forms.SplitContainer
    Friend WithEvents grpPlan As System.Windows.Forms.GroupBox
    Friend WithEvents lblHolidayWork As LabelEx
    Friend WithEvents lblHoliday As LabelEx
    Friend WithEvents lblNormal As LabelEx
    Friend WithEvents radNormal As RadioButtonEx
    Friend WithEvents idaPlanDt As DateEx
    ''' <summary>
    ''' eshView is the sheet that P_fncViewSheetResize positions under lblInfo and sizes to the
    ''' splitter's first panel.
    ''' </summary>
    Friend WithEvents eshView As SheetEx
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents iedWeek As EditEx

#Region "メソッド定義 (Private)"

    ''' <summary>
    ''' 計画情報をフォーム上に表示します.
    ''' </summary>
    ''' <param name="stcPlanInfo">計画情報クラス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncDispPlan(ByVal stcPlanInfo As PlanInfo) As Boolean

        Try
            '自分グループクリア//
            Call G_fncClearControl(grpPlan)

            '作業予定日//
            idaPlanDt.Value = stcPlanInfo.dtPlanDt

            ' A new entry (blnExists False) takes its default times from the user's attendance row
            ' for the date, not from a plan detail.
            If stcPlanInfo.blnExists = False Then

                'BASE勤務パターンを取得する場合は下記SQLを使用//
                Dim strSQL As StringBuilder
                ' If the attendance row has no second period, WORK_END2 falls back to WORK_END1,
                ' so the end time is always the last end recorded for the day.
                strSQL = New StringBuilder
                strSQL.Append(vbCrLf).Append("SELECT")
                strSQL.Append(vbCrLf).Append("     BDT121.WORK_START1")
                strSQL.Append(vbCrLf).Append("    ,IIF( BDT121.WORK_END2 IS NOT NULL, BDT121.WORK_END2, BDT121.WORK_END1 ) AS WORK_END2")
                strSQL.Append(vbCrLf).Append("FROM BDT121")
                strSQL.Append(vbCrLf).Append("WHERE WORK_DT   = ").Append(UtilDate.ToSql(stcPlanInfo.dtPlanDt.Date, SqlDateMember.Date))
                strSQL.Append(vbCrLf).Append("  AND USER_CD   = ").Append(UtilString.ToSql(stcPlanInfo.strUserCd, SqlStringMember.Normal))

                Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSQL.ToString)
                    ' With no rows, Read below returns False, so these defaults stay in place;
                    ' with a row, Read overwrites them.
                    If dbReader.HasRows = False Then
                        '明細が存在しない場合//
                        idaPlanStartTime.Value = P_START_TIME
                        idaPlanEndTime.Value = P_END_TIME
                    End If

                    '明細が存在した場合//
                    If dbReader.Read Then
                        ' These values are passed as the reader's string form, so a null column
                        ' arrives as an empty string.
                        idaPlanStartTime.Value = dbReader("WORK_START1").ToString
                        idaPlanEndTime.Value = dbReader("WORK_END2").ToString
                    End If
                End Using

                '平日を選択//
                radNormal.Checked = True
            End If

            ' An existing entry is found by date, user and detail number together, so at most the
            ' matching detail row is loaded.
            If stcPlanInfo.blnExists = True Then

                '明細が存在した場合//
                Dim strDtlSql As New StringBuilder
                strDtlSql.Append(vbCrLf).Append("SELECT")
                strDtlSql.Append(vbCrLf).Append("     BDT122.HOLIDAY_ID")
                strDtlSql.Append(vbCrLf).Append("    ,BDT122.WORK_KIND_CD")
                strDtlSql.Append(vbCrLf).Append("    ,BDT122.PLAN_START")
                strDtlSql.Append(vbCrLf).Append("    ,BDT122.PLAN_END")
                strDtlSql.Append(vbCrLf).Append("    ,BDT122.CONTENTS")
                strDtlSql.Append(vbCrLf).Append("    ,BDT122.SUPPLEMENT")
                strDtlSql.Append(vbCrLf).Append("    ,BDT122.DETAIL_NO")
                strDtlSql.Append(vbCrLf).Append("FROM BDT122")
                strDtlSql.Append(vbCrLf).Append("WHERE BDT122.PLAN_DT   = ").Append(UtilDate.ToSql(stcPlanInfo.dtPlanDt.Date, SqlDateMember.Date))
                strDtlSql.Append(vbCrLf).Append("  AND BDT122.USER_CD   = ").Append(UtilString.ToSql(stcPlanInfo.strUserCd, SqlStringMember.Normal))
                strDtlSql.Append(vbCrLf).Append("  AND BDT122.DETAIL_NO = ").Append(stcPlanInfo.lngDetailNo)

                Using dbDtlReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strDtlSql.ToString)
                    If dbDtlReader.Read Then
                        ' HOLIDAY_ID picks one of three radio buttons; for example, 2 checks
                        ' radHoliday and 4 checks radHolidayWork, and a null or any other value
                        ' falls to radNormal.
                        Select Case UtilNumber.ToInt(dbDtlReader("HOLIDAY_ID").ToString)
                            Case 1, 2
                                '休暇、休日を選択//
                                radHoliday.Checked = True

                            Case 3, 4
                                '休出、人事付与休出を選択//
                                radHolidayWork.Checked = True

                            Case Else
                                '平日を選択//
                                radNormal.Checked = True

                        End Select

                        ' The work kind is chosen by matching the stored code against the combo
                        ' items' values, not their display text.
                        icoWorkKind.SetSelectedIndex(dbDtlReader("WORK_KIND_CD").ToString, GrapeCity.Win.Input.TargetMember.Value)
                        idaPlanStartTime.Value = UtilDate.ToDate(dbDtlReader("PLAN_START"))
                        idaPlanEndTime.Value = UtilDate.ToDate(dbDtlReader("PLAN_END"))
                        iedContents.Text = dbDtlReader("CONTENTS").ToString
                        ' CONTENTS is written to both the free-text editor and the combo, so
                        ' whichever of the two is in use shows the saved text.
                        icoContents.Text = dbDtlReader("CONTENTS").ToString
                        iedSupplement.Text = dbDtlReader("SUPPLEMENT").ToString
                    End If
                End Using
            End If

            ' The radio buttons are re-enabled on every load, whether the entry is new or
            ' existing.
            radNormal.Enabled = True
            radHoliday.Enabled = True
            radHolidayWork.Enabled = True

            '各項目の入力制御//
            Call G_fncSetInputManConfig(idaPlanStartTime, 0)
            Call G_fncSetInputManConfig(idaPlanEndTime, 0)
            Call G_fncSetInputManConfig(icoWorkKind, 1)
            Call G_fncSetInputManConfig(icoContents, 1)
            Call G_fncSetInputManConfig(iedContents, 1)
            Call G_fncSetInputManConfig(iedSupplement, 0)

            btnReg.Enabled = True
            ' The plan date gets input mode 2 for an existing entry and 1 for a new one, and the
            ' delete button shows only when there is a stored row to delete.
            If stcPlanInfo.blnExists = True Then
                '明細が存在した場合//
                '作業予定日//
                Call G_fncSetInputManConfig(idaPlanDt, 2)

                '自分グループ//
                btnDel.Visible = True
            Else
                '作業予定日//
                Call G_fncSetInputManConfig(idaPlanDt, 1)

                '自分グループ//
                btnDel.Visible = False
            End If
            '休暇名称ラベル表示制御//
            lblNormal.Visible = radNormal.Checked
            ' Each label mirrors its radio button, so exactly the label for the selected day type
            ' is visible.
            lblHoliday.Visible = radHoliday.Checked
            lblHolidayWork.Visible = radHolidayWork.Checked

            ' Loading values above can raise change events that set this flag, so it is cleared
            ' last, and a freshly loaded entry counts as unchanged.
            P_blnChangeFlg = False              '画面変更フラグをリセット

        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace, and the caller handles the
            ' error.
            Throw

        End Try

    End Function

    ''' <summary>
    ''' 計画情報シートをフォーム上に表示します.
    ''' </summary>
    ''' <param name="eshSheet">出力先シート</param>
    ''' <param name="stcPrmPlanInfo">計画情報クラス</param>
    ''' <returns>設定件数</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function P_fncDispView(ByRef eshSheet As SheetEx, _
                                   ByVal stcPrmPlanInfo As PlanInfo) As Integer

        ' The return value counts only plan detail rows drawn in the second pass, not attendance
        ' rows.
        P_fncDispView = 0
        Try

            ' Rows, headers and frozen columns are reset before drawing, so repeated calls rebuild
            ' the sheet from nothing.
            With eshSheet
                '行数クリア//
                .MaxRows = 0
                '列ヘッダー非表示//
                .ColumnHeaders.Visible = False
                '列の固定解除//
                .FreezeColumns = 0
            End With

            Dim strSQL As StringBuilder
            strSQL = New StringBuilder

            strSQL.Append(vbCrLf).Append("SELECT")
            strSQL.Append(vbCrLf).Append("     BMT012.HOLIDAY")
            ' Each time column is joined to its day's date to form a full timestamp, and a null
            ' time stays null, so P_fncGetPos skips that period.
            strSQL.Append(vbCrLf).Append("    ,IIF( ISNULL( BDT121.WORK_START1 ), NULL, FORMAT( BMT012.HOLIDAY & ' ' & BDT121.WORK_START1, 'YYYY/MM/DD HH:MM' ) ) AS WORK_START1")
            strSQL.Append(vbCrLf).Append("    ,IIF( ISNULL( BDT121.WORK_END1   ), NULL, FORMAT( BMT012.HOLIDAY & ' ' & BDT121.WORK_END1,   'YYYY/MM/DD HH:MM' ) ) AS WORK_END1")
            strSQL.Append(vbCrLf).Append("    ,IIF( ISNULL( BDT121.WORK_START2 ), NULL, FORMAT( BMT012.HOLIDAY & ' ' & BDT121.WORK_START2, 'YYYY/MM/DD HH:MM' ) ) AS WORK_START2")
            strSQL.Append(vbCrLf).Append("    ,IIF( ISNULL( BDT121.WORK_END2   ), NULL, FORMAT( BMT012.HOLIDAY & ' ' & BDT121.WORK_END2,   'YYYY/MM/DD HH:MM' ) ) AS WORK_END2")
            strSQL.Append(vbCrLf).Append("FROM ")
            strSQL.Append(vbCrLf).Append("((")
            strSQL.Append(vbCrLf).Append("    SELECT * FROM BMT012")
            ' The window runs from the day before to the day after the plan date, so a shift that
            ' crosses midnight into or out of the plan date can still overlap it.
            strSQL.Append(vbCrLf).Append("     WHERE HOLIDAY >= ").Append(UtilDate.ToSql(stcPrmPlanInfo.dtPlanDt.AddDays(-1), SqlDateMember.Date))
            strSQL.Append(vbCrLf).Append("       AND HOLIDAY <= ").Append(UtilDate.ToSql(stcPrmPlanInfo.dtPlanDt.AddDays(1), SqlDateMember.DateMax))
            strSQL.Append(vbCrLf).Append(") AS BMT012")
            strSQL.Append(vbCrLf).Append("LEFT JOIN")
            strSQL.Append(vbCrLf).Append("(")
            strSQL.Append(vbCrLf).Append("	SELECT * FROM BDT121")
            strSQL.Append(vbCrLf).Append("	WHERE USER_CD = ").Append(UtilString.ToSql(stcPrmPlanInfo.strUserCd))
            strSQL.Append(vbCrLf).Append(") AS BDT121")
            strSQL.Append(vbCrLf).Append("ON ( BMT012.HOLIDAY = BDT121.WORK_DT ))")

            ' lngRowCount is never incremented in this loop, so every attendance period from all
            ' three days is drawn in row 0.
            Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSQL.ToString)
                Dim lngRowCount As Integer              '行カウンタ
                Dim stcBaseInfo As New PlanInfo         '基本情報設定用
                Dim stcPos As POS '表示位置設定変数


                '行カウンタの初期化//
                lngRowCount = 0
                '基本情報の初期化//
                stcBaseInfo.Clear()
                ' Every attendance span carries the same base PlanInfo, holding only date and
                ' user, with no detail number.
                stcBaseInfo.dtPlanDt = stcPrmPlanInfo.dtPlanDt
                stcBaseInfo.strUserCd = stcPrmPlanInfo.strUserCd

                While dbReader.Read

                    Dim lngDetailCount As Integer       '勤務① or ②確認用
                    ' Each day row holds up to two periods, read from the columns
                    ' WORK_START1/WORK_END1 and WORK_START2/WORK_END2.
                    For lngDetailCount = 1 To 2
                        stcPos.Clear()
                        ' intMaxColumn is the last column index, so no range runs past the sheet.
                        stcPos = P_fncGetPos(stcPrmPlanInfo.dtPlanDt.Date, dbReader("WORK_START" & lngDetailCount.ToString), dbReader("WORK_END" & lngDetailCount.ToString), eshSheet.MaxColumns - 1)

                        ' Periods that do not touch the plan date, or that have a missing time,
                        ' get blnExists False and draw nothing.
                        If stcPos.blnExists Then
                            '勤務時間表示処理//

                            If lngRowCount >= eshSheet.MaxRows Then
                                '既存の行数より大きい場合行を追加//
                                eshSheet.MaxRows += 1
                            End If

                            '左端を「勤務時間」固定表示//
                            eshSheet.Item(0, lngRowCount).Text = "勤務時間"

                            '勤務開始基準値をシートに設定//
                            eshSheet.Item(stcPos.intStart, lngRowCount).Tag = stcBaseInfo

                            ' Because all periods share row 0, an earlier merge can block this
                            ' span; the loop moves the start one column right until a merge
                            ' succeeds, then selects the merged cells.
                            For intMergeCount As Integer = stcPos.intStart To stcPos.intEnd
                                If eshSheet.Merge(New Range(intMergeCount, lngRowCount, _
                                                            stcPos.intEnd, lngRowCount)) Then
                                    '結合範囲を選択//
                                    eshSheet.CellRange = New Range(intMergeCount, lngRowCount, stcPos.intEnd, lngRowCount)
                                    Exit For
                                End If
                            Next intMergeCount
                            '表示色の設定//
                            eshSheet.CellAlignHorizontal = AlignHorizontal.Center
                            ' The alignment and colours are set right after CellRange selects the
                            ' span.
                            eshSheet.CellBackColor = System.Drawing.Color.Blue
                            eshSheet.CellForeColor = System.Drawing.Color.White
                        End If

                    Next lngDetailCount

                End While
            End Using

            '==================================================================================================

            Dim strDtlSql As StringBuilder

            strDtlSql = New StringBuilder
            strDtlSql.Append(vbCrLf).Append("SELECT")
            strDtlSql.Append(vbCrLf).Append("     BMT012.HOLIDAY")
            strDtlSql.Append(vbCrLf).Append("    ,BDT122.CONTENTS")
            strDtlSql.Append(vbCrLf).Append("    ,BDT122.PLAN_START")
            strDtlSql.Append(vbCrLf).Append("    ,BDT122.PLAN_END")
            strDtlSql.Append(vbCrLf).Append("    ,BDT122.SUPPLEMENT")
            strDtlSql.Append(vbCrLf).Append("    ,BDT122.DETAIL_NO")
            strDtlSql.Append(vbCrLf).Append("    ,BDT122.WORK_KIND_NM")
            ' When a detail has no stored colour, the fixed fallback values are used; they are
            ' later passed through ColorTranslator.FromWin32.
            strDtlSql.Append(vbCrLf).Append("    ,IIF( ISNULL( BDT122.DISP_COLOR  ), 16777215, BDT122.DISP_COLOR )     AS DISP_COLOR")
            strDtlSql.Append(vbCrLf).Append("    ,IIF( ISNULL( BDT122.DISP_FCOLOR ), 0,        BDT122.DISP_FCOLOR )    AS DISP_FCOLOR")
            strDtlSql.Append(vbCrLf).Append("FROM ")
            strDtlSql.Append(vbCrLf).Append("((")
            strDtlSql.Append(vbCrLf).Append("	SELECT * FROM BMT012")
            ' Only the plan date itself is queried here. A plan date with no BMT012 row yields no
            ' rows, and a date with no details yields one row of nulls, which P_fncGetPos rejects.
            strDtlSql.Append(vbCrLf).Append("    WHERE HOLIDAY = ").Append(UtilDate.ToSql(stcPrmPlanInfo.dtPlanDt, SqlDateMember.Date))
            strDtlSql.Append(vbCrLf).Append(") AS BMT012")
            strDtlSql.Append(vbCrLf).Append("LEFT JOIN")
            strDtlSql.Append(vbCrLf).Append("(")
            strDtlSql.Append(vbCrLf).Append("	SELECT * FROM BDT122")
            ' The inner join with BMT063 supplies WORK_KIND_NM. A detail whose work kind code has
            ' no match still appears, with a null name.
            strDtlSql.Append(vbCrLf).Append("  LEFT OUTER JOIN BMT063 ")
            strDtlSql.Append(vbCrLf).Append("  ON ( BDT122.WORK_KIND_CD = BMT063.WORK_KIND_CD ) ")
            strDtlSql.Append(vbCrLf).Append("	WHERE BDT122.USER_CD = ").Append(UtilString.ToSql(stcPrmPlanInfo.strUserCd))
            strDtlSql.Append(vbCrLf).Append(") AS BDT122")
            strDtlSql.Append(vbCrLf).Append("ON ( BMT012.HOLIDAY = BDT122.PLAN_DT ))")
            ' Sorting by start time, then detail number, stacks detail rows top to bottom in time
            ' order.
            strDtlSql.Append(vbCrLf).Append("ORDER BY BDT122.PLAN_START, BDT122.DETAIL_NO")

            Using dbDtlReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strDtlSql.ToString)
                '基本情報の初期化//
                Dim lngRowCount As Integer              '行カウンタ
                Dim dtBaseday As Date
                Dim stcPos As POS '表示位置設定変数

                ' Starting at MaxRows - 1 and incrementing before use, the first detail lands on
                ' row 1 when an attendance row exists, or on row 0 when none does (-1 + 1).
                lngRowCount = eshSheet.MaxRows - 1
                dtBaseday = stcPrmPlanInfo.dtPlanDt.Date
                Dim stcDtlInfo As New PlanInfo         '基本情報設定用
                While dbDtlReader.Read
                    stcDtlInfo.Clear()
                    stcDtlInfo.dtPlanDt = stcPrmPlanInfo.dtPlanDt
                    stcDtlInfo.strUserCd = stcPrmPlanInfo.strUserCd

                    stcPos = P_fncGetPos(stcPrmPlanInfo.dtPlanDt.Date, dbDtlReader("PLAN_START"), dbDtlReader("PLAN_END"), eshSheet.MaxColumns - 1)
                    ' Skipped details use no row number, so rows stay contiguous.
                    If stcPos.blnExists = False Then
                        Continue While
                    End If

                    lngRowCount += 1

                    If lngRowCount >= eshSheet.MaxRows Then
                        '既存の行数より大きい場合行を追加//
                        eshSheet.MaxRows += 1
                    End If

                    '左端に内容を表示//
                    eshSheet.Item(0, lngRowCount).Text = dbDtlReader("CONTENTS").ToString
                    '開始位置に補足を表示//
                    eshSheet.Item(stcPos.intStart, lngRowCount).Text = dbDtlReader("SUPPLEMENT").ToString
                    '基本情報設定
                    stcDtlInfo.blnExists = True
                    ' The detail number stored in the Tag identifies which BDT122 row a cell
                    ' refers to, together with the date and user.
                    stcDtlInfo.lngDetailNo = UtilNumber.ToLong(dbDtlReader("DETAIL_NO").ToString)
                    stcDtlInfo.dtiStartDate = UtilDate.ToDate(dbDtlReader("PLAN_START"))
                    stcDtlInfo.dtiEndDate = UtilDate.ToDate(dbDtlReader("PLAN_END"))
                    stcDtlInfo.strWorkKindNm = dbDtlReader("WORK_KIND_NM").ToString
                    stcDtlInfo.strContents = dbDtlReader("CONTENTS").ToString
                    '基本情報をシートに設定
                    eshSheet.Item(stcPos.intStart, lngRowCount).Tag = stcDtlInfo
                    'POSITION.intStartに選択情報と内容を表示
                    eshSheet.CellRange = New Range(stcPos.intStart, lngRowCount, stcPos.intEnd, lngRowCount)
                    '勤務時間を結合
                    eshSheet.Merge(New Range(stcPos.intStart, lngRowCount, stcPos.intEnd, lngRowCount))

                    eshSheet.CellAlignHorizontal = AlignHorizontal.Left
                    ' Colour columns are read as text, converted to Integer, and translated from
                    ' Win32 colour form to a .NET Color for the selected span.
                    eshSheet.CellBackColor = ColorTranslator.FromWin32(UtilNumber.ToInt(dbDtlReader("DISP_COLOR").ToString))
                    eshSheet.CellForeColor = ColorTranslator.FromWin32(UtilNumber.ToInt(dbDtlReader("DISP_FCOLOR").ToString))

                    ' Each drawn detail adds one to the function's return value.
                    P_fncDispView += 1

                End While
            End Using

            '行数は一行目以上保持//
            If eshSheet.MaxRows = 0 Then
                ' When nothing was drawn, one empty row is kept so that the header, freeze and
                ' border steps below still have a row to act on.
                eshSheet.MaxRows += 1
            End If
            '列ヘッダー表示//
            eshSheet.ColumnHeaders.Visible = True

            '行,列の固定
            eshSheet.FreezeColumns = 1

            '毎回罫線を設定する//
            eshSheet.SetBorder(New Range(0, 0, eshSheet.MaxColumns - 1, eshSheet.MaxRows - 1), New BorderLine(G_stcUserInfo.objSheetLineColor, 7), 63)

            '左端に移動//
            Dim intMorningColumn As Integer
            ' Under P_fncGetPos's mapping (hours × 2 + half-hours + 1), column 19 is the half-hour
            ' slot that starts at 09:00 on the plan date.
            intMorningColumn = 19
            '先頭にアクティブセルを設定//
            eshSheet.ActivePosition = New Position(1, 0)
            ' The active cell is moved to column 1 and then back to column 0, so the final active
            ' cell is the top-left label cell.
            eshSheet.ActivePosition = New Position(0, 0)
            ' The first visible column is then scrolled to 19, while the label column stays frozen
            ' at the left.
            eshSheet.TopLeft = New Position(intMorningColumn, 0)

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' 表示位置情報構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure POS
        ''' <summary>
        ''' blnExists is True only when P_fncGetPos has filled intStart and intEnd; callers check it
        ''' before drawing.
        ''' </summary>
        Public blnExists As Boolean
        Public intStart As Integer
        Public intEnd As Integer
        ''' <summary>
        ''' lngNum is reset by Clear, but the drawing code shown never reads it.
        ''' </summary>
        Public lngNum As Long
        ''' <summary>
        ''' Clear returns every field to its default, so a reused POS value carries nothing over
        ''' from the previous period.
        ''' </summary>
        Public Sub Clear()

            Me.blnExists = False
            Me.lngNum = 0
            Me.intEnd = 0
            Me.intStart = 0

        End Sub
    End Structure

    ''' <summary>
    ''' 開始時間と終了時間の位置（座標）を取得する
    ''' </summary>
    ''' <param name="dtBaseDay"></param>
    ''' <param name="objSDay"></param>
    ''' <param name="objEDay"></param>
    ''' <param name="intMaxColumn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncGetPos(ByVal dtBaseDay As Date, _
                                            ByVal objSDay As Object, _
                                            ByVal objEDay As Object, _
                                            ByVal intMaxColumn As Integer) As POS

        ' intNum holds the whole-hour offset doubled (two columns per hour), and intMin holds the
        ' extra half-hour (0 or 1).
        Dim intNum As Integer '度数
        Dim intMin As Integer '分
        Dim intValue As Integer

        Try
            ' P_fncGetPos is the implicit return variable; clearing it first means every early
            ' exit returns blnExists False.
            P_fncGetPos.Clear() 'まず初期化

            '空白値または日付でない場合処理を行わない//
            If UtilDate.IsDate(objSDay) = False OrElse UtilDate.IsDate(objEDay) = False Then
                ' Non-date values, such as DBNull from a null column, end processing here.
                Exit Function
            End If

            '開始・終了時間の期間を逆にした場合は逆にして処理する//
            Dim dtSDay As Date
            ' When the start is later than the end, the start is kept and the end moves to one day
            ' after the old end. For example, 22:00 to 06:00 on one date becomes 22:00 to 06:00
            ' the next day, a span across midnight.
            If UtilDate.ToDate(objSDay).CompareTo(UtilDate.ToDate(objEDay)) > 0 Then
                dtSDay = UtilDate.ToDate(objEDay)
                objEDay = dtSDay.AddDays(1)
            End If
            '開始時間と終了時間に基準日が含まれる出ない場合は、処理を行わない//
            If ((dtBaseDay.Date >= UtilDate.ToDate(objSDay).Date AndAlso dtBaseDay.Date <= UtilDate.ToDate(objEDay).Date)) = False Then
                ' A period counts when the plan date lies between its start date and end date,
                ' inclusive; other periods return an empty position.
                Exit Function
            End If

            '勤務時間開始位置を設定//
            Dim sTimeSpan As TimeSpan
            ' Offsets are measured from dtBaseDay, which callers pass as the plan date at
            ' midnight, so the plan day's 00:00 maps to column 1.
            sTimeSpan = UtilDate.ToDate(objSDay).Subtract(dtBaseDay)
            ' Fix truncates toward zero, so a start two hours before base midnight gives -4 + 0 +
            ' 1 = -3, which the correction below raises to column 1.
            intNum = Fix(sTimeSpan.TotalHours) * 2
            intMin = Fix(UtilDate.ToDate(objSDay).Minute / 30)
            ' A start of 08:45 on the plan date gives Fix(8.75) × 2 = 16, Fix(45 / 30) = 1, and 16
            ' + 1 + 1 = 18.
            intValue = intNum + intMin + 1

            'intStartの補正//
            If intValue < 1 Then intValue = 1
            ' Clamping keeps the start within the time columns 1 to intMaxColumn, because column 0
            ' holds the row label.
            If intValue > intMaxColumn Then intValue = intMaxColumn

            ' intStart falls between 1 and intMaxColumn after the two corrections above.
            P_fncGetPos.intStart = intValue

            '勤務時間終了位置を設定//
            Dim eTimeSpan As TimeSpan
            ' The end uses the same formula, so the column computed here is the slot that contains
            ' the end time.
            eTimeSpan = UtilDate.ToDate(objEDay).Subtract(dtBaseDay)
            intNum = Fix(eTimeSpan.TotalHours) * 2
            intMin = Fix(UtilDate.ToDate(objEDay).Minute / 30)
            ' An end exactly on a half-hour boundary is not part of the next slot, so it steps
            ' back one column. 17:30 gives 34 + 1 + 1 = 36, then 35, which is the 17:00 slot;
            ' 17:15 gives 35 and stays at 35.
            intValue = intNum + intMin + 1
            '勤務時間終了が00分又は30分の場合カウントダウン//
            If (UtilDate.ToDate(objEDay).Minute = 0) OrElse (UtilDate.ToDate(objEDay).Minute = 30) Then intValue -= 1

            '補正処理//
            If intValue > intMaxColumn Then intValue = intMaxColumn
            ' The end is raised to at least the start, so even an end at or before the start
            ' yields a span one column wide.
            If P_fncGetPos.intStart > intValue Then intValue = P_fncGetPos.intStart

            P_fncGetPos.intEnd = intValue
            ' blnExists is set only after both edges are computed, so an exception thrown earlier
            ' never leaves a half-filled position marked valid.
            P_fncGetPos.blnExists = True

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' 変更イベント(共通)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub TextChanged_ValueChanged(ByVal sender As Object, e As System.EventArgs)
        Try
            ' Toggling the day-type radios or the range, week and holiday-inclusion controls does
            ' not mark the form as changed; any other sender does.
            If sender.Equals(radNormal) OrElse sender.Equals(radHoliday) OrElse sender.Equals(radHolidayWork) OrElse _
               sender.Equals(chkReplace) OrElse _
               sender.Equals(idaPlanDtFrom) OrElse sender.Equals(idaPlanDtTo) OrElse sender.Equals(iedWeek) OrElse sender.Equals(chkWeek) OrElse sender.Equals(chkInHoliday) Then
                '無視するコントロール
                Exit Sub

            End If

            '画面内容に変更があったことをフラグに設定//
            P_blnChangeFlg = True

        Catch ex As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' シート可変制御
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncViewSheetResize() As Boolean
        Try
            'シートサイズ//
            lblInfo.Location = New Point(4, 4)
            ' The sheet sits 4 pixels below the label and takes the label's width. A label at
            ' (4,4) that is 20 high puts the sheet's top at 28.
            eshView.Location = New Point(4, lblInfo.Location.Y + lblInfo.Height + 4)
            eshView.Width = lblInfo.Width
            ' The height leaves room for the label and a 16-pixel margin. A 400-pixel panel with a
            ' 20-pixel label gives 364.
            eshView.Height = spcContents.Panel1.Height - lblInfo.Height - 16

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' アイコン画像をGET
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncGetImage(ByVal enmId As HOLIDAY_ID) As GrapeCity.Win.ElTabelle.Editors.ImageEditor
        ' A new editor is created on each call, so callers get separate instances.
        Dim objImg As New GrapeCity.Win.ElTabelle.Editors.ImageEditor
        Try
            objImg.DisplayMode = GrapeCity.Win.ElTabelle.Editors.ImageDisplayMode.Original
            objImg.MaintainScale = True
            ' The image comes from a form-level control named "pic0" followed by the enum's
            ' numeric value, such as "pic01" for 1. Controls.Item searches only the form's direct
            ' children, and a missing name gives Nothing, so reading Image throws.
            objImg.Image = CType(Me.Controls.Item("pic0" & enmId), Windows.Forms.PictureBox).Image

        Catch ex As Exception
            Throw

        End Try
        ' The editor returns with its image set; only the image changes with enmId, while the
        ' display mode and scaling are the same on every call.
        Return objImg
    End Function

#End Region

End Class
