''' <summary>
''' マスタメンテナンス画面の基底フォーム。
''' </summary>
Public Class frmBaseMaster
    Inherits frmBase

    ''' <summary>一覧の未保存の変更あり</summary>
    Protected F_UpdateFlg As Boolean
    ''' <summary>一覧の編集中（False:読込み中）</summary>
    Protected P_blnEdit As Boolean
    ''' <summary>セルに入った時のテキスト</summary>
    Protected P_strEnteredText As String

    ''' <summary>マスタのExcel出力ファイル名（画面タイトル）</summary>
    Protected Function P_fncGetMasterExcelName() As String
        ' Returns the current window title, so the name follows whatever title the derived form
        ' last set.
        Return Me.Text
    End Function

End Class
