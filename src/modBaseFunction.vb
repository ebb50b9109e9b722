Imports TORVAVIK.OleDb
Imports TORVAVIK.Common.Utility

''' <summary>
''' Functions shared by the screens.
''' </summary>
Module modBaseFunction

    ''' <summary>メッセージボックス表示（MsgBoxと同じ引数と戻り値）</summary>
    Public Function G_fncMsgBox(ByVal Prompt As Object, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly,
                                Optional ByVal Title As Object = Nothing) As MsgBoxResult
        Return MsgBox(Prompt, Buttons, Title)
    End Function

    ''' <summary>
    ''' カレンダー作成：前年1月1日から翌年12月31日までの無い日をBMT012に追加する。
    ''' 土曜日は1、日曜日は2、その他は0。既にある日はそのまま。
    ''' </summary>
    Public Function G_fncCreateCalendar() As Boolean
        Dim intYear As Integer = G_objDbClient.Sysdate.Year
        Dim dtDay As Date = New Date(intYear - 1, 1, 1)
        G_objDbClient.BeginTransaction()
        Try
            Do While dtDay <= New Date(intYear + 1, 12, 31)
                Dim intKindId As Integer = 0
                If dtDay.DayOfWeek = DayOfWeek.Saturday Then intKindId = 1
                If dtDay.DayOfWeek = DayOfWeek.Sunday Then intKindId = 2
                G_objDbClient.ExecuteNonQuery("INSERT INTO BMT012 (HOLIDAY, KIND_ID) SELECT @p0, @p1" &
                                              " WHERE NOT EXISTS (SELECT * FROM BMT012 WHERE HOLIDAY = @p0)", dtDay, intKindId)
                dtDay = dtDay.AddDays(1)
            Loop
            G_objDbClient.Commit()
        Catch ex As Exception
            G_objDbClient.Rollback()
            Throw
        End Try
        Return True
    End Function

    ''' <summary>
    ''' ログイン：ユーザーの名前をBMT001から、システムタイプをKeyテーブル（BMT015）から読む。
    ''' Keyテーブルに無ければ体験版。
    ''' </summary>
    Public Function G_fncLogin(ByVal strUserCd As String) As Boolean
        G_stcUserInfo.strUserCd = strUserCd
        Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(
                "SELECT USER_NM FROM BMT001 WHERE USER_CD = @p0", strUserCd)
            If dbReader.Read Then G_stcUserInfo.strUserNm = dbReader("USER_NM").ToString
        End Using
        G_stcUserInfo.bytISJcalType = ISJCAL_TYPE.Trial
        Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(
                "SELECT KEY_VALUE FROM BMT015 WHERE KEY_CD = @p0", G_ISJCAL_TYPE)
            If dbReader.Read Then G_stcUserInfo.bytISJcalType = CByte(UtilNumber.ToInt(dbReader("KEY_VALUE")))
        End Using
        Return True
    End Function

    ''' <summary>データベースコンパクト（接続を閉じた後に呼ぶ）</summary>
    Public Function G_fncCompactDatabase() As Boolean
        Using objDbClient As New OleDbClient(F_DB_DATASOURCE, "DB_PASSWORD")
            If Not objDbClient.IsConnect Then Return False
            objDbClient.ExecuteNonQuery("VACUUM")
            objDbClient.Close()
        End Using
        Return True
    End Function

End Module
