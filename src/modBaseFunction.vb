Imports TORVAVIK.OleDb
Imports TORVAVIK.Common.Utility
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors

''' <summary>
''' Functions shared by the screens.
''' </summary>
Module modBaseFunction

    ''' <summary>メッセージボックス表示（MsgBoxと同じ引数と戻り値）</summary>
    Public Function G_fncMsgBox(ByVal Prompt As Object, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly,
                                Optional ByVal Title As Object = Nothing) As MsgBoxResult
        ' Every message in this module goes through this wrapper. A Title of Nothing is the same
        ' as leaving it out of MsgBox.
        Return MsgBox(Prompt, Buttons, Title)
    End Function

    ''' <summary>
    ''' カレンダー作成：前年1月1日から翌年12月31日までの無い日をBMT012に追加する。
    ''' 土曜日は1、日曜日は2、その他は0。既にある日はそのまま。
    ''' </summary>
    Public Function G_fncCreateCalendar() As Boolean
        ' The range is based on the year of G_objDbClient.Sysdate. A year Y covers Y-1 through
        ' Y+1: three whole years, or 1095 to 1097 days depending on leap years.
        Dim intYear As Integer = G_objDbClient.Sysdate.Year
        Dim dtDay As Date = New Date(intYear - 1, 1, 1)
        G_objDbClient.BeginTransaction()
        Try
            Do While dtDay <= New Date(intYear + 1, 12, 31)
                Dim intKindId As Integer = 0
                ' Saturday gives 1 and Sunday gives 2. Every other weekday keeps 0.
                If dtDay.DayOfWeek = DayOfWeek.Saturday Then intKindId = 1
                If dtDay.DayOfWeek = DayOfWeek.Sunday Then intKindId = 2
                ' NOT EXISTS lets a rerun add nothing for days already present and keeps the
                ' KIND_ID of any existing row. @p0 appears twice but is bound to the single dtDay
                ' argument.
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
        ' The code is stored before the lookup. If BMT001 has no row for it, strUserNm keeps
        ' whatever it held before and the function still returns True.
        G_stcUserInfo.strUserCd = strUserCd
        Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(
                "SELECT USER_NM FROM BMT001 WHERE USER_CD = @p0", strUserCd)
            If dbReader.Read Then G_stcUserInfo.strUserNm = dbReader("USER_NM").ToString
        End Using
        ' Trial is set first so that a missing BMT015 key leaves the trial type in place.
        G_stcUserInfo.bytISJcalType = ISJCAL_TYPE.Trial
        Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(
                "SELECT KEY_VALUE FROM BMT015 WHERE KEY_CD = @p0", G_ISJCAL_TYPE)
            ' CByte throws OverflowException when the converted KEY_VALUE is outside 0 to 255.
            If dbReader.Read Then G_stcUserInfo.bytISJcalType = CByte(UtilNumber.ToInt(dbReader("KEY_VALUE")))
        End Using
        Return True
    End Function

    ''' <summary>データベースコンパクト（接続を閉じた後に呼ぶ）</summary>
    Public Function G_fncCompactDatabase() As Boolean
        ' Opens a separate client of its own rather than using G_objDbClient.
        Using objDbClient As New OleDbClient(F_DB_DATASOURCE, "DB_PASSWORD")
            ' Returns False when this client cannot connect, so VACUUM is not attempted.
            If Not objDbClient.IsConnect Then Return False
            objDbClient.ExecuteNonQuery("VACUUM")
            objDbClient.Close()
        End Using
        Return True
    End Function

#Region "シート"

    ''' <summary>
    ''' SQLの結果をシートに表示する：1行ごとに行を追加し、1列目から順に値を入れる。
    ''' </summary>
    ''' <param name="blnAddRows">行を追加する</param>
    ''' <param name="intStartRow">開始行（-1:最終行の次）</param>
    ''' <param name="intStartCol">開始列（-1:先頭列）</param>
    Public Function G_fncSqlToSheet(ByVal strSql As String, ByVal eshSheet As Sheet, ByVal blnAddRows As Boolean,
                                    ByVal intStartRow As Integer, ByVal intStartCol As Integer) As Boolean
        ' A negative start row appends after the existing rows. For example, MaxRows 5 with -1
        ' writes the first record to row 5.
        Dim intRow As Integer = If(intStartRow < 0, eshSheet.MaxRows, intStartRow)
        ' A negative start column is treated as column 0.
        Dim intCol As Integer = Math.Max(intStartCol, 0)
        Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(strSql)
            Do While dbReader.Read
                ' When records outrun the rows and blnAddRows is False, reading stops and the rest
                ' of the records are dropped. For example, with MaxRows 3 and start row 1, only
                ' two of four records are shown. Otherwise the sheet grows by one row per record.
                If intRow >= eshSheet.MaxRows Then
                    If Not blnAddRows Then Exit Do
                    eshSheet.MaxRows = intRow + 1
                End If
                ' Fields past the last column are skipped. For example, 5 fields, 4 columns and
                ' start column 1 write 3 fields. If intCol is at or beyond MaxColumns, no values
                ' are written but rows are still added.
                For i As Integer = 0 To Math.Min(dbReader.FieldCount, eshSheet.MaxColumns - intCol) - 1
                    ' The indexer takes (column, row) in that order. DBNull is stored as Nothing
                    ' so the cell shows as empty.
                    eshSheet(intCol + i, intRow).Value = If(dbReader.IsDBNull(i), Nothing, dbReader(i))
                Next
                intRow += 1
            Loop
        End Using
        Return True
    End Function

    ''' <summary>
    ''' 必須セルチェック：未入力なら「(項目名)を入力してください。」を表示し、セルへ移動してFalseを返す。
    ''' </summary>
    Public Function G_fncSheetNeedCheck(ByVal eshSheet As Sheet, ByVal objCell As Cell, ByVal strCaption As String) As Boolean
        ' The check uses the cell's shown Text, not its Value.
        If objCell.Text <> String.Empty Then Return True
        G_fncMsgBox(strCaption & G_MSG_CD_W0001, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        ' The active position is moved before Focus so that the cursor lands on the empty cell.
        eshSheet.ActivePosition = objCell.Position
        eshSheet.Focus()
        Return False
    End Function

    ''' <summary>文字入力の列にする</summary>
    ''' <param name="blnCode">コード項目</param>
    Public Function G_fncSetTextEditor(ByVal eshSheet As Sheet, ByVal intCol As Integer, ByVal intMaxLength As Integer,
                                       ByVal enmImeMode As ImeMode, ByVal blnCode As Boolean) As Boolean
        Dim objEditor As New TextEditor
        objEditor.MaxLength = intMaxLength
        objEditor.ImeMode = enmImeMode
        eshSheet.Columns(intCol).Editor = objEditor
        ' The IME mode is set on both the editor and the column.
        eshSheet.Columns(intCol).ImeMode = enmImeMode
        Return True
    End Function

    ''' <summary>表示のみの列にする</summary>
    Public Function G_fncSetLabelEditor(ByVal eshSheet As Sheet, ByVal intCol As Integer) As Boolean
        eshSheet.Columns(intCol).Editor = New LabelEditor
        Return True
    End Function

    ''' <summary>数値入力の列にする</summary>
    Public Function G_fncSetNumberEditor(ByVal eshSheet As Sheet, ByVal intCol As Integer, ByVal intDigits As Integer, ByVal intDecimals As Integer,
                                         ByVal decMinValue As Decimal, ByVal decMaxValue As Decimal) As Boolean
        Dim objEditor As New NumberEditor
        objEditor.MinValue = decMinValue
        objEditor.MaxValue = decMaxValue
        ' The pattern has intDigits-1 optional digits and then one required 0, plus intDecimals
        ' zeros after a point. For example, 5 and 2 give "####0.00", and intDigits 0 or 1 gives
        ' "0". The only sign text given is a "-" for negatives.
        objEditor.Format = New NumberFormat(New String("#"c, Math.Max(intDigits - 1, 0)) & "0" &
                                            If(intDecimals > 0, "." & New String("0"c, intDecimals), ""), "", "", "-", "", "", "")
        ' The shown value uses the same pattern as entry.
        objEditor.DisplayFormat = objEditor.Format
        eshSheet.Columns(intCol).Editor = objEditor
        ' IME is disabled because only numbers are typed here.
        eshSheet.Columns(intCol).ImeMode = ImeMode.Disable
        Return True
    End Function

    ''' <summary>
    ''' 選択リストの列にする：SAT004のKIND_CDの行をOUT_ORDER順に、VALUE1を表示、FLG_IDを値とする。
    ''' </summary>
    ''' <param name="intDropDownRows">リストの表示行数</param>
    ''' <param name="blnEditable">リスト外の入力を許す</param>
    ''' <param name="blnAddBlank">先頭に空の項目を置く（選択を消せる）</param>
    Public Function G_fncSetSuperiorComboEditor(ByVal eshSheet As Sheet, ByVal intCol As Integer, ByVal intDropDownRows As Integer,
                                                ByVal strKindCd As String, ByVal blnEditable As Boolean,
                                                ByVal enmImeMode As ImeMode, ByVal blnAddBlank As Boolean) As Boolean
        Dim objEditor As New SuperiorComboEditor
        objEditor.Editable = blnEditable
        ' The blank item goes ahead of the database items so that a cell can be set back to no
        ' choice.
        If blnAddBlank Then objEditor.Items.Add(String.Empty)
        Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(
                "SELECT FLG_ID, VALUE1 FROM SAT004 WHERE KIND_CD = @p0 ORDER BY OUT_ORDER, FLG_ID", strKindCd)
            Do While dbReader.Read
                ' The item shows VALUE1 and keeps the raw FLG_ID object as its value.
                objEditor.Items.Add(New ComboItem(dbReader("VALUE1").ToString, dbReader("FLG_ID")))
            Loop
        End Using
        eshSheet.Columns(intCol).Editor = objEditor
        eshSheet.Columns(intCol).ImeMode = enmImeMode
        Return True
    End Function

    ''' <summary>選択リストのセルで、表示名の項目を選ぶ</summary>
    Public Function G_fncSetSupComboValue(ByVal objCell As Cell, ByVal strText As String) As Boolean
        ' The item is chosen through the shown text, so strText must match a VALUE1 text, not a
        ' FLG_ID.
        objCell.Text = strText
        Return True
    End Function

    ''' <summary>選択リストのセルで選ばれた項目の値または表示名</summary>
    Public Function G_fncGetSupComboValue(ByVal objCell As Cell, ByVal enmMember As TargetMember) As Object
        If enmMember = TargetMember.Text Then Return objCell.Text
        Return objCell.Value
    End Function

    ''' <summary>メイン画面のステータス表示を設定する</summary>
    Public Function G_fncSetStatusLabel(ByVal strMsg As String) As Boolean
        ' The label is set on every open frmREG120. If none is open, nothing happens and True is
        ' still returned.
        For Each objForm As Form In Application.OpenForms
            If TypeOf objForm Is frmREG120 Then CType(objForm, frmREG120).lblStatus.Text = strMsg
        Next
        Return True
    End Function

#End Region

#Region "入力コントロール"

    ''' <summary>
    ''' 入力コントロールを空にする（フォームまたはコンテナの中すべて）。Tagがコード桁（CODE_DIGIT）の名前の
    ''' テキストボックスはその桁数を最大長とし、同じTagの名称ラベルも空にする。
    ''' </summary>
    Public Function G_fncClearControl(ByVal objParent As Control) As Boolean
        For Each objControl As Control In objParent.Controls
            ' A Tag of Nothing becomes an empty string so that the enum check below does not fail.
            Dim strTag As String = If(objControl.Tag, String.Empty).ToString
            ' IsDefined with a string is true only when the Tag names a CODE_DIGIT member, matched
            ' case-sensitively.
            Dim blnCode As Boolean = strTag <> String.Empty AndAlso [Enum].IsDefined(GetType(CODE_DIGIT), strTag)
            ' DateEx is tested first so that its Value, not its text, is cleared.
            If TypeOf objControl Is TORVAVIK.Win.Controls.DateEx Then
                CType(objControl, TORVAVIK.Win.Controls.DateEx).Value = Nothing
            ElseIf TypeOf objControl Is TextBoxBase Then
                objControl.Text = String.Empty
                ' A code text box gets the numeric value of its CODE_DIGIT member as its
                ' MaxLength.
                If blnCode Then CType(objControl, TextBoxBase).MaxLength = CInt([Enum].Parse(GetType(CODE_DIGIT), strTag))
            ElseIf TypeOf objControl Is ComboBox Then
                ' Text is cleared after SelectedIndex because an editable combo can keep typed
                ' text that matches no item.
                CType(objControl, ComboBox).SelectedIndex = -1
                objControl.Text = String.Empty
            ElseIf TypeOf objControl Is CheckBox Then
                CType(objControl, CheckBox).Checked = False
            ElseIf TypeOf objControl Is RadioButton Then
                CType(objControl, RadioButton).Checked = False
            ElseIf TypeOf objControl Is Label Then
                ' Only name labels with a CODE_DIGIT Tag are cleared; caption labels keep their
                ' text.
                If blnCode Then objControl.Text = String.Empty
            ElseIf Not TypeOf objControl Is Sheet Then
                G_fncClearControl(objControl)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' 必須入力チェック：空なら「(項目名)を入力してください。」、コードチェックでは同じTagの名称ラベルが
    ''' 空（コードが無い）なら「(項目名)が存在しません。」を表示し、コントロールへ移動してFalseを返す。
    ''' </summary>
    ''' <param name="blnNeed">必須入力</param>
    ''' <param name="blnCodeCheck">コードの存在チェック</param>
    Public Function G_fncNeedCheck(ByVal objControl As Control, ByVal strCaption As String, ByVal blnNeed As Boolean,
                                   ByVal objFrom As Object, ByVal objTo As Object, ByVal blnCodeCheck As Boolean,
                                   ByVal blnMessageOnly As Boolean) As Boolean
        ' A DateEx counts as empty by a Nothing Value rather than by its text.
        Dim blnEmpty As Boolean = objControl.Text = String.Empty
        If TypeOf objControl Is TORVAVIK.Win.Controls.DateEx Then blnEmpty = CType(objControl, TORVAVIK.Win.Controls.DateEx).Value Is Nothing
        Dim strMsg As String = String.Empty
        ' An empty required field is reported first. The code check runs only when something was
        ' entered.
        If blnNeed AndAlso blnEmpty Then
            strMsg = strCaption & G_MSG_CD_W0001
        ElseIf blnCodeCheck AndAlso Not blnEmpty AndAlso objControl.Tag IsNot Nothing AndAlso objControl.Parent IsNot Nothing Then
            For Each objLabel As Control In objControl.Parent.Controls
                ' The name label is searched for only among siblings in the same parent that share
                ' an equal Tag. An empty label means the code was not found, as G_fncCodeToName
                ' leaves it.
                If TypeOf objLabel Is Label AndAlso objControl.Tag.Equals(objLabel.Tag) AndAlso objLabel.Text = String.Empty Then
                    strMsg = strCaption & "が" & G_MSG_CD_W0008
                End If
            Next
        End If
        If strMsg = String.Empty Then Return True
        G_fncMsgBox(strMsg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        ' Focus moves to the control only when a message was shown.
        objControl.Focus()
        Return False
    End Function

    ''' <summary>入力コントロールの設定（0:任意入力 1:必須入力 2:入力不可）</summary>
    Public Function G_fncSetInputManConfig(ByVal objControl As Control, ByVal intMode As Integer) As Boolean
        ' Only mode 2 disables the control. Any value other than 1 or 2 gets the normal window
        ' colour.
        objControl.Enabled = (intMode <> 2)
        Select Case intMode
            Case 1 : objControl.BackColor = G_stcUserInfo.objSheetNeedColor
            Case 2 : objControl.BackColor = G_stcUserInfo.objSheetDisabledBackColor
            Case Else : objControl.BackColor = SystemColors.Window
        End Select
        Return True
    End Function

    ''' <summary>マスタのコードと名称を返すSQL（CODE, NAME）。USER:BMT001 SECTION:BMT002 GROUP:BMT060</summary>
    Friend Function G_fncMasterSql(ByVal intMasterNo As Integer) As String
        ' All three queries drop rows with DEL_FLG not 0, so deleted codes count as missing.
        Select Case intMasterNo
            Case MASTER_NO.USER : Return "SELECT USER_CD AS CODE, USER_NM AS NAME FROM BMT001 WHERE DEL_FLG = 0"
            Case MASTER_NO.SECTION : Return "SELECT SECTION_CD AS CODE, SECTION_NM AS NAME FROM BMT002 WHERE DEL_FLG = 0"
            Case MASTER_NO.GROUP : Return "SELECT GROUP_CD AS CODE, GROUP_NM AS NAME FROM BMT060 WHERE DEL_FLG = 0"
        End Select
        ' A number outside the three masters throws an ArgumentException whose message is that
        ' number.
        Throw New ArgumentException(intMasterNo.ToString)
    End Function

    ''' <summary>
    ''' コントロールに入力されたコードの名称。空のコードは空、無いコードは「(項目名)が存在しません。」を
    ''' 表示して（項目名が空の時は表示せず）空を返す。
    ''' </summary>
    Public Function G_fncCodeToName(ByVal intMasterNo As Integer, ByVal objControl As Control, ByVal strCaption As String,
                                    ByVal strCondition As String) As String
        ' An empty code returns empty without a query or a message.
        If objControl.Text = String.Empty Then Return String.Empty
        Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(
                "SELECT * FROM (" & G_fncMasterSql(intMasterNo) & ") AS MST WHERE CODE = @p0", objControl.Text)
            ' Returning inside Using still disposes the reader.
            If dbReader.Read Then Return dbReader("NAME").ToString
        End Using
        ' An empty caption gives a silent lookup. Either way the empty result leaves the name
        ' label blank, which G_fncNeedCheck's code check then reports.
        If strCaption <> String.Empty Then G_fncMsgBox(strCaption & "が" & G_MSG_CD_W0008, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Return String.Empty
    End Function

#End Region

#Region "Excel出力"

    ''' <summary>マスタ一覧のExcel出力（列見出しと全行）</summary>
    Public Function G_fncExcelOutput(ByVal eshSheet As Sheet, ByVal strFileName As String) As Boolean
        ' Saves with column headers; the other three arguments are passed as -1, -1 and False.
        Return G_fncElTabelleSaveXlsFile(eshSheet, strFileName, True, -1, -1, False)
    End Function

    ''' <summary>
    ''' シートを「(ファイル名).xls」に出力し、出力先を知らせる。出力先はKeyテーブルのSYSTEM_FILE_OUT_PATH、
    ''' 無ければマイドキュメント。
    ''' </summary>
    ''' <param name="blnHeader">列見出しを出力する</param>
    Public Function G_fncElTabelleSaveXlsFile(ByVal eshSheet As Sheet, ByVal strFileName As String, ByVal blnHeader As Boolean,
                                              ByVal intRow As Integer, ByVal intCol As Integer, ByVal blnOpen As Boolean) As Boolean
        Dim strFolder As String = String.Empty
        Using dbReader As System.Data.Common.DbDataReader = G_objDbClient.ExecuteReader(
                "SELECT KEY_VALUE FROM BMT015 WHERE KEY_CD = @p0", G_SYSTEM_FILE_OUT_PATH)
            If dbReader.Read Then strFolder = dbReader("KEY_VALUE").ToString
        End Using
        ' A missing or empty SYSTEM_FILE_OUT_PATH key falls back to My Documents.
        If strFolder = String.Empty Then strFolder = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ' ".xls" is always appended. For example, "Master" becomes Master.xls in that folder, and
        ' an existing file of that name is handled by SaveExcel.
        Dim strPath As String = IO.Path.Combine(strFolder, strFileName & ".xls")
        ' If SaveExcel throws, the exception propagates and the success message is not shown.
        eshSheet.SaveExcel(strPath, blnHeader)
        G_fncMsgBox(strPath & "に出力しました。", MsgBoxStyle.Information, My.Application.Info.Title)
        Return True
    End Function

#End Region

End Module
