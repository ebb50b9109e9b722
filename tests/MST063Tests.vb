Imports QuaneNo
Imports GrapeCity.Win.ElTabelle

Public Class MST063Tests
    Implements IDisposable

    Private ReadOnly P_frm As frmMST063

    Public Sub New()
        TestDb.Open()
        Ui.Reset()
        ' Code 2 is inserted first, yet the load test finds code 1 on row 0, so kinds are ordered
        ' by code. FUNC_ID 0 and 1 appear in column 5 by their names.
        TestDb.Exec("INSERT INTO BMT063 (WORK_KIND_CD, DEL_FLG, WORK_KIND_NM, DISP_COLOR, DISP_FCOLOR, FUNC_ID) VALUES ('2', 0, '休暇', 255, 0, 1)")
        TestDb.Exec("INSERT INTO BMT063 (WORK_KIND_CD, DEL_FLG, WORK_KIND_NM, DISP_COLOR, DISP_FCOLOR, FUNC_ID) VALUES ('1', 0, '会議', 65280, 0, 0)")
        P_frm = New frmMST063
        Ui.Show(P_frm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Replies.Enqueue(DialogResult.Yes)
        If Not P_frm.IsDisposed Then P_frm.Close()
    End Sub

    <Fact>
    Public Sub Load_ShowsTheKindsInCodeOrderWithTheirFunctionChosen()
        Assert.Equal(8, P_frm.eshList.MaxColumns)
        Assert.Equal(50, P_frm.eshList.MaxRows)
        ' Of the eight columns, the hidden column 6 is not among the seven headers that the Excel
        ' output writes.
        Assert.True(P_frm.eshList.Columns(6).Hidden)
        Assert.Equal("予定種別名", P_frm.eshList.ColumnHeaders(1, 0).Value)
        Assert.Equal("会議", P_frm.eshList(1, 0).Text)
        Assert.Equal("通常", P_frm.eshList(5, 0).Text)
        Assert.Equal("休暇", P_frm.eshList(5, 1).Text)
        ' 65280 shows lime in preview column 2.
        Assert.Equal(Color.Lime.ToArgb, P_frm.eshList(2, 0).BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub Register_SavesTheKindsBelowABlankRowWithTheChosenFunctionNumber()
        ' The new kind goes on row 3, leaving row 2 blank. Registration skips the blank row and
        ' still saves row 3.
        Ui.TypeCell(P_frm.eshList, 0, 3, "3")
        Ui.TypeCell(P_frm.eshList, 1, 3, "休日出勤")
        Ui.TypeCell(P_frm.eshList, 3, 3, "16776960")
        Ui.TypeCell(P_frm.eshList, 4, 3, "0")
        ' The function is picked by name and saved as its number: the third name becomes FUNC_ID
        ' 2, and switching code 1 to the leave name saves FUNC_ID 1.
        Ui.TypeCell(P_frm.eshList, 5, 3, "休日出勤")
        Ui.TypeCell(P_frm.eshList, 5, 0, "休暇")
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnReg.PerformClick()

        Assert.Equal({"登録します。よろしいですか？", "登録しました。"}, Ui.Messages)
        Assert.Equal(3L, CLng(TestDb.Scalar("SELECT COUNT(*) FROM BMT063")))
        Assert.Equal(2L, CLng(TestDb.Scalar("SELECT FUNC_ID FROM BMT063 WHERE WORK_KIND_CD = '3'")))
        Assert.Equal(1L, CLng(TestDb.Scalar("SELECT FUNC_ID FROM BMT063 WHERE WORK_KIND_CD = '1'")))
        Using frmAgain As New frmMST063
            Ui.Show(frmAgain)
            Assert.Equal("休日出勤", frmAgain.eshList(5, 2).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Register_RefusesAMissingNameColourOrFunctionAndARepeatedCode()
        ' Each click fails on the first missing field, in this order: name, text colour, function,
        ' and finally the repeated code 1. That code sits on row 3 counted from 1.
        Ui.TypeCell(P_frm.eshList, 0, 2, "3")
        Ui.TypeCell(P_frm.eshList, 3, 2, "255")
        P_frm.btnReg.PerformClick()
        Ui.TypeCell(P_frm.eshList, 1, 2, "外出")
        P_frm.btnReg.PerformClick()
        Ui.TypeCell(P_frm.eshList, 4, 2, "0")
        P_frm.btnReg.PerformClick()
        Ui.TypeCell(P_frm.eshList, 5, 2, "通常")
        Ui.TypeCell(P_frm.eshList, 0, 2, "1")
        P_frm.btnReg.PerformClick()
        Assert.Equal({"予定種別名を入力してください。", "表示文字色を入力してください。", "機能IDを入力してください。",
                      "予定種別コードが重複している為、登録できません。" & vbCrLf & "（1行目と3行目）"}, Ui.Messages)
        ' No refused click wrote a row.
        Assert.Equal(2L, CLng(TestDb.Scalar("SELECT COUNT(*) FROM BMT063")))
    End Sub

    <Fact>
    Public Sub Rows_ColourDialogHeaderDoubleClickAndDownOnTheLastRow()
        ' Blue (0, 0, 255) becomes 16711680, which is 255 × 65536.
        Ui.NextColor = Color.FromArgb(0, 0, 255)
        Ui.DoubleClickCell(P_frm.eshList, 3, 0)
        Assert.Equal("16711680", P_frm.eshList(3, 0).Text)
        Assert.Equal(Color.Blue.ToArgb, P_frm.eshList(2, 0).BackColor.ToArgb)
        ' Double-clicking row 1's header copies its leave kind onto row 2.
        Ui.DoubleClickCell(P_frm.eshList, -1, 1)
        Assert.Equal("休暇", P_frm.eshList(1, 2).Text)
        P_frm.eshList.ActivePosition = New Position(0, 50)
        Ui.Key(P_frm.eshList, Keys.Down)
        Assert.Equal(52, P_frm.eshList.MaxRows)
    End Sub

    <Fact>
    Public Sub RedisplayWithUnsavedEdits_AsksAndNoKeepsThem()
        ' On this screen the memo is column 7.
        Ui.TypeCell(P_frm.eshList, 7, 0, "メモ")
        Ui.Replies.Enqueue(DialogResult.No)
        P_frm.btnDisplay.PerformClick()
        Assert.Equal({"保存されていません。よろしいですか？"}, Ui.Messages)
        Assert.Equal("メモ", P_frm.eshList(7, 0).Text)
    End Sub

    <Fact>
    Public Sub ExcelOutput_WritesTheFunctionName()
        Dim strFolder As String = Ui.OutputFolder()
        P_frm.btnExcelOutput.PerformClick()
        Dim objRows As List(Of String()) = Ui.ReadXls(IO.Path.Combine(strFolder, "予定種別マスタメンテナンス.xls"))
        Assert.Equal({"予定種別コード", "予定種別名", "プレビュー", "表示背景色", "表示文字色", "機能ID", "備考"}, objRows(0))
        ' Row 2 of the sheet is code 2. Its function is written by name, not as FUNC_ID 1.
        Assert.Equal({"2", "休暇", "SAMPLE", "255", "0", "休暇", ""}, objRows(2))
        ' After the output the function column is still visible on screen.
        Assert.False(P_frm.eshList.Columns(5).Hidden)
    End Sub

End Class
