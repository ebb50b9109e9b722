''' <summary>
''' コード選択：マスタのコードと名称の一覧から1件を選ぶ。
''' </summary>
Public Class frmLST000

    ''' <summary>選択結果</summary>
    Public Structure Lst000_Return
        ''' <summary>True:選択した False:閉じた</summary>
        Public blnReturn As Boolean
        Public strCode As String
        Public strName As String
    End Structure

    ''' <summary>
    ''' Each F_fncShow call resets this, btnOk_Click fills it, and it is returned after the dialog
    ''' closes.
    ''' </summary>
    Private P_stcReturn As Lst000_Return

    ''' <summary>
    ''' 一覧を表示し、選ばれたコードと名称を返す。
    ''' </summary>
    ''' <param name="intMasterNo">マスタNo（MASTER_NO）</param>
    Public Function F_fncShow(ByVal intMasterNo As Integer, ByVal strCode As String, ByVal strName As String,
                              ByVal strCondition As String, ByVal blnMulti As Boolean) As Lst000_Return
        ' Starting from a fresh value means that closing without a choice returns blnReturn False
        ' with Nothing as code and name.
        P_stcReturn = New Lst000_Return
        Select Case intMasterNo
            Case MASTER_NO.USER : Me.Text = "担当者選択"
            Case MASTER_NO.SECTION : Me.Text = "部門選択"
            Case MASTER_NO.GROUP : Me.Text = "ワークグループ選択"
        End Select
        lstList.Items.Clear()
        ' The master SQL must return CODE and NAME columns. ORDER BY 1 sorts on the first column,
        ' and each row becomes a code subitem followed by a name subitem.
        Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(G_fncMasterSql(intMasterNo) & " ORDER BY 1")
            Do While dbReader.Read
                lstList.Items.Add(New ListViewItem(New String() {dbReader("CODE").ToString, dbReader("NAME").ToString}))
            Loop
        End Using
        ' Blocks until one of the close handlers runs.
        Me.ShowDialog()
        Return P_stcReturn
    End Function

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click, lstList.DoubleClick
        ' With nothing selected the dialog stays open. Otherwise only the first selected row is
        ' returned.
        If lstList.SelectedItems.Count = 0 Then Exit Sub
        P_stcReturn.blnReturn = True
        P_stcReturn.strCode = lstList.SelectedItems(0).SubItems(0).Text
        P_stcReturn.strName = lstList.SelectedItems(0).SubItems(1).Text
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closes without touching the result, so blnReturn stays False.
        Me.Close()
    End Sub

End Class
