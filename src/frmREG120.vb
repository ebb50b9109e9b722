''' <summary>
''' メインメニュー：各画面をMDI子フォームとして開く。
''' </summary>
Public Class frmREG120

    ''' <summary>個人予定カレンダーの表示種別</summary>
    Public Enum FORM_TYPE As Integer
        ''' <summary>個人予定（月表示）</summary>
        MONTH = 0
        ''' <summary>個人休暇カレンダー</summary>
        HOLIDAY = 1
    End Enum

    Private Sub frmREG120_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The menu window takes the application title from the assembly information.
            Me.Text = My.Application.Info.Title
        Catch ex As Exception
            ' Any failure is reported in a critical message box instead of stopping the load.
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>画面をMDI子フォームとして開く</summary>
    Private Sub P_subShowChild(ByVal frmChild As Form)
        ' Every menu handler passes a new instance, so repeated clicks open more windows instead
        ' of reactivating an existing one.
        Try
            ' The parent is set before Show so that the child opens inside this MDI frame.
            frmChild.MdiParent = Me
            frmChild.Show()
        Catch ex As Exception
            ' A failure while opening is shown as a message, and the menu stays usable.
            G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub mnuMST062_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMST062.Click
        P_subShowChild(New frmMST062)
    End Sub

    Private Sub mnuMST063_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMST063.Click
        P_subShowChild(New frmMST063)
    End Sub

    Private Sub mnuREG121_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuREG121.Click
        P_subShowChild(New frmREG121)
    End Sub

    Private Sub mnuREG122_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuREG122.Click
        P_subShowChild(New frmREG122)
    End Sub

    Private Sub mnuREF121Month_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuREF121Month.Click
        ' frmREF121 serves two menu items. FORM_TYPE.MONTH selects the monthly personal schedule.
        P_subShowChild(New frmREF121(FORM_TYPE.MONTH))
    End Sub

    Private Sub mnuREF122_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuREF122.Click
        P_subShowChild(New frmREF122)
    End Sub

    Private Sub mnuREF123_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuREF123.Click
        P_subShowChild(New frmREF123)
    End Sub

    Private Sub mnuREF121Holiday_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuREF121Holiday.Click
        ' The same form as the monthly view, opened with FORM_TYPE.HOLIDAY for the personal
        ' holiday calendar.
        P_subShowChild(New frmREF121(FORM_TYPE.HOLIDAY))
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' Closing this MDI parent also closes every open child window.
        Me.Close()
    End Sub

End Class
