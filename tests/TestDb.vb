Imports QuaneNo
Imports TORVAVIK.OleDb

''' <summary>Each test works on its own copy of the schema's database, signed in as the program signs in.</summary>
Friend Module TestDb

    Friend Function Open() As String
        If G_objDbClient IsNot Nothing Then G_objDbClient.Dispose()
        Dim strPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "QuaneNo_" & Guid.NewGuid.ToString("N") & ".dat")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "QuaneNo.dat"), strPath)
        G_objDbClient = New OleDbClient(strPath, "DB_PASSWORD")
        G_stcUserInfo.Clear()
        G_fncLogin(G_ADMIN_USER_CD)
        G_stcScInfo.datDate = Date.Today
        G_stcScInfo.strGroupCd = String.Empty
        G_stcScInfo.lngDetailNo = 0
        Return strPath
    End Function

    Friend Sub Exec(ByVal strSql As String, ByVal ParamArray objValues() As Object)
        G_objDbClient.ExecuteNonQuery(strSql, objValues)
    End Sub

    Friend Function Scalar(ByVal strSql As String, ByVal ParamArray objValues() As Object) As Object
        Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSql, objValues)
            If dbReader.Read Then Return dbReader(0)
        End Using
        Return Nothing
    End Function

End Module
