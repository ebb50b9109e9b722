Imports QuaneNo
Imports GrapeCity.Win.ElTabelle

Public Class REF122Tests
    Implements IDisposable

    Private ReadOnly P_frm As frmREF122
    ''' <summary>
    ''' The week shown starts on this day, March 10.
    ''' </summary>
    Private ReadOnly P_dtDay As Date = New Date(Date.Today.Year, 3, 10)

    Public Sub New()
        TestDb.Open()
        Ui.Reset()
        TestDb.AddUsersAndShifts()
        TestDb.Exec("INSERT INTO BMT060 (GROUP_CD, GROUP_NM, DEL_FLG) VALUES ('01', '第一班', 0)")
        ' Both users 001 and 002 are in the group, so the group filter later shows two blocks.
        TestDb.Exec("INSERT INTO BMT061 (GROUP_CD, USER_CD) VALUES ('01', '001'), ('01', '002')")
        TestDb.Exec("INSERT INTO BMT063 (WORK_KIND_CD, DEL_FLG, WORK_KIND_NM, DISP_COLOR, DISP_FCOLOR, FUNC_ID) VALUES ('1', 0, '会議', 65280, 0, 0)")
        ' User 001 has shifts on the first day and on day + 6, the last date column.
        TestDb.Exec("INSERT INTO BDT121 (WORK_DT, USER_CD, WORK_SHIFT1, WORK_START1, WORK_END1) VALUES (@p0, '001', 'A', '09:00', '18:00'), (@p1, '001', 'B', '13:00', '22:00')", P_dtDay, P_dtDay.AddDays(6))
        ' Detail 1 starts at 13:00 and detail 2 at 10:00, so the grid shows them in time order
        ' instead.
        For Each objPlan As Object() In {New Object() {1, "13:00", "14:00", "来客"}, New Object() {2, "10:00", "11:00", "定例会議"}}
            TestDb.Exec("INSERT INTO BDT122 (PLAN_DT, USER_CD, DETAIL_NO, WORK_KIND_CD, PLAN_START, PLAN_END, CONTENTS, SUPPLEMENT, HOLIDAY_ID) VALUES (@p0, '001', @p1, '1', @p2, @p3, @p4, '会議室', 0)",
                        P_dtDay.AddDays(1), objPlan(0), P_dtDay.AddDays(1).Add(TimeSpan.Parse(CStr(objPlan(1)))), P_dtDay.AddDays(1).Add(TimeSpan.Parse(CStr(objPlan(2)))), objPlan(3))
        Next
        G_stcScInfo.datDate = P_dtDay
        P_frm = New frmREF122
        Ui.Show(P_frm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not P_frm.IsDisposed Then P_frm.Close()
    End Sub

    <Fact>
    Public Sub Load_ShowsABlockPerUserWithShiftsAndPlansForSevenDays()
        ' Date columns 1 to 7 show the date and weekday on two lines, and column 8 is hidden.
        Assert.Equal(P_dtDay.ToString("MM/dd") & vbCrLf & P_dtDay.ToString("ddd"), P_frm.eshList.ColumnHeaders(1).Value)
        Assert.Equal(P_dtDay.AddDays(6).ToString("MM/dd") & vbCrLf & P_dtDay.AddDays(6).ToString("ddd"), P_frm.eshList.ColumnHeaders(7).Value)
        Assert.True(P_frm.eshList.Columns(8).Hidden)
        Assert.Equal("山田", P_frm.eshList(0, 0).Text)
        Assert.Equal("09:00-18:00", P_frm.eshList(1, 0).Text)
        ' Row 3 already starts the next user, so the first user's block is a shift row plus one
        ' row per plan.
        Assert.Equal("10:00-11:00 定例会議", P_frm.eshList(2, 1).Text)
        Assert.Equal("13:00-14:00 来客", P_frm.eshList(2, 2).Text)
        Assert.Equal("鈴木", P_frm.eshList(0, 3).Text)
        Assert.Equal(4 * 2 + 1, P_frm.eshList.MaxRows)
        ' The column of the week's Sunday: for a Wednesday (3), (7 − 3) Mod 7 + 1 = 5, which is
        ' day + 4; for a Sunday, column 1.
        Dim intSunday As Integer = (7 - P_dtDay.DayOfWeek) Mod 7 + 1
        Assert.Equal(ColorTranslator.FromWin32(13421823).ToArgb, P_frm.eshList.ColumnHeaders(intSunday).BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub ClickingAPlan_ShowsTheTipWithTheUsersNameAndScrollingClosesIt()
        ' Clicking a name cell shows neither a tip nor a message.
        Ui.ClickCell(P_frm.eshList, 0, 0)
        Assert.Empty(Ui.Messages)
        Assert.Null(G_stcScInfo.objTip.TipText)
        Ui.ClickCell(P_frm.eshList, 2, 1)
        Assert.Equal("山田", G_stcScInfo.objTip.ToolTipTitle)
        Assert.Equal("【日時】10:00-11:00" & vbCrLf & "【種別】会議" & vbCrLf & "【内容】定例会議" & vbCrLf & "【補足】会議室", G_stcScInfo.objTip.TipText)
        ' Scrolling the grid closes the tip.
        P_frm.eshList.TopLeft = New Position(1, 2)
        Assert.Null(G_stcScInfo.objTip.TipText)
    End Sub

    <Fact>
    Public Sub DayButtons_MoveOneOrSevenDaysAndAnEmptiedDateEmptiesTheGrid()
        ' One day forward moves day + 1's plans into column 1.
        P_frm.btnForwardDay.PerformClick()
        Assert.Equal("10:00-11:00 定例会議", P_frm.eshList(1, 1).Text)
        ' The month buttons move seven days here: from day + 1 back to day − 6.
        P_frm.btnRevMonth.PerformClick()
        Assert.Equal(P_dtDay.AddDays(-6), G_stcScInfo.datDate)
        P_frm.btnForwardMonth.PerformClick()
        P_frm.btnRevDay.PerformClick()
        Assert.Equal(P_dtDay, P_frm.idaDispDay.Value.Date)

        P_frm.idaDispDay.Text = ""
        Ui.Leave(P_frm.idaDispDay)
        ' An emptied date empties the grid to zero rows.
        Assert.Equal(0, P_frm.eshList.MaxRows)
        P_frm.btnForwardDay.PerformClick()
        Assert.Equal({"日付を入力してください。"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub WorkGroup_ListsOnlyItsMembersAndAnEmptyCodeListsEveryone()
        ' The code is padded to 01, and the two members give 2 × 2 + 1 rows.
        P_frm.iedGroupCd.Text = "1"
        Ui.Leave(P_frm.iedGroupCd)
        Assert.Equal("01", P_frm.iedGroupCd.Text)
        Assert.Equal("第一班", P_frm.lblGroupNm.Text)
        Assert.Equal(2 * 2 + 1, P_frm.eshList.MaxRows)

        P_frm.iedGroupCd.Text = ""
        ' An empty group code lists every user again.
        Ui.Leave(P_frm.iedGroupCd)
        Assert.Equal(4 * 2 + 1, P_frm.eshList.MaxRows)

        Ui.PickCode = "01"
        P_frm.btnGroupCd.PerformClick()
        Assert.Equal("第一班", P_frm.lblGroupNm.Text)
        Assert.Equal("鈴木", P_frm.eshList(0, 3).Text)
    End Sub

    <Fact>
    Public Sub ExcelOutput_WritesTheWeekAndSaysWhenThereIsNothing()
        Dim strFolder As String = Ui.OutputFolder()
        P_frm.btnExcelOutput.PerformClick()
        Dim objRows As List(Of String()) = Ui.ReadXls(IO.Path.Combine(strFolder, "個人予定（週表示）.xls"))
        Assert.Equal("氏　名", objRows(0)(0))
        ' Row 2, column 2 is day + 1's first plan, matching the grid layout.
        Assert.Equal("10:00-11:00 定例会議", objRows(2)(2))

        P_frm.idaDispDay.Text = ""
        Ui.Leave(P_frm.idaDispDay)
        P_frm.btnExcelOutput.PerformClick()
        ' With no date there are no rows to write, so the output says no data exists.
        Assert.Equal("該当データが存在しません。", Ui.Messages(1))
    End Sub

End Class
