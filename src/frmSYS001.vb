Imports System
Imports TORVAVIK.Common
Imports TORVAVIK.Win
Imports TORVAVIK.Win.Controls

Public NotInheritable Class frmSYS001
    ''' <summary>
    ''' Form_Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmSYS001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '製品バージョン設定
            lblVersion.Text = String.Format(lblVersion.Text, _
                                My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
            '著作権設定
            lblCopyright.Text = My.Application.Info.Copyright
        Catch ex As Exception
            ' Any failure is shown in a critical message box titled with the product name and is
            ' not rethrown.
            G_fncMsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)
        End Try
    End Sub

End Class
