Imports QuaneNo
Imports GrapeCity.Win.ElTabelle

Public Class MST062Tests
    Implements IDisposable

    Private ReadOnly P_frm As frmMST062

    Public Sub New()
        TestDb.Open()
        Ui.Reset()
        ' Shift B is inserted before A and both have OUT_ORDER 0, so the load test finding A on
        ' row 0 and B on row 1 shows that the grid is ordered by shift code, not by insertion
        ' order.
        TestDb.Exec("INSERT INTO BMT062 (WORK_SHIFT, DEL_FLG, START_TIME, END_TIME, DISP_COLOR, DISP_FCOLOR, OUT_ORDER) VALUES ('B', 0, '13:00', '22:00', 16711680, 0, 0)")
        TestDb.Exec("INSERT INTO BMT062 (WORK_SHIFT, DEL_FLG, START_TIME, END_TIME, DISP_COLOR, DISP_FCOLOR, OUT_ORDER) VALUES ('A', 0, '09:00', '18:00', 255, 16777215, 0)")
        P_frm = New frmMST062
        Ui.Show(P_frm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A test may leave unsaved edits, and closing then asks for confirmation. The queued Yes
        ' lets that close go through so the next test starts clean.
        Ui.Replies.Enqueue(DialogResult.Yes)
        ' Some tests close the form themselves, so Close is called only on a form that is still
        ' alive.
        If Not P_frm.IsDisposed Then P_frm.Close()
    End Sub

    <Fact>
    Public Sub Load_ShowsTheShiftsInOrderWithTheirPreview()
        ' The seven columns match the exported headers: shift, start, end, preview, background
        ' colour, text colour and memo. Column 3 is the preview.
        Assert.Equal(7, P_frm.eshList.MaxColumns)
        Assert.Equal(50, P_frm.eshList.MaxRows)
        Assert.Equal("勤務開始時間", P_frm.eshList.ColumnHeaders(1, 0).Value)
        Assert.Equal("A", P_frm.eshList(0, 0).Text)
        Assert.Equal("09:00", P_frm.eshList(1, 0).Text)
        Assert.Equal("B", P_frm.eshList(0, 1).Text)
        ' DISP_COLOR holds a Win32 colour number. A's 255 shows red and B's 16711680 shows blue in
        ' preview column 3, so the lowest byte is red.
        Assert.Equal(Color.Red.ToArgb, P_frm.eshList(3, 0).BackColor.ToArgb)
        Assert.Equal(Color.Blue.ToArgb, P_frm.eshList(3, 1).BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub Register_SavesExactlyTheRowsOnScreen()
        ' Overwriting B's code with C still leaves three rows (A, C, N) and no B. Registering
        ' therefore replaces the table with exactly the grid rows rather than updating by key.
        Ui.TypeCell(P_frm.eshList, 0, 1, "C")
        Ui.TypeCell(P_frm.eshList, 6, 1, "遅番")
        Ui.TypeCell(P_frm.eshList, 0, 2, "N")
        Ui.TypeCell(P_frm.eshList, 1, 2, "22:00")
        Ui.TypeCell(P_frm.eshList, 2, 2, "07:00")
        Ui.TypeCell(P_frm.eshList, 4, 2, "65280")
        Ui.TypeCell(P_frm.eshList, 5, 2, "0")
        ' The queued Yes answers the registration confirmation, which is the first of the two
        ' messages asserted below.
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnReg.PerformClick()

        Assert.Equal({"登録します。よろしいですか？", "登録しました。"}, Ui.Messages)
        Assert.Equal(3L, CLng(TestDb.Scalar("SELECT COUNT(*) FROM BMT062")))
        Assert.Equal(0L, CLng(TestDb.Scalar("SELECT COUNT(*) FROM BMT062 WHERE WORK_SHIFT = 'B'")))
        Assert.Equal("遅番", TestDb.Scalar("SELECT MEMO FROM BMT062 WHERE WORK_SHIFT = 'C'"))
        Assert.Equal("22:00", TestDb.Scalar("SELECT START_TIME FROM BMT062 WHERE WORK_SHIFT = 'N'"))
        Assert.Equal(65280L, CLng(TestDb.Scalar("SELECT DISP_COLOR FROM BMT062 WHERE WORK_SHIFT = 'N'")))
        ' A fresh form reads the saved rows back. N keeps its end of 07:00, which is earlier than
        ' its 22:00 start, exactly as typed.
        Using frmAgain As New frmMST062
            Ui.Show(frmAgain)
            Assert.Equal("N", frmAgain.eshList(0, 2).Text)
            Assert.Equal("07:00", frmAgain.eshList(2, 2).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Register_RefusesAMissingColourATwiceUsedShiftAndAMissingTime()
        ' Row 2 has a code and both times but no colours, so the first check that fails is the
        ' background colour.
        Ui.TypeCell(P_frm.eshList, 0, 2, "X")
        Ui.TypeCell(P_frm.eshList, 1, 2, "08:00")
        Ui.TypeCell(P_frm.eshList, 2, 2, "17:00")
        P_frm.btnReg.PerformClick()
        Assert.Equal({"表示背景色を入力してください。"}, Ui.Messages)

        ' The dialog returns pure red, and the cell receives its Win32 number, 255.
        Ui.NextColor = Color.FromArgb(255, 0, 0)
        Ui.DoubleClickCell(P_frm.eshList, 4, 2)
        Assert.Equal("255", P_frm.eshList(4, 2).Text)
        Ui.TypeCell(P_frm.eshList, 5, 2, "0")
        ' Changing row 2's code to A duplicates row 0. The message numbers rows from 1, so it
        ' reports rows 1 and 3.
        Ui.TypeCell(P_frm.eshList, 0, 2, "A")
        Ui.Messages.Clear()
        P_frm.btnReg.PerformClick()
        Assert.Equal("勤務シフトが重複している為、登録できません。" & vbCrLf & "（1行目と3行目）", Ui.Messages.Single)

        Ui.TypeCell(P_frm.eshList, 0, 2, "X")
        Ui.TypeCell(P_frm.eshList, 1, 2, "")
        Ui.Messages.Clear()
        P_frm.btnReg.PerformClick()
        Assert.Equal({"勤務開始時間を入力してください。"}, Ui.Messages)
        ' After the start-time error the cursor sits in column 1, the empty field.
        Assert.Equal(1, P_frm.eshList.ActivePosition.Column)
        ' None of the refused attempts wrote anything; only the two seeded rows remain.
        Assert.Equal(2L, CLng(TestDb.Scalar("SELECT COUNT(*) FROM BMT062")))
    End Sub

    <Fact>
    Public Sub Colours_DialogWritesTheWin32NumberColoursThePreviewAndIsAnUnsavedEdit()
        ' Lime (0, 255, 0) becomes 65280, which is 255 × 256, in column 4, and the preview follows
        ' it at once.
        Ui.NextColor = Color.FromArgb(0, 255, 0)
        Ui.DoubleClickCell(P_frm.eshList, 4, 0)
        Assert.Equal("65280", P_frm.eshList(4, 0).Text)
        Assert.Equal(Color.Lime.ToArgb, P_frm.eshList(3, 0).BackColor.ToArgb)
        ' Answering No to the unsaved-changes question keeps the form open, and the question
        ' itself shows that a dialog pick counts as an edit.
        Ui.Replies.Enqueue(DialogResult.No)
        P_frm.Close()
        Assert.Equal({"保存されていません。よろしいですか？"}, Ui.Messages)

        ' 65535 sets both the red and green bytes, so the preview turns yellow.
        Ui.TypeCell(P_frm.eshList, 4, 1, "65535")
        Assert.Equal(Color.Yellow.ToArgb, P_frm.eshList(3, 1).BackColor.ToArgb)
        ' Clearing the text colour leaves the preview cell without text.
        Ui.TypeCell(P_frm.eshList, 5, 1, "")
        Assert.Equal("", P_frm.eshList(3, 1).Text)
    End Sub

    <Fact>
    Public Sub Typing_ARowCellAfterCellWithEnterAndLettersThatAreMenuMnemonics()
        ' The master is opened from the main MDI form's menu, so typed letters pass through a
        ' window whose menus have mnemonics.
        Using frmMain As New frmREG120
            Ui.Show(frmMain)
            frmMain.mnuMST062.PerformClick()
            Dim frmMaster As frmMST062 = CType(frmMain.MdiChildren.Single, frmMST062)
            frmMaster.eshList.Focus()
            frmMaster.eshList.ActivePosition = New Position(0, 2)
            ' Each Enter moves one cell to the right. The doubled Enter skips the preview column,
            ' so 255, 0 and m1 land in columns 4, 5 and 6.
            Ui.Type(frmMain, "X" & vbCr & "08:00" & vbCr & "17:00" & vbCr & vbCr & "255" & vbCr & "0" & vbCr & "m1" & vbCr)
            Ui.Replies.Enqueue(DialogResult.Yes)
            frmMaster.btnReg.PerformClick()

            Assert.Equal({"登録します。よろしいですか？", "登録しました。"}, Ui.Messages)
            ' A single MDI child shows that no typed letter opened another window through a menu
            ' mnemonic.
            Assert.Single(frmMain.MdiChildren)
            Assert.Equal("m1", TestDb.Scalar("SELECT MEMO FROM BMT062 WHERE WORK_SHIFT = 'X' AND START_TIME = '08:00' AND END_TIME = '17:00' AND DISP_COLOR = 255 AND DISP_FCOLOR = 0"))
        End Using
    End Sub

    <Fact>
    Public Sub Rows_HeaderDoubleClickCopiesTheRowBelowAndDownOnTheLastRowAddsOne()
        ' Column -1 is the row header. Double-clicking row 0's header puts a copy of that row
        ' beneath it and pushes B down to row 2, so the grid grows to 51 rows.
        Ui.DoubleClickCell(P_frm.eshList, -1, 0)
        Assert.Equal(51, P_frm.eshList.MaxRows)
        Assert.Equal("A", P_frm.eshList(0, 1).Text)
        Assert.Equal("18:00", P_frm.eshList(2, 1).Text)
        Assert.Equal("B", P_frm.eshList(0, 2).Text)

        ' Row 50 is the last of 51 rows. Down there appends a row (52 in all) and moves the cursor
        ' onto row 51.
        P_frm.eshList.ActivePosition = New Position(0, 50)
        Ui.Key(P_frm.eshList, Keys.Down)
        Assert.Equal(52, P_frm.eshList.MaxRows)
        Assert.Equal(51, P_frm.eshList.ActivePosition.Row)
    End Sub

    <Fact>
    Public Sub UnsavedEdits_RedisplayAndClosingAskAndNoKeepsThem()
        Ui.TypeCell(P_frm.eshList, 6, 0, "メモ")
        Ui.Replies.Enqueue(DialogResult.No)
        P_frm.btnDisplay.PerformClick()
        Assert.Equal({"保存されていません。よろしいですか？"}, Ui.Messages)
        Assert.Equal("メモ", P_frm.eshList(6, 0).Text)

        ' No keeps the form open. Pump lets any pending close work run, and the count of 2 shows
        ' that the close asked just once.
        Ui.Replies.Enqueue(DialogResult.No)
        P_frm.Close()
        Ui.Pump()
        Assert.False(P_frm.IsDisposed)
        Assert.Equal(2, Ui.Messages.Count)

        ' Yes discards the edit and reloads from the table, so the memo typed earlier is gone.
        Ui.Replies.Enqueue(DialogResult.Yes)
        P_frm.btnDisplay.PerformClick()
        Assert.Equal("", P_frm.eshList(6, 0).Text)
    End Sub

    <Fact>
    Public Sub ExcelOutput_WritesTheHeadersAndRows()
        Dim strFolder As String = Ui.OutputFolder()
        P_frm.btnExcelOutput.PerformClick()
        ' The file is named after the screen, inside the folder obtained before the click.
        Dim strPath As String = IO.Path.Combine(strFolder, "勤務シフトマスタメンテナンス.xls")
        Assert.Equal(strPath & "に出力しました。", Ui.Messages.Single)
        Dim objRows As List(Of String()) = Ui.ReadXls(strPath)
        Assert.Equal({"勤務シフト", "勤務開始時間", "勤務終了時間", "プレビュー", "表示背景色", "表示文字色", "備考"}, objRows(0))
        ' The preview column is written as the text SAMPLE, and colours are written as their Win32
        ' numbers.
        Assert.Equal({"A", "09:00", "18:00", "SAMPLE", "255", "16777215", ""}, objRows(1))
        ' 51 rows are the header plus all 50 grid rows, blank ones included.
        Assert.Equal(51, objRows.Count)
    End Sub

End Class
