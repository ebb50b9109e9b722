Imports QuaneNo
Imports GrapeCity.Win.ElTabelle
Imports TORVAVIK.Win.Controls

Public Class REF121Tests
    Implements IDisposable

    Private P_frm As frmREF121
    ''' <summary>
    ''' All test data is placed by day offsets from the first of March of the current year. Because
    ''' its weekday varies by year, the tests work out column positions from DayOfWeek.
    ''' </summary>
    Private ReadOnly P_dtMonth As Date = New Date(Date.Today.Year, 3, 1)

    Public Sub New()
        TestDb.Open()
        Ui.Reset()
        TestDb.AddUsersAndShifts()
        TestDb.Exec("INSERT INTO BMT060 (GROUP_CD, GROUP_NM, DEL_FLG) VALUES ('01', '第一班', 0)")
        TestDb.Exec("INSERT INTO BMT061 (GROUP_CD, USER_CD) VALUES ('01', '001')")
        TestDb.Exec("INSERT INTO BMT063 (WORK_KIND_CD, DEL_FLG, WORK_KIND_NM, DISP_COLOR, DISP_FCOLOR, FUNC_ID) VALUES ('1', 0, '会議', 65280, 0, 0), ('2', 0, '休暇', 255, 0, 1)")
        ' On day 10, user 999 has two shifts, A and B, which the day cell shows on two lines.
        TestDb.Exec("INSERT INTO BDT121 (WORK_DT, USER_CD, WORK_SHIFT1, WORK_START1, WORK_END1, WORK_SHIFT2, WORK_START2, WORK_END2) VALUES (@p0, '999', 'A', '09:00', '18:00', 'B', '19:00', '22:00')", P_dtMonth.AddDays(9))
        ' Detail 1 starts at 10:00 and detail 2 at 08:30, so the display order checked later has
        ' to come from time, not from number.
        P_subPlan("999", 9, 1, "10:00", "11:00", "定例会議", "1", 0)
        P_subPlan("999", 9, 2, "08:30", "09:00", "朝礼", "1", 0)
        ' Two other users share leave (HOLIDAY_ID 1) on day 12, which only the holiday calendar
        ' lists.
        P_subPlan("001", 11, 1, "00:00", "23:59", "年休", "2", 1)
        P_subPlan("002", 11, 1, "00:00", "23:59", "年休", "2", 1)
        ' The form shows the month of this shared date, the 15th, so it must be set before the
        ' form opens.
        G_stcScInfo.datDate = P_dtMonth.AddDays(14)
    End Sub

    ''' <summary>
    ''' Places a plan on the given day offset. The start and end times become full date-times on
    ''' that day, and the supplement is fixed.
    ''' </summary>
    Private Sub P_subPlan(ByVal strUser As String, ByVal intDay As Integer, ByVal intNo As Integer, ByVal strStart As String, ByVal strEnd As String,
                          ByVal strContents As String, ByVal strKind As String, ByVal intHoliday As Integer)
        Dim dtDay As Date = P_dtMonth.AddDays(intDay)
        TestDb.Exec("INSERT INTO BDT122 (PLAN_DT, USER_CD, DETAIL_NO, WORK_KIND_CD, PLAN_START, PLAN_END, CONTENTS, SUPPLEMENT, HOLIDAY_ID) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, '補足', @p7)",
                    dtDay, strUser, intNo, strKind, dtDay.Add(TimeSpan.Parse(strStart)), dtDay.Add(TimeSpan.Parse(strEnd)), strContents, intHoliday)
    End Sub

    Private Sub P_subOpen(ByVal enmType As frmREG120.FORM_TYPE)
        P_frm = New frmREF121(enmType)
        Ui.Show(P_frm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' P_frm is Nothing in a test that never opened the form.
        If P_frm IsNot Nothing AndAlso Not P_frm.IsDisposed Then P_frm.Close()
    End Sub

    ''' <summary>The day sheet of a day of the shown month.</summary>
    Private Function DaySheet(ByVal dtDay As Date) As SheetEx
        ' The day sheets are numbered 1 to 42, Sunday first, over six weeks. The key is the
        ' first's weekday (Sunday 0) plus the day: if the 1st is a Wednesday (3), the 10th is
        ' eshList13.
        Dim intKey As Integer = New Date(dtDay.Year, dtDay.Month, 1).DayOfWeek + dtDay.Day
        Return CType(P_frm.Controls("eshList" & intKey.ToString("00")), SheetEx)
    End Function

    <Fact>
    Public Sub Month_ShowsEachDayInItsWeekdayColumnWithShiftsAndPlansInTimeOrder()
        P_subOpen(frmREG120.FORM_TYPE.MONTH)
        Assert.Equal("日", P_frm.Controls("lblWeek01").Text)
        Dim objDay As SheetEx = DaySheet(P_dtMonth.AddDays(9))
        ' The day cell holds the day number, two spaces and the first shift. The second shift
        ' follows on a new line after six spaces.
        Assert.Equal("10日  09:00-18:00" & vbCrLf & Space(6) & "19:00-22:00", objDay(0, 0).Text)
        Assert.Equal("08:30-09:00" & vbCrLf & "朝礼", objDay(0, 1).Text)
        Assert.Equal("10:00-11:00" & vbCrLf & "定例会議", objDay(0, 2).Text)
        ' The two-line plan text makes its row between two and three font heights tall.
        Assert.InRange(objDay.Rows(2).Height, 2 * objDay.Font.Height, 3 * objDay.Font.Height)
        ' Day 12's leave belongs to other users, so the shown user's day stays empty.
        Assert.Equal("", DaySheet(P_dtMonth.AddDays(11))(0, 1).Text)
        Assert.True(DaySheet(P_dtMonth).Enabled)
        Dim intFirst As Integer = P_dtMonth.DayOfWeek
        ' Slot 01 is a filler whenever the month does not start on a Sunday. Slot 42 stays unused
        ' because March reaches at most key 6 + 31 = 37.
        If intFirst > 0 Then Assert.False(P_frm.Controls("eshList01").Enabled)
        Assert.False(P_frm.Controls("eshList42").Enabled)
    End Sub

    <Fact>
    Public Sub ClickingAPlan_ShowsItsTipAndScrollingMovingOrLeavingClosesIt()
        P_subOpen(frmREG120.FORM_TYPE.MONTH)
        Dim objDay As SheetEx = DaySheet(P_dtMonth.AddDays(9))
        Ui.ClickCell(objDay, 0, 2)
        Assert.Equal("予定情報", G_stcScInfo.objTip.ToolTipTitle)
        Assert.Equal("【日時】10:00-11:00" & vbCrLf & "【種別】会議" & vbCrLf & "【内容】定例会議" & vbCrLf & "【補足】補足", G_stcScInfo.objTip.TipText)
        ' Scrolling the day sheet closes the tip.
        objDay.TopLeft = New Position(0, 3)
        Assert.Null(G_stcScInfo.objTip.TipText)

        Ui.ClickCell(objDay, 0, 3)
        ' Moving the form also closes it; Pump lets the move be processed first.
        P_frm.Left += 10
        Ui.Pump()
        Assert.Null(G_stcScInfo.objTip.TipText)
    End Sub

    <Fact>
    Public Sub MonthButtons_MoveAMonthAndAnEmptiedDateAsksForTheMonth()
        P_subOpen(frmREG120.FORM_TYPE.MONTH)
        ' Going back lands on the first of February rather than the 15th. February's day 10 has no
        ' plans.
        P_frm.btnRevMonth.PerformClick()
        Assert.Equal(P_dtMonth.AddMonths(-1), G_stcScInfo.datDate)
        Assert.Equal("", DaySheet(P_dtMonth.AddMonths(-1).AddDays(9))(0, 1).Text)
        P_frm.btnForwardMonth.PerformClick()
        Assert.Equal("08:30-09:00" & vbCrLf & "朝礼", DaySheet(P_dtMonth.AddDays(9))(0, 1).Text)

        ' Once the date is emptied, the month buttons refuse to move and ask for the month.
        P_frm.idaDispDay.Text = ""
        Ui.Leave(P_frm.idaDispDay)
        P_frm.btnForwardMonth.PerformClick()
        Assert.Equal({"年月を入力してください。"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub ADayScrolledDown_ShowsItsFirstRowAgainAfterTheMonthIsShownAgain()
        ' Adds plans at 15:00, 17:00 and 19:00 (9 + 2 × intNo), giving day 10 enough rows to
        ' scroll.
        For intNo As Integer = 3 To 5
            P_subPlan("999", 9, intNo, (9 + 2 * intNo).ToString & ":00", (10 + 2 * intNo).ToString & ":00", "打合せ" & intNo, "1", 0)
        Next
        Using frmMain As New frmREG120
            Ui.Show(frmMain)
            frmMain.mnuREF121Month.PerformClick()
            P_frm = CType(frmMain.MdiChildren.Single, frmREF121)
            ' The day is scrolled down and then the month is changed away and back.
            DaySheet(P_dtMonth.AddDays(9)).TopLeft = New Position(0, 3)
            P_frm.btnForwardMonth.PerformClick()
            P_frm.btnRevMonth.PerformClick()
            Dim objDay As SheetEx = DaySheet(P_dtMonth.AddDays(9))
            ' Row 0 is frozen: row 1, the day's first plan, is the top row.
            Assert.Equal(1, objDay.TopLeft.Row)
            ' The sheet's scroll bar is back at its minimum too, not only TopLeft.
            Dim objBar As VScrollBar = objDay.Controls.OfType(Of VScrollBar).Single
            Assert.Equal(objBar.Minimum, objBar.Value)
        End Using
    End Sub

    <Fact>
    Public Sub RedisplayAndActivation_ReadThePlansAgain()
        P_subOpen(frmREG120.FORM_TYPE.MONTH)
        P_subPlan("999", 3, 1, "13:00", "14:00", "来客", "1", 0)
        P_frm.btnDisplay.PerformClick()
        Assert.Equal("13:00-14:00" & vbCrLf & "来客", DaySheet(P_dtMonth.AddDays(3))(0, 1).Text)

        P_subPlan("999", 4, 1, "15:00", "16:00", "外出", "1", 0)
        ' OnActivated is protected and activation needs focus, so reflection raises it directly.
        ' The plan added after opening appears, so activation rereads the plans.
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(P_frm, {EventArgs.Empty})
        Assert.Equal("15:00-16:00" & vbCrLf & "外出", DaySheet(P_dtMonth.AddDays(4))(0, 1).Text)
    End Sub

    <Fact>
    Public Sub ExcelOutput_WritesTheMonthByWeekAndAsksForTheUserFirst()
        P_subOpen(frmREG120.FORM_TYPE.MONTH)
        Dim strFolder As String = Ui.OutputFolder()
        P_frm.btnExcelOutput.PerformClick()
        ' The file is named after the form's title.
        Dim strPath As String = IO.Path.Combine(strFolder, P_frm.Text & ".xls")
        Assert.Equal(strPath & "に出力しました。", Ui.Messages.Single)
        Dim objRows As List(Of String()) = Ui.ReadXls(strPath)
        Assert.Equal({"日", "月", "火", "水", "木", "金", "土"}, objRows(0))
        Dim intCol As Integer = P_dtMonth.DayOfWeek
        ' Day 1, which has no shift, sits in its weekday column within the first three rows.
        Assert.Contains(objRows.Take(3), Function(r) r(intCol) = "01日  ")
        ' The row with day 10's header text is found first. The line below it in the same weekday
        ' column holds that day's earliest plan.
        Dim objDay10 As String() = objRows.First(Function(r) r.Contains("10日  09:00-18:00" & vbCrLf & Space(6) & "19:00-22:00"))
        Dim intRow As Integer = objRows.IndexOf(objDay10)
        Assert.Equal("08:30-09:00" & vbCrLf & "朝礼", objRows(intRow + 1)(P_dtMonth.AddDays(9).DayOfWeek))

        ' With the user code emptied the output is refused, and its message follows the first
        ' output's message.
        P_frm.iedUserCd.Text = ""
        P_frm.btnExcelOutput.PerformClick()
        Assert.Equal("担当者を入力してください。", Ui.Messages(1))
    End Sub

    <Fact>
    Public Sub Holiday_ShowsEveryUsersLeaveWithTheirNamesAndAGroupNarrowsIt()
        P_subOpen(frmREG120.FORM_TYPE.HOLIDAY)
        Assert.Equal("個人休暇カレンダー", P_frm.Text)
        Assert.Contains(P_frm.pnlNote.Controls.Cast(Of Control), Function(c) c.Text = "休暇")
        Dim objNote As Control() = P_frm.pnlNote.Controls.Cast(Of Control).ToArray
        ' No two legend labels overlap.
        Assert.DoesNotContain(objNote, Function(a) objNote.Any(Function(b) b IsNot a AndAlso a.Bounds.IntersectsWith(b.Bounds)))
        Dim objDay As SheetEx = DaySheet(P_dtMonth.AddDays(11))
        ' In the holiday calendar each line shows a user's name instead of the plan contents, and
        ' every user's leave is listed.
        Assert.Equal("00:00-23:59" & vbCrLf & "山田", objDay(0, 1).Text)
        Assert.Equal("00:00-23:59" & vbCrLf & "鈴木", objDay(0, 2).Text)
        ' Leave cells use the Win32 colour 10551295, not the 255 stored for the leave kind.
        Assert.Equal(ColorTranslator.FromWin32(10551295).ToArgb, objDay(0, 1).BackColor.ToArgb)
        ' Day 10's meetings are not leave, so they are not shown.
        Assert.Equal("", DaySheet(P_dtMonth.AddDays(9))(0, 1).Text)

        ' Group 01 holds only user 001, so leaving its code drops the second user's line.
        P_frm.iedGroupCd.Text = "01"
        Ui.Leave(P_frm.iedGroupCd)
        Assert.Equal("", objDay(0, 2).Text)
        Assert.Equal("00:00-23:59" & vbCrLf & "山田", objDay(0, 1).Text)
    End Sub

    <Fact>
    Public Sub Pickers_BehindTheNormalType_ShowAnotherUsersOrGroupsPlans()
        P_subOpen(frmREG120.FORM_TYPE.MONTH)
        ' The user picker stays hidden until bytISJcalType is Normal.
        Assert.False(P_frm.btnUserCd.Visible)
        P_frm.Close()

        G_stcUserInfo.bytISJcalType = ISJCAL_TYPE.Normal
        P_subOpen(frmREG120.FORM_TYPE.MONTH)
        Assert.True(P_frm.btnUserCd.Visible)
        ' Picking user 001 shows that user's leave with its contents, because this is the month
        ' view.
        Ui.PickCode = "001"
        P_frm.btnUserCd.PerformClick()
        Assert.Equal("山田", P_frm.lblUserNm.Text)
        Assert.Equal("00:00-23:59" & vbCrLf & "年休", DaySheet(P_dtMonth.AddDays(11))(0, 1).Text)

        ' The typed 2 is padded to 002 when the field is left, and the name is looked up.
        P_frm.iedUserCd.Text = "2"
        Ui.Leave(P_frm.iedUserCd)
        Assert.Equal("002", P_frm.iedUserCd.Text)
        Assert.Equal("鈴木", P_frm.lblUserNm.Text)
        P_frm.Close()

        P_subOpen(frmREG120.FORM_TYPE.HOLIDAY)
        Assert.True(P_frm.btnGroupCd.Visible)
        Ui.PickCode = "01"
        P_frm.btnGroupCd.PerformClick()
        Assert.Equal("第一班", P_frm.lblGroupNm.Text)
        Assert.Equal("", DaySheet(P_dtMonth.AddDays(11))(0, 2).Text)
    End Sub

End Class
