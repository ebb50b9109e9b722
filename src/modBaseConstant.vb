''' <summary>
''' Gathers the shared enums and constants that the rest of the program reads by name; because this
''' is a Module, each Public member can be used without qualifying it by the module name. The enums
''' fix numeric codes for code widths, system type, edit modes, master screen numbers, rounding
''' kinds and schedule views. Some of them skip numbers (TAX_ROUND uses 1, 3 and 5; MASTER_NO jumps
''' from 2 to 11), so casting an arbitrary integer such as 2 to TAX_ROUND gives a value with no
''' named member. Many message texts begin with a particle, so they read as a sentence only after a
''' field name, and E0001 ends with a line break and a label awaiting detail text.
''' </summary>
Module modBaseConstant
#Region "定数列挙"
    ''' <summary>
    ''' No underlying type is given, so it is Integer. Each value is a width counted in bytes rather
    ''' than characters, so a code containing multibyte characters can reach the limit with fewer
    ''' characters than the number shown. SECTION_CD and USER_CD both equal 3, and WORK_KIND_CD and
    ''' WORK_SHIFT both equal 1, so turning a value back into a name with ToString cannot tell the
    ''' members of either pair apart.
    ''' </summary>
    Public Enum CODE_DIGIT
        ''' <summary>会社コードのバイト桁数</summary>
        COMPANY_CD = 10
        ''' <summary>コードのバイト桁数</summary>
        KIND_CD = 20
        ''' <summary>部門コードのバイト桁数</summary>
        SECTION_CD = 3
        ''' <summary>ユーザーコードのバイト桁数</summary>
        USER_CD = 3
        ''' <summary>グループコードのバイト桁数</summary>
        GROUP_CD = 2
        ''' <summary>勤務形態コードのバイト桁数</summary>
        WORK_KIND_CD = 1
        ''' <summary>勤務シフト(体制)コードのバイト桁数</summary>
        WORK_SHIFT = 1
    End Enum

    ''' <summary>システムタイプ</summary>
    Public Enum ISJCAL_TYPE As Byte
        ''' <summary>０：体験版</summary>
        Trial = 0
        ''' <summary>１：通常版</summary>
        Normal = 1
    End Enum

    ''' <summary>登録モード(1:登録 2:更新 3:削除 4:参照 5:完全削除)</summary>
    Public Enum MASTER_MODE As Byte
        ''' <summary>1:登録モード</summary>
        INSERT = 1
        ''' <summary>2:更新モード</summary>
        UPDATE = 2
        ''' <summary>3:削除モード</summary>
        DELETE = 3
        ''' <summary>4:参照(照会)モード</summary>
        REFERENCE = 4
        ''' <summary>5:完全削除モード</summary>
        KILL = 5
    End Enum

    ''' <summary>マスタ関連画面No</summary>
    Public Enum MASTER_NO As Integer
        ''' <summary>1:ユーザーマスター</summary>
        USER = 1
        ''' <summary>2:部門マスター</summary>
        SECTION = 2
        ''' <summary>11:会社マスター</summary>
        COMPANY = 11
        ''' <summary>15:Key管理マスター</summary>
        CODE = 15
        ''' <summary>61:グループマスター</summary>
        GROUP = 61
        ''' <summary>62:勤務体制マスター</summary>
        WORK_SHIFT = 62
        ''' <summary>63:勤務形態マスター</summary>
        WORK_KIND = 63
    End Enum

    ''' <summary>税関係 端数処理区分</summary>
    Public Enum TAX_ROUND As Byte
        ''' <summary>1:切捨て</summary>
        FLOOR = 1
        ''' <summary>3:切上げ</summary>
        CEIL = 3
        ''' <summary>5:四捨五入</summary>
        ROUND = 5
    End Enum

    ''' <summary>0:月 1:週 2:日</summary>
    Public Enum SCHEDULE_TYPE As Integer
        ''' <summary>0:月</summary>
        MONTH = 0
        ''' <summary>1:週</summary>
        WEEK = 1
        ''' <summary>2:日</summary>
        DAY = 2
    End Enum
#End Region

#Region "定数"
    ''' <summary>データベースの暗号化パスワード</summary>
    Public Const F_DB_PASSWORD As String = "<DB_PASSWORD>"
    ''' <summary>データベースのファイル名</summary>
    Public Const F_DB_DATASOURCE As String = "QuaneNo.dat"

    ''' <summary>共通 でエラーが発生しました。\r\n内容：</summary>
    Public Const G_MSG_CD_E0001 As String = "でエラーが発生しました。" + vbNewLine + "内容："
    ''' <summary>共通 登録しました。</summary>
    Public Const G_MSG_CD_I0001 As String = "登録しました。"
    ''' <summary>共通 該当データが存在しません。</summary>
    Public Const G_MSG_CD_I0002 As String = "該当データが存在しません。"
    ''' <summary>共通 修正しました。</summary>
    Public Const G_MSG_CD_I0003 As String = "修正しました。"
    ''' <summary>共通 削除しました。</summary>
    Public Const G_MSG_CD_I0004 As String = "削除しました。"
    ''' <summary>共通 実行しました。</summary>
    Public Const G_MSG_CD_I0007 As String = "実行しました。"

    ''' <summary>共通 登録します。よろしいですか？</summary>
    Public Const G_MSG_CD_Q0001 As String = "登録します。よろしいですか？"
    ''' <summary>共通 修正します。よろしいですか？</summary>
    Public Const G_MSG_CD_Q0002 As String = "修正します。よろしいですか？"
    ''' <summary>共通 削除します。よろしいですか？</summary>
    Public Const G_MSG_CD_Q0003 As String = "削除します。よろしいですか？"
    ''' <summary>共通 保存されていません。よろしいですか？</summary>
    Public Const G_MSG_CD_Q0007 As String = "保存されていません。よろしいですか？"
    ''' <summary>共通 クリアします。よろしいですか？</summary>
    Public Const G_MSG_CD_Q0009 As String = "クリアします。よろしいですか？"
    ''' <summary>共通 単価が変更されています。置き換えますか？</summary>
    Public Const G_MSG_CD_Q0011 As String = "単価が変更されています。置き換えますか？"

    ''' <summary>共通 すべてのウィンドウを終了し、再度ログインが必要です。よろしいですか？</summary>
    Public Const G_MSG_CD_Q1001 As String = "すべてのウィンドウを終了し、再度ログインが必要です。よろしいですか？"
    ''' <summary>共通 現在使用中のデータベースは上書きされ、元に戻すことはできません。よろしいですか？</summary>
    Public Const G_MSG_CD_Q1002 As String = "現在使用中のデータベースは上書きされ、元に戻すことはできません。よろしいですか？"

    ''' <summary>共通 を入力してください。</summary>
    Public Const G_MSG_CD_W0001 As String = "を入力してください。"
    ''' <summary>共通 が誤っています。</summary>
    Public Const G_MSG_CD_W0002 As String = "が誤っています。"
    ''' <summary>共通 既に登録されています。</summary>
    Public Const G_MSG_CD_W0003 As String = "既に登録されています。"
    ''' <summary>共通 を選択してください。</summary>
    Public Const G_MSG_CD_W0004 As String = "を選択してください。"
    ''' <summary>共通 入力してください。</summary>
    Public Const G_MSG_CD_W0005 As String = "入力してください。"
    ''' <summary>共通 日付が正しくありません。</summary>
    Public Const G_MSG_CD_W0006 As String = "日付が正しくありません。"
    ''' <summary>共通 存在しません。</summary>
    Public Const G_MSG_CD_W0008 As String = "存在しません。"
    ''' <summary>共通 件を超えています。再度絞込み条件を追加してください。</summary>
    Public Const G_MSG_CD_W0009 As String = "件を超えています。再度絞込み条件を追加してください。"
    ''' <summary>共通 登録できません。</summary>
    Public Const G_MSG_CD_W0010 As String = "登録できません。"
    ''' <summary>共通 修正できません。</summary>
    Public Const G_MSG_CD_W0011 As String = "修正できません。"
    ''' <summary>共通 削除できません。</summary>
    Public Const G_MSG_CD_W0012 As String = "削除できません。"
    ''' <summary>共通 表示できません。</summary>
    Public Const G_MSG_CD_W0016 As String = "表示できません。"

    ''' <summary>共通 パスワードを登録してください。</summary>
    Public Const G_MSG_CD_W1001 As String = "パスワードを登録してください。"
    ''' <summary>共通 ファイルが正しくありません。確認後、再度実行してください。</summary>
    Public Const G_MSG_CD_W1002 As String = "ファイルが正しくありません。確認後、再度実行してください。"

    ''' <summary>
    ''' The value is three characters long, which matches the USER_CD width of 3, so it fits
    ''' anywhere a user code of that width is stored or compared.
    ''' </summary>
    Public Const G_ADMIN_USER_CD As String = "999" 'マスタ初期表示ユーザーコード

    ''' <summary>
    ''' A single asterisk held as a shared constant so that every comparison against it uses one
    ''' definition; at one character it is no longer than the smallest CODE_DIGIT width of 1, so it
    ''' fits in any of those code fields.
    ''' </summary>
    Public Const G_PKEY_NODATA As String = "*"

    ''' <summary>検索条件無指定でマスタを起動した際のデータ件数上限</summary>
    Public Const G_SEARCH_MAX_CNT As Integer = 5000

    ''' <summary>Keyテーブルのシステムタイプのキー名</summary>
    Public Const G_ISJCAL_TYPE As String = "ISJCAL_TYPE"
    ''' <summary>Keyテーブルのシステムプロパティのキー名</summary>
    Public Const G_SYSTEM_PROPERTY As String = "SYSTEM_PROPERTY"
    ''' <summary>Keyテーブルのシステムカラーのキー名</summary>
    Public Const G_SYSTEM_COLOR As String = "SYSTEM_COLOR"
    ''' <summary>Keyテーブルのファイル出力先パスのキー名</summary>
    Public Const G_SYSTEM_FILE_OUT_PATH As String = "SYSTEM_FILE_OUT_PATH"

    ''' <summary>ExcelへデータをExportする時の１度の出力行数</summary>
    Public Const G_DEF_MAX_ROW As Integer = 50
#End Region

End Module
