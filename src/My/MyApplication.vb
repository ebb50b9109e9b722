' Opens the shared database client at startup, clears the global user info, logs in with the admin
' user code and builds the calendar; at shutdown it closes and disposes that client, then compacts
' the database, showing any error in a message box.
Imports TORVAVIK.OleDb
Imports QuaneNo.modBaseFunction
Imports QuaneNo.modBaseVariable

Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' 基点ルールのログイン処理を行う
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, _
                                          ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) _
                                          Handles Me.Startup
            Try

                G_objDbClient = New OleDbClient(F_DB_DATASOURCE, "DB_PASSWORD")
                G_stcUserInfo.Clear()
                G_fncLogin(G_ADMIN_USER_CD)

                G_fncCreateCalendar()

            Catch ex As System.Exception
                G_fncMsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
                ' A failure after a good connection, such as in login or calendar creation, only
                ' shows its message and startup goes on; the application ends only when no
                ' connected client exists.
                If (G_objDbClient Is Nothing) OrElse G_objDbClient.IsConnect = False Then
                    G_fncMsgBox("データベース接続に失敗しました。", MsgBoxStyle.Critical, My.Application.Info.Title)
                    End
                End If
            End Try
        End Sub

        ''' <summary>
        ''' 基点ルールのシャットダウン処理を行う
        ''' </summary>
        Private Sub MyApplication_Shutdown(ByVal sender As Object, _
                                           ByVal e As EventArgs) Handles Me.Shutdown
            Try
                ' Compaction runs only after the client is closed and disposed, and is skipped if
                ' either step throws.
                G_objDbClient.Close()
                G_objDbClient.Dispose()
                ' データベースコンパクトを実行
                G_fncCompactDatabase()
            Catch ex As System.Exception
                G_fncMsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
            End Try
        End Sub

    End Class
End Namespace
