Imports QuaneNo
Imports TORVAVIK.OleDb

''' <summary>Each test works on its own copy of the schema's database, signed in as the program signs in.</summary>
Friend Module TestDb

    ''' <summary>
    ''' Each call disposes the previous client and copies QuaneNo.dat from the test output folder to
    ''' a new temp file, so every test starts from the same data. It then logs in as the admin user,
    ''' builds the calendar, resets the shared screen state the forms read, and returns the copy's
    ''' path.
    ''' </summary>
    Friend Function Open() As String
        If G_objDbClient IsNot Nothing Then G_objDbClient.Dispose()
        Dim strPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "QuaneNo_" & Guid.NewGuid.ToString("N") & ".dat")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "QuaneNo.dat"), strPath)
        G_objDbClient = New OleDbClient(strPath, "DB_PASSWORD")
        ' Cleared so that no user state carries into the login.
        G_stcUserInfo.Clear()
        G_fncLogin(G_ADMIN_USER_CD)
        G_fncCreateCalendar()
        ' Tests that need another start date set datDate after Open.
        G_stcScInfo.datDate = Date.Today
        G_stcScInfo.strGroupCd = String.Empty
        G_stcScInfo.lngDetailNo = 0
        Return strPath
    End Function

    ''' <summary>Users 001 and 002 in section 01, 003 in section 02, and shifts A (09:00-18:00) and B (13:00-22:00).</summary>
    Friend Sub AddUsersAndShifts()
        Exec("INSERT INTO BMT002 (SECTION_CD, SECTION_NM, DEL_FLG) VALUES ('01', '営業部', 0), ('02', '総務部', 0)")
        Exec("INSERT INTO BMT001 (USER_CD, USER_NM, SECTION_CD, DEL_FLG) VALUES ('001', '山田', '01', 0), ('002', '鈴木', '01', 0), ('003', '佐藤', '02', 0)")
        ' REG121Tests expects shift A's colour to show as red and B's as blue.
        Exec("INSERT INTO BMT062 (WORK_SHIFT, DEL_FLG, START_TIME, END_TIME, DISP_COLOR, DISP_FCOLOR, OUT_ORDER) VALUES ('A', 0, '09:00', '18:00', 255, 16777215, 0), ('B', 0, '13:00', '22:00', 16711680, 0, 0)")
    End Sub

    Friend Sub Exec(ByVal strSql As String, ByVal ParamArray objValues() As Object)
        G_objDbClient.ExecuteNonQuery(strSql, objValues)
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when there is no row or the value is
    ''' NULL, which lets tests assert Null or compare with Nothing.
    ''' </summary>
    Friend Function Scalar(ByVal strSql As String, ByVal ParamArray objValues() As Object) As Object
        Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSql, objValues)
            If dbReader.Read AndAlso Not dbReader.IsDBNull(0) Then Return dbReader(0)
        End Using
        Return Nothing
    End Function

End Module
