Imports QuaneNo

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartupTests

    <Fact>
    Public Sub CreateCalendar_AddsEachDayOnceWithWeekdayKindsAndKeepsExistingDays()
        TestDb.Open()
        Dim intYear As Integer = Date.Today.Year
        TestDb.Exec("DELETE FROM BMT012")
        ' A day that already exists, with its own kind and memo.
        TestDb.Exec("INSERT INTO BMT012 (HOLIDAY, KIND_ID, MEMO) VALUES (@p0, 4, 'keep')", New Date(intYear, 1, 5))

        ' Running twice lets the count below show that no day is added again.
        G_fncCreateCalendar()
        G_fncCreateCalendar()

        ' The calendar should cover January 1 of last year through December 31 of next year, with
        ' one row per day, the kept day included.
        Dim intDays As Integer = CInt((New Date(intYear + 2, 1, 1) - New Date(intYear - 1, 1, 1)).TotalDays)
        Assert.Equal(CLng(intDays), CLng(TestDb.Scalar("SELECT COUNT(*) FROM BMT012")))
        Dim dtSaturday As Date = New Date(intYear, 3, 1)
        ' Finds the first Saturday of March; with the next two days it checks Saturday 1, Sunday 2
        ' and Monday 0.
        Do While dtSaturday.DayOfWeek <> DayOfWeek.Saturday
            dtSaturday = dtSaturday.AddDays(1)
        Loop
        Assert.Equal(1L, CLng(TestDb.Scalar("SELECT KIND_ID FROM BMT012 WHERE HOLIDAY = @p0", dtSaturday)))
        Assert.Equal(2L, CLng(TestDb.Scalar("SELECT KIND_ID FROM BMT012 WHERE HOLIDAY = @p0", dtSaturday.AddDays(1))))
        Assert.Equal(0L, CLng(TestDb.Scalar("SELECT KIND_ID FROM BMT012 WHERE HOLIDAY = @p0", dtSaturday.AddDays(2))))
        ' The existing day keeps both its memo and its kind.
        Assert.Equal("keep", TestDb.Scalar("SELECT MEMO FROM BMT012 WHERE HOLIDAY = @p0", New Date(intYear, 1, 5)))
        Assert.Equal(4L, CLng(TestDb.Scalar("SELECT KIND_ID FROM BMT012 WHERE HOLIDAY = @p0", New Date(intYear, 1, 5))))
    End Sub

    <Fact>
    Public Sub Login_ReadsTheUserNameAndTheSystemType()
        TestDb.Open()
        Assert.Equal("管理者", G_stcUserInfo.strUserNm)
        ' With no ISJCAL_TYPE key the type is Trial; after a fresh login, key value 1 gives
        ' Normal.
        Assert.Equal(CByte(ISJCAL_TYPE.Trial), G_stcUserInfo.bytISJcalType)

        TestDb.Exec("INSERT INTO BMT015 (KEY_CD, KEY_VALUE) VALUES ('ISJCAL_TYPE', '1')")
        G_stcUserInfo.Clear()
        G_fncLogin(G_ADMIN_USER_CD)
        Assert.Equal(CByte(ISJCAL_TYPE.Normal), G_stcUserInfo.bytISJcalType)
    End Sub

End Class
