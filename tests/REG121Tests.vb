Imports QuaneNo
Imports GrapeCity.Win.ElTabelle

Public Class REG121Tests
    Implements IDisposable

    ''' <summary>
    ''' Stays Nothing in tests that never call P_subOpen, which Dispose allows for.
    ''' </summary>
    Private P_frm As frmREG121
    ''' <summary>
    ''' December 25, so the fourteen displayed days run from this year into January of the next.
    ''' </summary>
    Private ReadOnly P_dtStart As Date = New Date(Date.Today.Year, 12, 25)

    Public Sub New()
        TestDb.Open()
        Ui.Reset()
        TestDb.AddUsersAndShifts()
        ' Gives user 002 shift B on December 26, the second displayed day; Load checks it and
        ' Register later clears it.
        TestDb.Exec("INSERT INTO BDT121 (WORK_DT, USER_CD, SECTION_CD, WORK_SHIFT1, WORK_START1, WORK_END1) VALUES (@p0, '002', '01', 'B', '13:00', '22:00')", P_dtStart.AddDays(1))
        ' The form starts its fourteen days at this date.
        G_stcScInfo.datDate = P_dtStart
    End Sub

    Private Sub P_subOpen()
        P_frm = New frmREG121
        Ui.Show(P_frm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Accepts any unsaved-changes question that closing raises, so the form really closes
        ' between tests.
        Ui.Replies.Enqueue(DialogResult.Yes)
        If P_frm IsNot Nothing AndAlso Not P_frm.IsDisposed Then P_frm.Close()
    End Sub

    ''' <summary>The first row of a user's block: 001 is the first block, 002 the second.</summary>
    Private Function Block(ByVal intUser As Integer) As Integer
        ' Rows 0 to 2 of a block hold the first shift, its start and its end, and row 3 holds the
        ' second shift; for example, user 2 starts at row 6.
        Return (intUser - 1) * 6
    End Function

    <Fact>
    Public Sub Load_ShowsFourteenDaysASixRowBlockPerUserAndTheLegend()
        P_subOpen()
        ' Two columns come before the fourteen days: the user name sits in column 1, and the first
        ' day is column 2.
        Assert.Equal(2 + 14, P_frm.eshList.MaxColumns)
        ' Four blocks: the three users AddUsersAndShifts inserts, plus one more user who is
        ' already in the opened database.
        Assert.Equal(4 * 6, P_frm.eshList.MaxRows)
        Assert.Equal(P_dtStart.ToString("MM/dd") & vbNewLine & P_dtStart.ToString("(ddd)"), P_frm.eshList.ColumnHeaders(2, 0).Value)
        Assert.Equal("山田", P_frm.eshList(1, Block(1)).Text)
        Assert.Equal("B", P_frm.eshList(3, Block(2)).Text)
        Assert.Equal("13:00", P_frm.eshList(3, Block(2) + 1).Text)
        Assert.Equal(Color.Blue.ToArgb, P_frm.eshList(3, Block(2)).BackColor.ToArgb)
        Assert.Equal("09:00-18:00", P_frm.pnlNote.Controls("A_TIME").Text)
        ' After Open the system type is Trial (see StartupTests), and under Trial the section
        ' button stays hidden.
        Assert.False(P_frm.btnSectionCd.Visible)
    End Sub

    <Fact>
    Public Sub ChoosingAShift_FillsItsTimesAndColourAndClearingEmptiesThem()
        P_subOpen()
        ' Choosing a shift fills its start and end times from the shift master row.
        Ui.TypeCell(P_frm.eshList, 2, Block(1), "A")
        Assert.Equal("09:00", P_frm.eshList(2, Block(1) + 1).Text)
        Assert.Equal("18:00", P_frm.eshList(2, Block(1) + 2).Text)
        Assert.Equal(Color.Red.ToArgb, P_frm.eshList(2, Block(1)).BackColor.ToArgb)
        ' Editing a time keeps both the shift and its colour.
        Ui.TypeCell(P_frm.eshList, 2, Block(1) + 1, "10:00")
        Assert.Equal({"10:00", "18:00"}, {P_frm.eshList(2, Block(1) + 1).Text, P_frm.eshList(2, Block(1) + 2).Text})
        Assert.Equal(Color.Red.ToArgb, P_frm.eshList(2, Block(1)).BackColor.ToArgb)

        ' Clearing the shift also empties its times and turns the cell back to white.
        Ui.TypeCell(P_frm.eshList, 2, Block(1), "")
        Assert.Equal("", P_frm.eshList(2, Block(1) + 1).Text)
        Assert.Equal(Color.White.ToArgb, P_frm.eshList(2, Block(1)).BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub Register_SavesOneRowPerUserAndDayIntoTheNextYearAndDropsClearedDays()
        P_subOpen()
        ' With no edit, the form refuses at once without asking anything.
        P_frm.btnReg.PerformClick()
        Assert.Equal({"変更箇所が無いため登録できません。"}, Ui.Messages)

        ' Day index 8 from December 25 is January 2 of next year, which the query below checks.
        Ui.TypeCell(P_frm.eshList, 2 + 8, Block(1), "A")
        Ui.TypeCell(P_frm.eshList, 2 + 8, Block(1) + 3, "B")
        ' Clearing user 002's row from the constructor makes Register delete it, so only one row
        ' is left afterwards.
        Ui.TypeCell(P_frm.eshList, 3, Block(2), "")
        Ui.Messages.Clear()
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnReg.PerformClick()

        Assert.Equal({"登録します。よろしいですか？", "登録しました。"}, Ui.Messages)
        Assert.Equal(1L, CLng(TestDb.Scalar("SELECT COUNT(*) FROM BDT121")))
        ' Shift B in the second-shift row takes its own times too, and the section code comes from
        ' user 001's section.
        Assert.Equal("A|09:00|18:00|B|13:00|22:00|01", TestDb.Scalar(
            "SELECT WORK_SHIFT1 || '|' || WORK_START1 || '|' || WORK_END1 || '|' || WORK_SHIFT2 || '|' || WORK_START2 || '|' || WORK_END2 || '|' || SECTION_CD FROM BDT121 WHERE WORK_DT = @p0 AND USER_CD = '001'",
            New Date(P_dtStart.Year + 1, 1, 2)))
        ' A fresh form reads the saved second shift back; the queued Yes answers any question that
        ' closing raises.
        Using frmAgain As New frmREG121
            Ui.Show(frmAgain)
            Assert.Equal("B", frmAgain.eshList(2 + 8, Block(1) + 3).Text)
            Ui.Replies.Enqueue(DialogResult.Yes)
        End Using
    End Sub

    <Fact>
    Public Sub EntryCheck_RefusesAnEmptyTimeAndTheSameShiftTwiceAndMovesALoneShiftTwoUp()
        P_subOpen()
        Dim strDay As String = P_dtStart.ToString("MM/dd") & P_dtStart.ToString("(ddd)")
        ' Shift A with an empty start time causes the first message on the first click.
        Ui.TypeCell(P_frm.eshList, 2, Block(1), "A")
        Ui.TypeCell(P_frm.eshList, 2, Block(1) + 1, "")
        P_frm.btnReg.PerformClick()
        Ui.TypeCell(P_frm.eshList, 2, Block(1) + 1, "09:00")
        ' The same shift in both slots causes the second message; neither click saves anything, so
        ' only the constructor's row remains.
        Ui.TypeCell(P_frm.eshList, 2, Block(1) + 3, "A")
        P_frm.btnReg.PerformClick()
        Assert.Equal({strDay & " 山田さんの勤務時間を入力してください。", strDay & " 山田さんの勤務シフトが誤っています。"}, Ui.Messages)
        Assert.Equal(1L, CLng(TestDb.Scalar("SELECT COUNT(*) FROM BDT121")))

        ' With only the second shift left, saving moves it into WORK_SHIFT1 and leaves WORK_SHIFT2
        ' null.
        Ui.TypeCell(P_frm.eshList, 2, Block(1), "")
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnReg.PerformClick()
        Assert.Equal("A", TestDb.Scalar("SELECT WORK_SHIFT1 FROM BDT121 WHERE WORK_DT = @p0 AND USER_CD = '001'", P_dtStart))
        Assert.Null(TestDb.Scalar("SELECT WORK_SHIFT2 FROM BDT121 WHERE WORK_DT = @p0 AND USER_CD = '001'", P_dtStart))
    End Sub

    <Fact>
    Public Sub DayButtons_MoveADayOrAWeekAndAskFirstWhenUnsaved()
        P_subOpen()
        ' One day forward puts December 26 in column 2, where user 002's shift B now shows.
        P_frm.btnForwardDay.PerformClick()
        Assert.Equal(P_dtStart.AddDays(1), P_frm.idaDispDay.Value.Date)
        Assert.Equal("B", P_frm.eshList(2, Block(2)).Text)
        ' Going back a week from December 26 gives December 19, which is six days before the
        ' start, and the shared date follows.
        P_frm.btnRevMonth.PerformClick()
        Assert.Equal(P_dtStart.AddDays(-6), P_frm.idaDispDay.Value.Date)
        Assert.Equal(P_dtStart.AddDays(-6), G_stcScInfo.datDate)

        Ui.TypeCell(P_frm.eshList, 2, Block(1), "A")
        ' With an edit pending, answering No leaves the date unchanged; the same holds for typing
        ' a date and leaving the box.
        Ui.Replies.Enqueue(DialogResult.No)
        P_frm.btnForwardMonth.PerformClick()
        P_frm.idaDispDay.Text = P_dtStart.AddYears(1).ToString("yyyy/MM/dd")
        Ui.Replies.Enqueue(DialogResult.No)
        Ui.Leave(P_frm.idaDispDay)
        Assert.Equal({"保存されていません。よろしいですか？", "保存されていません。よろしいですか？"}, Ui.Messages)
        Assert.Equal(P_dtStart.AddDays(-6), P_frm.idaDispDay.Value.Date)
    End Sub

    <Fact>
    Public Sub Closing_AsksOnlyWithAnEditAndNoKeepsTheFormAndTheEdit()
        P_subOpen()
        ' Without an edit, the menu button closes the form without asking.
        P_frm.btnMenu.PerformClick()
        Assert.True(P_frm.IsDisposed)

        P_subOpen()
        Ui.TypeCell(P_frm.eshList, 2, Block(1), "B")
        ' Answering No keeps the form open and the edit intact.
        Ui.Replies.Enqueue(DialogResult.No)
        P_frm.btnMenu.PerformClick()
        Assert.Equal({"保存されていません。よろしいですか？"}, Ui.Messages)
        Assert.False(P_frm.IsDisposed)
        Assert.Equal("B", P_frm.eshList(2, Block(1)).Text)
    End Sub

    <Fact>
    Public Sub SectionFilter_BehindTheNormalType_ListsOnlyThatSectionsUsers()
        ' Set before opening, since the test expects the button to be visible right after loading.
        G_stcUserInfo.bytISJcalType = ISJCAL_TYPE.Normal
        P_subOpen()
        Assert.True(P_frm.btnSectionCd.Visible)
        Ui.PickCode = "02"
        ' The picker's message lists both sections; choosing 02 leaves only user 003, which is one
        ' block of six rows.
        P_frm.btnSectionCd.PerformClick()
        Assert.Equal("部門選択:01,02", Ui.Messages.Single)
        Assert.Equal("総務部", P_frm.lblSectionNm.Text)
        Assert.Equal(6, P_frm.eshList.MaxRows)
        Assert.Equal("佐藤", P_frm.eshList(1, 0).Text)

        ' An unknown code gives the second message and blanks the section name.
        P_frm.iedSectionCd.Text = "9"
        Ui.Leave(P_frm.iedSectionCd)
        Assert.Equal("部門が存在しません。", Ui.Messages(1))
        Assert.Equal("", P_frm.lblSectionNm.Text)
    End Sub

End Class
