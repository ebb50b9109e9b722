Imports QuaneNo
Imports GrapeCity.Win.ElTabelle

Public Class REF123Tests
    Implements IDisposable

    Private P_frm As frmREF123
    Private ReadOnly P_dtDay As Date = New Date(Date.Today.Year, 3, 10)
    ''' <summary>
    ''' Columns 0 to 2 hold the name, start and end, and quarter-hour columns begin at column 3.
    ''' </summary>
    Private Const START_COL As Integer = 3

    Public Sub New()
        TestDb.Open()
        Ui.Reset()
        TestDb.AddUsersAndShifts()
        TestDb.Exec("INSERT INTO BMT060 (GROUP_CD, GROUP_NM, DEL_FLG) VALUES ('01', '第一班', 0)")
        TestDb.Exec("INSERT INTO BMT061 (GROUP_CD, USER_CD) VALUES ('01', '001')")
        TestDb.Exec("INSERT INTO BMT063 (WORK_KIND_CD, DEL_FLG, WORK_KIND_NM, DISP_COLOR, DISP_FCOLOR, FUNC_ID) VALUES ('1', 0, '会議', 65280, 0, 0)")
        TestDb.Exec("INSERT INTO BDT121 (WORK_DT, USER_CD, WORK_SHIFT1, WORK_START1, WORK_END1) VALUES (@p0, '001', 'A', '09:00', '18:00')", P_dtDay)
        ' The plan runs from 09:38 to 10:07, off quarter-hour marks, so the rounding of both ends
        ' can be seen.
        TestDb.Exec("INSERT INTO BDT122 (PLAN_DT, USER_CD, DETAIL_NO, WORK_KIND_CD, PLAN_START, PLAN_END, CONTENTS, SUPPLEMENT, HOLIDAY_ID) VALUES (@p0, '001', 1, '1', @p1, @p2, '定例会議', '会議室', 0)",
                    P_dtDay, P_dtDay.AddHours(9).AddMinutes(38), P_dtDay.AddHours(10).AddMinutes(7))
        G_stcScInfo.datDate = P_dtDay
    End Sub

    Private Sub P_subOpen()
        P_frm = New frmREF123
        Ui.Show(P_frm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If P_frm IsNot Nothing AndAlso Not P_frm.IsDisposed Then P_frm.Close()
    End Sub

    ''' <summary>The column of a quarter hour.</summary>
    Private Function Col(ByVal intHour As Integer, ByVal intQuarter As Integer) As Integer
        ' For example, 09:45 is 3 + 9 × 4 + 3 = 42.
        Return START_COL + intHour * 4 + intQuarter
    End Function

    Private Function IsPlan(ByVal intCol As Integer) As Boolean
        ' Plan cells take the kind's colour 65280, which is lime.
        Return P_frm.eshList(intCol, 0).BackColor.ToArgb = Color.Lime.ToArgb
    End Function

    <Fact>
    Public Sub Load_ShowsARowPerUserWithWorkingHoursAPlanBarAndTheLegend()
        P_subOpen()
        ' One row per user and 96 quarter-hour columns after the first three.
        Assert.Equal(4, P_frm.eshList.MaxRows)
        Assert.Equal(START_COL + 24 * 4, P_frm.eshList.MaxColumns)
        Assert.Equal("09", P_frm.eshList.ColumnHeaders(Col(9, 0)).Value)
        Assert.Equal("山田", P_frm.eshList(0, 0).Text)
        ' Working hours 09:00 to 18:00 fill the quarters from 09:00 through 17:45 in the legend
        ' colour, and the 18:00 quarter is left out.
        Assert.Equal(P_frm.lblWorkTimeColor.BackColor.ToArgb, P_frm.eshList(Col(9, 0), 0).BackColor.ToArgb)
        Assert.Equal(P_frm.lblWorkTimeColor.BackColor.ToArgb, P_frm.eshList(Col(17, 3), 0).BackColor.ToArgb)
        Assert.NotEqual(P_frm.lblWorkTimeColor.BackColor.ToArgb, P_frm.eshList(Col(18, 0), 0).BackColor.ToArgb)
        ' The contents appear in the plan's first shaded column.
        Assert.Equal("定例会議", P_frm.eshList(Col(9, 3), 0).Text)
        Assert.Contains(P_frm.pnlNote.Controls.Cast(Of Control), Function(c) c.Text = "会議")
    End Sub

    <Fact>
    Public Sub TimeCol_RoundsByTheSettingOfSat001Code2()
        P_subOpen()
        ' With no SAT001 row, only the 09:45 quarter is shaded: the start rounds up to 09:45 and
        ' the end down to 10:00.
        Assert.False(IsPlan(Col(9, 2)))
        Assert.True(IsPlan(Col(9, 3)))
        Assert.False(IsPlan(Col(10, 0)))
        P_frm.Close()

        ' With 1 and 2, the start rounds down to 09:30 and the end up to 10:15, shading 09:30
        ' through 10:00.
        TestDb.Exec("INSERT INTO SAT001 (KIND_CD, CODE, VALUE1, VALUE2) VALUES ('frmREF123', '2', '1', '2')")
        P_subOpen()
        Assert.True(IsPlan(Col(9, 2)))
        Assert.True(IsPlan(Col(10, 0)))
        Assert.False(IsPlan(Col(10, 1)))
        P_frm.Close()

        ' With 2 and 2, both ends round up, shading 09:45 and 10:00.
        TestDb.Exec("UPDATE SAT001 SET VALUE1 = '2', VALUE2 = '2' WHERE KIND_CD = 'frmREF123'")
        P_subOpen()
        Assert.False(IsPlan(Col(9, 2)))
        Assert.True(IsPlan(Col(9, 3)))
        Assert.True(IsPlan(Col(10, 0)))
    End Sub

    <Fact>
    Public Sub ClickingAPlan_ShowsItsTipAndScrollingClosesIt()
        P_subOpen()
        Ui.ClickCell(P_frm.eshList, Col(9, 3), 0)
        Assert.Equal("山田", G_stcScInfo.objTip.ToolTipTitle)
        ' The tip shows the plan's exact times, not the rounded ones.
        Assert.Equal("【日時】09:38-10:07" & vbCrLf & "【種別】会議" & vbCrLf & "【内容】定例会議" & vbCrLf & "【補足】会議室", G_stcScInfo.objTip.TipText)
        ' A horizontal scroll also closes the tip.
        P_frm.eshList.TopLeft = New Position(Col(12, 0), 0)
        Assert.Null(G_stcScInfo.objTip.TipText)
    End Sub

    <Fact>
    Public Sub DayButtons_MoveOneOrSevenDaysTodayAndAnEmptiedDate()
        P_subOpen()
        P_frm.btnForwardDay.PerformClick()
        Assert.Equal("", P_frm.eshList(Col(9, 3), 0).Text)
        P_frm.btnRevDay.PerformClick()
        Assert.Equal("定例会議", P_frm.eshList(Col(9, 3), 0).Text)
        ' The month buttons move seven days on this screen.
        P_frm.btnForwardMonth.PerformClick()
        Assert.Equal(P_dtDay.AddDays(7), G_stcScInfo.datDate)
        P_frm.btnRevMonth.PerformClick()
        Assert.Equal(P_dtDay, G_stcScInfo.datDate)
        P_frm.btnToday.PerformClick()
        Assert.Equal(Date.Today, P_frm.idaDispDay.Value.Date)

        P_frm.idaDispDay.Text = ""
        Ui.Leave(P_frm.idaDispDay)
        ' An emptied date empties the grid, and the buttons then ask for a date.
        Assert.Equal(0, P_frm.eshList.MaxRows)
        P_frm.btnForwardDay.PerformClick()
        Assert.Equal({"日付を入力してください。"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub WorkGroup_ListsOnlyItsMembers()
        P_subOpen()
        P_frm.iedGroupCd.Text = "1"
        Ui.Leave(P_frm.iedGroupCd)
        Assert.Equal("第一班", P_frm.lblGroupNm.Text)
        ' Group 01 has only user 001, and an empty code brings back all four rows.
        Assert.Equal(1, P_frm.eshList.MaxRows)
        P_frm.iedGroupCd.Text = ""
        Ui.Leave(P_frm.iedGroupCd)
        Assert.Equal(4, P_frm.eshList.MaxRows)
    End Sub

    <Fact>
    Public Sub ExcelOutput_WritesTheDayAndSaysWhenThereIsNothing()
        P_subOpen()
        Dim strFolder As String = Ui.OutputFolder()
        P_frm.btnExcelOutput.PerformClick()
        Dim objRows As List(Of String()) = Ui.ReadXls(IO.Path.Combine(strFolder, "個人予定（日表示）.xls"))
        Assert.Equal({"山田", "09:00", "18:00"}, objRows(1).Take(3))
        ' Sheet columns line up with grid columns, so Col works for the file too.
        Assert.Equal("定例会議", objRows(1)(Col(9, 3)))

        P_frm.idaDispDay.Text = ""
        Ui.Leave(P_frm.idaDispDay)
        P_frm.btnExcelOutput.PerformClick()
        Assert.Equal("該当データが存在しません。", Ui.Messages(1))
    End Sub

End Class
