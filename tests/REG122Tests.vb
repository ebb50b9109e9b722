Imports QuaneNo
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors

Public Class REG122Tests
    Implements IDisposable

    Private P_frm As frmREG122
    ''' <summary>
    ''' March 1, so the month list has 31 rows and the day marks below fall on days 0, 7 and 14.
    ''' </summary>
    Private ReadOnly P_dtFirst As Date = New Date(Date.Today.Year, 3, 1)

    Public Sub New()
        TestDb.Open()
        Ui.Reset()
        TestDb.AddUsersAndShifts()
        ' Work kinds 1 and 2 are live and 9 is deleted, so only the first two appear in the combo.
        TestDb.Exec("INSERT INTO BMT063 (WORK_KIND_CD, DEL_FLG, WORK_KIND_NM, DISP_COLOR, DISP_FCOLOR, FUNC_ID) VALUES ('1', 0, '会議', 65280, 0, 0), ('2', 0, '休暇', 255, 0, 1), ('9', 1, '廃止', 0, 0, 0)")
        ' Days 0 and 14 become ordinary days and day 7 gets KIND_ID 2, the kind the calendar gives
        ' Sundays, whatever weekdays these dates fall on this year.
        TestDb.Exec("UPDATE BMT012 SET KIND_ID = 0 WHERE HOLIDAY IN (@p0, @p1)", P_dtFirst, P_dtFirst.AddDays(14))
        TestDb.Exec("UPDATE BMT012 SET KIND_ID = 2 WHERE HOLIDAY = @p0", P_dtFirst.AddDays(7))
        ' A night shift on the last day of February runs into March 1, next to March 1's day shift
        ' A; both belong to user 999.
        TestDb.Exec("INSERT INTO BDT121 (WORK_DT, USER_CD, WORK_SHIFT1, WORK_START1, WORK_END1) VALUES (@p0, '999', 'N', '22:00', '06:00'), (@p1, '999', 'A', '09:00', '18:00')",
                    P_dtFirst.AddDays(-1), P_dtFirst)
        ' The form opens here for every test, showing March 1.
        G_stcScInfo.datDate = P_dtFirst
        P_frm = New frmREG122
        Ui.Show(P_frm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Replies.Enqueue(DialogResult.Yes)
        ' The constructor always sets P_frm; the queued Yes accepts any unsaved-changes question.
        If Not P_frm.IsDisposed Then P_frm.Close()
    End Sub

    ''' <summary>
    ''' Running Validating makes the form read the typed value, as it would when focus leaves the
    ''' box.
    ''' </summary>
    Private Sub P_subEnter(ByVal objBox As TORVAVIK.Win.Controls.DateEx, ByVal strText As String)
        objBox.Text = strText
        Ui.Leave(objBox)
    End Sub

    ''' <summary>Fills the entry: work kind, contents from the list and times.</summary>
    Private Sub P_subEntry(ByVal strKind As String, ByVal strContents As String, ByVal strStart As String, ByVal strEnd As String)
        ' Selects the work kind by its displayed text.
        P_frm.icoWorkKind.SetSelectedIndex(strKind, GrapeCity.Win.Input.TargetMember.Text)
        P_frm.icoContents.Text = strContents
        P_subEnter(P_frm.idaPlanStartTime, strStart)
        P_subEnter(P_frm.idaPlanEndTime, strEnd)
    End Sub

    ''' <summary>
    ''' Returns the first column of user 999's plan for that day, or Nothing when there is none (see
    ''' TestDb.Scalar).
    ''' </summary>
    Private Function Plan(ByVal strColumns As String, ByVal dtDay As Date) As Object
        Return TestDb.Scalar("SELECT " & strColumns & " FROM BDT122 WHERE PLAN_DT = @p0 AND USER_CD = '999'", dtDay)
    End Function

    <Fact>
    Public Sub Load_ShowsTheMonthListTheDaysTimeLineAndANewEntry()
        ' One row for each day of March.
        Assert.Equal(Date.DaysInMonth(P_dtFirst.Year, 3), P_frm.eshList.MaxRows)
        Assert.Equal("日付", P_frm.eshList.ColumnHeaders(0, 0).Value)
        ' Row 0 is March 1, whose shift A starts at 09:00.
        Assert.Equal("09:00", P_frm.eshList(4, 0).Text)
        Assert.Equal(0, P_frm.eshList.ActivePosition.Row)
        ' Row 7 is day 7, marked KIND_ID 2 in the constructor, and its date cell takes that kind's
        ' colour.
        Assert.Equal(ColorTranslator.FromWin32(13421823).ToArgb, P_frm.eshList(0, 7).BackColor.ToArgb)
        Assert.Equal(P_dtFirst.ToString("yyyy/MM/dd"), P_frm.lblInfo.Text)
        Assert.Equal("勤務時間", P_frm.eshView(0, 0).Text)
        ' The deleted kind 9 is left out.
        Assert.Equal({"会議", "休暇"}, P_frm.icoWorkKind.Items.Cast(Of ComboItem).Select(Function(i) i.Text))
        ' This test does not insert this content; it comes with the copied database.
        Assert.Contains("打合せ", P_frm.icoContents.Items.Cast(Of Object).Select(Function(i) i.ToString))
        ' A new entry starts at the day's shift start.
        Assert.Equal("09:00", P_frm.idaPlanStartTime.Text)
        ' Delete stays hidden until an existing plan is chosen.
        Assert.False(P_frm.btnDel.Visible)
    End Sub

    <Fact>
    Public Sub TimeLine_GetPosDrawsANightShiftFromMidnightAndEndsBeforeAHalfHourBoundary()
        ' Column 0 holds labels, and each later column is a half hour counted from midnight. The
        ' night shift covers 00:00 to 06:00, which is columns 1 to 12, so column 13 stays clear.
        ' Shift A covers 09:00 to 18:00, which is columns 19 to 36 (the last one is 17:30 to
        ' 18:00), so column 37 stays clear.
        Assert.Equal(Color.Blue.ToArgb, P_frm.eshView(1, 0).BackColor.ToArgb)
        Assert.Equal(Color.Blue.ToArgb, P_frm.eshView(12, 0).BackColor.ToArgb)
        Assert.NotEqual(Color.Blue.ToArgb, P_frm.eshView(13, 0).BackColor.ToArgb)
        Assert.Equal(Color.Blue.ToArgb, P_frm.eshView(19, 0).BackColor.ToArgb)
        Assert.Equal(Color.Blue.ToArgb, P_frm.eshView(36, 0).BackColor.ToArgb)
        Assert.NotEqual(Color.Blue.ToArgb, P_frm.eshView(37, 0).BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub Register_SavesThePlanWithTheNextNumberAndShowsItsIconAndBar()
        ' An existing plan numbered 4 makes the new plan number 5.
        TestDb.Exec("INSERT INTO BDT122 (PLAN_DT, USER_CD, DETAIL_NO, WORK_KIND_CD, PLAN_START, PLAN_END, CONTENTS, HOLIDAY_ID) VALUES (@p0, '999', 4, '1', @p1, @p1, '既存', 0)", P_dtFirst, P_dtFirst.AddHours(7))
        ' An end earlier than the start is saved on the next day: 22:00 on March 1 to 01:30 on
        ' March 2.
        P_subEntry("休暇", "外出", "22:00", "01:30")
        ' The holiday radio saves HOLIDAY_ID 1.
        P_frm.radHoliday.Checked = True
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnReg.PerformClick()

        Assert.Equal({"登録します。よろしいですか？", "登録しました。"}, Ui.Messages)
        Assert.Equal("2|外出|1", TestDb.Scalar("SELECT WORK_KIND_CD || '|' || CONTENTS || '|' || HOLIDAY_ID FROM BDT122 WHERE DETAIL_NO = 5"))
        Assert.Equal(P_dtFirst.ToString("yyyy/MM/dd") & " 22:00:00", TestDb.Scalar("SELECT PLAN_START FROM BDT122 WHERE DETAIL_NO = 5"))
        Assert.Equal(P_dtFirst.AddDays(1).ToString("yyyy/MM/dd") & " 01:30:00", TestDb.Scalar("SELECT PLAN_END FROM BDT122 WHERE DETAIL_NO = 5"))
        ' Once the day has a plan, row 0 gets an image editor in column 2, and the plan's contents
        ' label a time-line row.
        Assert.IsType(Of ImageEditor)(P_frm.eshList(2, 0).Editor)
        Assert.Equal("外出", P_frm.eshView(0, 2).Text)
        ' The detail number returns to 0 after saving, so the next Register makes a new plan.
        Assert.Equal(0L, G_stcScInfo.lngDetailNo)
    End Sub

    <Fact>
    Public Sub Register_EmptyTimesSaveTheWholeDay()
        ' Empty times save the whole day, from midnight to 23:59; midnight is stored as the bare
        ' date.
        P_subEntry("会議", "会議", "", "")
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnReg.PerformClick()
        Assert.Equal(P_dtFirst.ToString("yyyy/MM/dd") & "|" & P_dtFirst.ToString("yyyy/MM/dd") & " 23:59:00", Plan("PLAN_START || '|' || PLAN_END", P_dtFirst))
    End Sub

    <Fact>
    Public Sub ClickingThePlanBar_ShowsItAndRegisterRewritesItAndDeleteRemovesIt()
        P_subEntry("会議", "会議", "10:00", "11:00")
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnReg.PerformClick()
        ' Column 21 is 10:00 to 10:30 on plan row 1; clicking it loads plan 1 and shows Delete.
        Ui.ClickCell(P_frm.eshView, 21, 1)
        Assert.True(P_frm.btnDel.Visible)
        Assert.Equal(1L, G_stcScInfo.lngDetailNo)
        Assert.Equal("10:00", P_frm.idaPlanStartTime.Text)

        ' Registering a loaded plan rewrites it under the same number instead of adding a new one.
        P_subEnter(P_frm.idaPlanEndTime, "12:00")
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnReg.PerformClick()
        Assert.Equal("1|" & P_dtFirst.ToString("yyyy/MM/dd") & " 12:00:00", Plan("DETAIL_NO || '|' || PLAN_END", P_dtFirst))
        Assert.Equal(1L, CLng(TestDb.Scalar("SELECT COUNT(*) FROM BDT122")))

        ' The plan is loaded again before it is deleted.
        Ui.ClickCell(P_frm.eshView, 21, 1)
        Ui.Messages.Clear()
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnDel.PerformClick()
        Assert.Equal({"削除します。よろしいですか？", "削除しました。"}, Ui.Messages)
        Assert.Equal(0L, CLng(TestDb.Scalar("SELECT COUNT(*) FROM BDT122")))
    End Sub

    <Fact>
    Public Sub WeeklyRepeat_SavesEachWeekToTheEndAndSkipsHolidaysUnlessIncluded()
        P_subEntry("会議", "会議", "10:00", "11:00")
        ' Turning on the period entry fills its start with the shown day.
        P_frm.chkReplace.Checked = True
        Assert.Equal(P_dtFirst, P_frm.idaPlanDtFrom.Value.Date)
        P_subEnter(P_frm.idaPlanDtTo, P_dtFirst.AddDays(14).ToString("yyyy/MM/dd"))
        P_frm.chkWeek.Checked = True
        ' With holidays excluded, day 7 (KIND_ID 2) is skipped, which leaves day 0 and day 14.
        P_frm.chkInHoliday.Checked = False
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnReg.PerformClick()
        Assert.Equal({"会議", Nothing, "会議"}, {Plan("CONTENTS", P_dtFirst), Plan("CONTENTS", P_dtFirst.AddDays(7)), Plan("CONTENTS", P_dtFirst.AddDays(14))})
        ' One plan outside day 0, plus the one on day 0, makes two.
        Assert.Equal(2L, CLng(TestDb.Scalar("SELECT COUNT(*) FROM BDT122 WHERE PLAN_DT <> @p0", P_dtFirst)) + 1)

        P_subEntry("会議", "会議", "10:00", "11:00")
        P_frm.chkReplace.Checked = True
        ' chkInHoliday is not set this time, and the test expects day 7 to be saved.
        P_subEnter(P_frm.idaPlanDtTo, P_dtFirst.AddDays(7).ToString("yyyy/MM/dd"))
        P_frm.chkWeek.Checked = True
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnReg.PerformClick()
        Assert.Equal("会議", Plan("CONTENTS", P_dtFirst.AddDays(7)))
    End Sub

    <Fact>
    Public Sub Register_RefusesAMissingWorkKindContentsOrPeriodEnd()
        ' Checks run in order (kind, contents, then period end); each click stops at the first gap
        ' and saves nothing.
        P_frm.icoContents.Text = "会議"
        P_frm.btnReg.PerformClick()
        P_frm.icoWorkKind.SelectedIndex = 0
        P_frm.icoContents.Text = ""
        P_frm.btnReg.PerformClick()
        P_frm.icoContents.Text = "会議"
        P_frm.chkReplace.Checked = True
        P_frm.btnReg.PerformClick()
        Assert.Equal({"予定種別を入力してください。", "内容を入力してください。", "期間を入力してください。"}, Ui.Messages)
        Assert.Equal(0L, CLng(TestDb.Scalar("SELECT COUNT(*) FROM BDT122")))
    End Sub

    <Fact>
    Public Sub ContentsButtonAndRadios_SwitchTheEntryAndTheirLabels()
        ' Switches the contents entry to the free-text box.
        P_frm.btnContents.PerformClick()
        Assert.False(P_frm.icoContents.Visible)
        P_subEntry("会議", "", "10:00", "11:00")
        P_frm.iedContents.Text = "自由入力"
        ' Holiday work swaps the labels and saves HOLIDAY_ID 3.
        P_frm.radHolidayWork.Checked = True
        Assert.True(P_frm.lblHolidayWork.Visible)
        Assert.False(P_frm.lblNormal.Visible)
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnReg.PerformClick()
        Assert.Equal("自由入力|3", Plan("CONTENTS || '|' || HOLIDAY_ID", P_dtFirst))
    End Sub

    <Fact>
    Public Sub MonthsDaysAndUsers_MoveTheListAndAskWhenUnsaved()
        ' April has 30 days, and the shared date moves forward one month.
        P_frm.btnForwardMonth.PerformClick()
        Assert.Equal(30, P_frm.eshList.MaxRows)
        Assert.Equal(P_dtFirst.AddMonths(1), G_stcScInfo.datDate)
        P_frm.btnRevMonth.PerformClick()
        ' Clicking row 14 chooses March 15.
        Ui.ClickCell(P_frm.eshList, 0, 14)
        Assert.Equal(P_dtFirst.AddDays(14).ToString("yyyy/MM/dd"), P_frm.lblInfo.Text)

        ' A pending edit makes the next change of day ask first; answering No stays on March 15
        ' and keeps the edit.
        P_frm.icoWorkKind.SelectedIndex = 1
        Ui.Replies.Enqueue(DialogResult.No)
        Ui.ClickCell(P_frm.eshList, 0, 13)
        Assert.Equal({"保存されていません。よろしいですか？"}, Ui.Messages)
        Assert.Equal(P_dtFirst.AddDays(14).ToString("yyyy/MM/dd"), P_frm.lblInfo.Text)
        Assert.Equal("休暇", P_frm.icoWorkKind.Text)
        Ui.Replies.Enqueue(DialogResult.No)
        ' Back also asks, and No keeps the form open; Pump runs any pending window messages before
        ' the checks.
        P_frm.btnBack.PerformClick()
        Ui.Pump()
        Assert.Equal(2, Ui.Messages.Count)
        Assert.False(P_frm.IsDisposed)

        ' The queued Yes answers the unsaved-changes question that the still-pending edit may
        ' raise.
        Ui.Replies.Enqueue(DialogResult.Yes)
        Ui.PickCode = "001"
        P_frm.btnUserCd.PerformClick()
        ' User 001 has no shift on March 1, so the start cell is empty.
        Assert.Equal("山田", P_frm.lblUserNm.Text)
        Assert.Equal("", P_frm.eshList(4, 0).Text)
    End Sub

End Class
