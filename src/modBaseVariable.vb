Imports TORVAVIK.OleDb
Imports TORVAVIK.Win

''' <summary>
''' Variables shared by the whole program: the database client, the signed-in user and the
''' screen state that the screens hand on to each other.
''' </summary>
Module modBaseVariable

    ''' <summary>ログインユーザー情報</summary>
    Public Structure UserInfo
        Public strUserCd As String
        Public strUserNm As String
        ''' <summary>システムタイプ（ISJCAL_TYPE）</summary>
        Public bytISJcalType As Byte
        ''' <summary>シートの必須入力セル背景色</summary>
        Public objSheetNeedColor As Color
        ''' <summary>シートの罫線色</summary>
        Public objSheetLineColor As Color
        ''' <summary>シートの使用不可セル背景色</summary>
        Public objSheetDisabledBackColor As Color

        ''' <summary>Signs the user out and sets the sheet colours back to their defaults.</summary>
        Public Sub Clear()
            strUserCd = String.Empty
            strUserNm = String.Empty
            bytISJcalType = ISJCAL_TYPE.Trial
            objSheetNeedColor = Color.FromArgb(255, 255, 210)
            objSheetLineColor = Color.Silver
            objSheetDisabledBackColor = Color.Gainsboro
        End Sub
    End Structure

    ''' <summary>画面間で引き継ぐ情報</summary>
    Public Structure ScreenInfo
        ''' <summary>最後に表示した日付</summary>
        Public datDate As Date
        ''' <summary>最後に指定したワークグループ</summary>
        Public strGroupCd As String
        ''' <summary>選択中の予定明細番号（0:新規）</summary>
        Public lngDetailNo As Long
        ''' <summary>予定表示用チップ</summary>
        Public objTip As RichTip
        ''' <summary>日種別の凡例の配置</summary>
        Public lblNoteLeft, lblNoteTop, lblNoteWidth, lblNoteHeight, lblNoteLineStep As Integer
        ''' <summary>休暇種別の凡例の配置</summary>
        Public eshNoteLeft, eshNoteTop, eshNoteWidth, eshNoteHeight, eshNoteLineStep As Integer
    End Structure

    ''' <summary>データベース</summary>
    Public G_objDbClient As OleDbClient
    ''' <summary>ログインユーザー</summary>
    Public G_stcUserInfo As UserInfo
    ''' <summary>画面情報</summary>
    Public G_stcScInfo As ScreenInfo = New ScreenInfo With {
        .datDate = Date.Today, .strGroupCd = String.Empty,
        .lblNoteLeft = 8, .lblNoteTop = 4, .lblNoteWidth = 20, .lblNoteHeight = 20, .lblNoteLineStep = 24,
        .eshNoteLeft = 380, .eshNoteTop = 4, .eshNoteWidth = 32, .eshNoteHeight = 20, .eshNoteLineStep = 24}

End Module
