' Shows one month as a calendar grid of six weeks by seven weekdays: either one user's working
' calendar and plans (MONTH mode), or holiday plans of users, optionally limited to a group
' (HOLIDAY mode). The constructor creates seven weekday labels and 42 single-column day sheets,
' and the resize handler lays them out. Load builds the colour legend, takes the date, user and
' group from the shared G_stcScInfo and G_stcUserInfo, and calls P_fncDisp. P_fncDisp clears every
' sheet through P_fncSheetFormat and fills day sheets from the P_fncGetSqlBmt012 query. It then
' adds one row per plan from the P_fncGetSqlPlan query and stores the tip data in each cell's Tag,
' which cell clicks read back. Enter handlers record the old values so that Validating can skip a
' redisplay when nothing relevant changed, and the Excel export rebuilds the tagged day sheets
' into a temporary seven-column sheet.
Imports TORVAVIK.Common.Utility
Imports TORVAVIK.Common.Utility.UtilDate
Imports TORVAVIK.Common.Utility.UtilNumber
Imports System.Text
Imports GrapeCity.Win.ElTabelle
Imports TORVAVIK.Win
Imports TORVAVIK.Win.Controls


Partial Public Class frmREF121 : Inherits QuaneNo.frmBase

#Region "定数部"
    '------------------------------------------------------------------------------
    '   定数部
    '------------------------------------------------------------------------------
    Private Enum MONTH_ROW As Integer
        DAY = 0
        ''' <summary>
        ''' ROW_CNT = 8 sets three sizes. ReDim lblWeek(7) gives eight slots, of which seven weekday
        ''' labels are filled. (8 - 2) * 7 gives 42 day sheets, six weeks of seven. Each day sheet
        ''' starts with 8 rows: a header row and seven plan rows.
        ''' </summary>
        ROW_CNT = 8
    End Enum
#End Region '定数部

#Region "プロパティ"
    '------------------------------------------------------------------------------
    '   プロパティ
    '------------------------------------------------------------------------------
    ''' <summary>
    ''' フォームタイプ
    ''' </summary>
    ''' <remarks>読込専用プロパティ</remarks>
    Friend ReadOnly Property F_FORM_TYPE() As frmREG120.FORM_TYPE
        Get
            ' Returns the mode passed to the constructor; the same value chooses which query text
            ' P_fncGetSqlBmt012 and P_fncGetSqlPlan build and which pickers Load shows.
            Return P_enmFormType
        End Get
    End Property
#End Region 'プロパティ

#Region "変数部"
    '------------------------------------------------------------------------------
    '   変数部
    '------------------------------------------------------------------------------
    ''' <summary>フォームタイプ</summary>
    Private P_enmFormType As frmREG120.FORM_TYPE
    ''' <summary>
    ''' First day of the month that idaDispDay held when it gained focus; idaDispDay_Validating
    ''' compares the new month against it and skips the requery when only the day within the month
    ''' changed.
    ''' </summary>
    Private P_dtDispDay As Date
    ''' <summary>
    ''' User code recorded on entry to iedUserCd and by a clear-only P_fncDisp; iedUserCd_Validating
    ''' does nothing while the text still equals it.
    ''' </summary>
    Private P_strUserCd As String
    ''' <summary>
    ''' Group code recorded on entry to iedGroupCd and by every full P_fncDisp, so validating a
    ''' group code that has not changed since the last redisplay does nothing.
    ''' </summary>
    Private P_strGroupCd As String
    'Excel出力用
    Friend Class ExcelOutput
        ''' <summary>
        ''' One day of the Excel export. strList holds the texts of the rows below the day sheet's
        ''' header in row order, the header text is kept separately, and the date decides which
        ''' weekday column the day goes into.
        ''' </summary>
        Friend strList As New List(Of String)
        ''' <summary>セル色</summary>
        Friend colCellColor As Color

        ''' <summary>
        ''' Date of the day; it stays at the default Date when the constructor receives an empty
        ''' string.
        ''' </summary>
        Private dtiDay As Date
        Private strHeaderValue As String

        ''' <summary>
        ''' Clear runs first, and an empty strDay returns before parsing, leaving the date and the
        ''' colour at their defaults. Otherwise the string must match the yyyy/MM/dd pattern
        ''' produced by UtilDate.ToString with SlashYMD in the export handler, because ParseExact
        ''' throws on any other shape.
        ''' </summary>
        Friend Sub New(ByVal strDay As String, ByVal colColor As Color)
            Clear()
            If strDay.CompareTo(String.Empty) = 0 Then Exit Sub
            dtiDay = Date.ParseExact(strDay, "yyyy/MM/dd", Nothing)
            colCellColor = colColor
        End Sub
        ''' <summary>
        ''' Appends in call order, so list index 0 is the first row under the header; any exception
        ''' from the append is swallowed.
        ''' </summary>
        Friend Sub Add(ByVal strValue As String)
            Try
                strList.Add(strValue)
            Catch ex As Exception
            End Try
        End Sub
        Private Sub Clear()
            dtiDay = Nothing
        End Sub
        Friend Sub HeaderSet(ByVal strValue As String)
            strHeaderValue = strValue
        End Sub
        ''' <summary>
        ''' CInt of DayOfWeek gives Sunday 0 through Saturday 6, the same order as the export header
        ''' row 日 to 土, so the export uses this value directly as the column index.
        ''' </summary>
        Public ReadOnly Property DayPos() As Integer
            Get
                Return CInt(dtiDay.DayOfWeek)
            End Get
        End Property
        ''' <summary>
        ''' Text set by HeaderSet, which the export takes from the day sheet's header cell (day
        ''' number plus shift times).
        ''' </summary>
        Public ReadOnly Property DayValue() As String
            Get
                Return strHeaderValue
            End Get
        End Property
    End Class
#End Region '変数部

#Region "オブジェクト変数"
    '------------------------------------------------------------------------------
    '   オブジェクト変数
    '------------------------------------------------------------------------------
    Private eshList As SheetEx()
    ''' <summary>
    ''' eshList holds the day sheets in grid order: index 0 is the first week's Sunday and index 7
    ''' the second week's Sunday. lblWeek holds the weekday captions. Both arrays keep one extra
    ''' slot as Nothing, and every loop over them stops at UBound - 1.
    ''' </summary>
    Private lblWeek As Label()
#End Region

#Region "定数・列挙"
    '------------------------------------------------------------------------------
    '   定数・列挙
    '------------------------------------------------------------------------------
    Private Structure RichTipInfo
        ''' <summary>
        ''' Tip data for one plan row, stored in that cell's Tag by P_fncDisp and read back by
        ''' eshList_CellClick. Because it is a structure, assigning it to Tag boxes a copy, so
        ''' P_fncDisp can reuse one variable for every row.
        ''' </summary>
        Dim lngDetailNo As Long
        Dim strWorkKindNm As String
        Dim strContents As String
        Dim strSupplement As String
        Dim strPlanStart As String
        Dim strPlanEnd As String
        Dim strTitle As String
        ''' <summary>
        ''' Resets every field before a plan row is filled so nothing carries over from the previous
        ''' row; lngDetailNo 0 is the value eshList_CellClick treats as no tip to show.
        ''' </summary>
        Friend Sub Clear()
            lngDetailNo = 0
            strWorkKindNm = String.Empty
            strContents = String.Empty
            strSupplement = String.Empty
            strPlanStart = String.Empty
            strPlanEnd = String.Empty
            strTitle = String.Empty
        End Sub
    End Structure

#End Region 

#Region "イベント定義"
    '------------------------------------------------------------------------------
    '   イベント定義
    '------------------------------------------------------------------------------
    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="enmType"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal enmType As frmREG120.FORM_TYPE)
        ' Stores the form type and creates the grid controls. Labels are named lblWeek01 to
        ' lblWeek07 and sheets eshList01 to eshList42 with two-digit suffixes. P_fncDisp later
        ' finds the sheets again by exactly these names, so the naming and the array size must
        ' stay in step.
        MyBase.New()
        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        Try
            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            P_enmFormType = enmType
            ' Indexes 0 to 7 exist; the loop fills 0 to 6, and casting the index to DayOfWeek
            ' makes 0 Sunday and 6 Saturday.
            ReDim lblWeek(CInt(MONTH_ROW.ROW_CNT) - 1)
            For lngI As Integer = 0 To UBound(lblWeek) - 1
                lblWeek(lngI) = P_fncLabelFormat(CType(lngI, DayOfWeek))
                lblWeek(lngI).Name = "lblWeek" & String.Format("{0:00}", lngI + 1)
                Controls.Add(lblWeek(lngI))
            Next
            ' eshList(42) has 43 slots; the loop creates sheets 0 to 41, the 42 cells of six
            ' weeks.
            ReDim eshList((CInt(MONTH_ROW.ROW_CNT) - 2) * 7)
            For lngI As Integer = 0 To UBound(eshList) - 1
                eshList(lngI) = New SheetEx
                eshList(lngI).Name = "eshList" & String.Format("{0:00}", lngI + 1)
                AddHandler eshList(lngI).CellClick, AddressOf eshList_CellClick
                AddHandler eshList(lngI).Scroll, AddressOf eshList_Scroll
                Controls.Add(eshList(lngI))
            Next
            ' Lays out the labels and sheets built above; the Resize during InitializeComponent came before them.
            OnResize(EventArgs.Empty)
        Catch ex As Exception
            ' Rethrows so that a failure while building the grid reaches the code that creates the
            ' form.
            Throw
        End Try
        ' Attached in code rather than with Handles; it records the month before the user edits
        ' the date, which idaDispDay_Validating needs.
        AddHandler idaDispDay.Enter, AddressOf idaDispDay_Enter
    End Sub

    ''' <summary>
    ''' Redisplays whenever the form is activated, but only when both a date and a user code are
    ''' present; otherwise the grid keeps its current content.
    ''' </summary>
    Private Sub frmREF121_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Try
            '初期表示
            If idaDispDay.Value Is Nothing OrElse iedUserCd.Text.CompareTo(String.Empty) = 0 Then Exit Sub
            P_fncDisp()
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once before the first display. It clears the inputs and builds the legend, then seeds
    ''' the date, user and group from the shared session structures. It sets picker visibility by
    ''' mode, creates the shared tip and draws the month.
    ''' </summary>
    Private Sub frmREF121_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            G_fncClearControl(Me)

            G_fncSetInputManConfig(idaDispDay, 1)
            G_fncSetInputManConfig(iedUserCd, 1)

            Me.P_fncCreateNote(pnlNote)

            ' G_stcScInfo.datDate is written by P_fncDisp as the first day of the month shown, so
            ' a later instance of this form opens on the last month displayed.
            idaDispDay.Value = G_stcScInfo.datDate                      '選択対象日付
            iedUserCd.Text = G_stcUserInfo.strUserCd                    'ユーザーコード
            lblUserNm.Text = G_stcUserInfo.strUserNm                    'ユーザー名

            iedGroupCd.Text = G_stcScInfo.strGroupCd                    'グループコード
            ' The group name is resolved from the code just placed in iedGroupCd.
            lblGroupNm.Text = G_fncCodeToName(MASTER_NO.GROUP, iedGroupCd, "", "") 'グループ名

            If P_enmFormType = frmREG120.FORM_TYPE.HOLIDAY Then
                P_fncSetMeText("個人休暇カレンダー")
            End If

            ' User selection is offered only in MONTH mode and group selection only in HOLIDAY
            ' mode, each only for the Normal calendar type. When hidden, the user code stays at
            ' the logged-in user's code set above.
            btnUserCd.Visible = (P_enmFormType = frmREG120.FORM_TYPE.MONTH AndAlso G_stcUserInfo.bytISJcalType = ISJCAL_TYPE.Normal)
            iedUserCd.Visible = btnUserCd.Visible
            lblUserNm.Visible = btnUserCd.Visible

            btnGroupCd.Visible = (P_enmFormType = frmREG120.FORM_TYPE.HOLIDAY AndAlso G_stcUserInfo.bytISJcalType = ISJCAL_TYPE.Normal)
            iedGroupCd.Visible = btnGroupCd.Visible
            lblGroupNm.Visible = btnGroupCd.Visible

            ' A single tip instance kept in the shared G_stcScInfo. Cell clicks reuse it, and the
            ' move, deactivate, scroll and redisplay paths close it, so it is created before the
            ' first P_fncDisp.
            G_stcScInfo.objTip = New RichTip(String.Empty, String.Empty, IconType.Info, New System.Drawing.Font("ＭＳ ゴシック", 8, System.Drawing.FontStyle.Bold), New System.Drawing.Font("ＭＳ ゴシック", 8))

            '初期表示
            P_fncDisp()
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the tip when the form moves so it is not left at its old screen position.
    ''' </summary>
    Private Sub frmREF121_Move(sender As Object, e As EventArgs) Handles Me.Move
        Try
            If G_stcScInfo.objTip IsNot Nothing Then G_stcScInfo.objTip.CloseTip()
        Catch ex As Exception
            MsgBox(Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the tip when the form loses activation.
    ''' </summary>
    Private Sub frmREF121_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        Try
            G_stcScInfo.objTip.CloseTip()
        Catch ex As Exception
            modBaseFunction.G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Places seven labels across the top at y 40 and the 42 sheets below in six rows of seven.
    ''' Each cell is (Width - 24) / 7 wide and (Height - 200) / 6 high, rounded by CInt. Example:
    ''' Width 1000 and Height 800 give 139 by 100. Index 7 then lands at (8, 164), the start of the
    ''' second week, and index 13 at (8 + 6 × 139, 164) = (842, 164).
    ''' </summary>
    Private Sub frmREF121_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' Resize also fires inside InitializeComponent before the arrays exist; this guard
            ' makes that call a no-op.
            If lblWeek Is Nothing Then Exit Sub

            Dim lngClTop, lngClHeight, lngClWidth, lngClLeft As Integer
            lngClLeft = 8
            lngClTop = 64
            lngClHeight = CInt((Height - 200) / 6)
            lngClWidth = CInt((Width - 24) / 7)

            For lngI As Integer = 0 To UBound(lblWeek) - 1
                lblWeek(lngI).Location = New Point(lngClLeft, 40)
                lblWeek(lngI).Size = New Size(lngClWidth, 24)
                lngClLeft += lngClWidth

            Next
            lngClLeft = 8
            ' Starts one row height above 64 because the first iteration (index 0, Mod 7 = 0) adds
            ' a row height before placing the sheet, which puts the first week at 64.
            lngClTop = 64 - lngClHeight

            For lngI As Integer = 0 To UBound(eshList) - 1
                ' Every seventh sheet starts a new week row at the left margin; the others step
                ' one column to the right.
                If lngI Mod 7 = 0 Then
                    lngClLeft = 8
                    lngClTop += lngClHeight
                Else
                    lngClLeft += lngClWidth
                End If

                eshList(lngI).Location = New Point(lngClLeft, lngClTop)
                eshList(lngI).Size = New Size(lngClWidth, lngClHeight)
                eshList(lngI).AutofitContent = GrapeCity.Win.ElTabelle.AutofitContent.None
                eshList(lngI).AutofitColumnWidth(0)
            Next

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

#Region " 閉じる(btnClose) "
    ''' <summary>
    ''' 閉じるボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region " 再表示(btnDisplay) "
    ''' <summary>
    ''' 再表示ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplay.Click
        Try
            ' Full redisplay with the current inputs, run even when nothing has changed.
            P_fncDisp()
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region " Excel出力(btnExcelOutput) "
    ''' <summary>
    ''' Excel出力ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnExcelOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcelOutput.Click
        ' Builds a seven-column sheet that mirrors the calendar and saves it through
        ' G_fncElTabelleSaveXlsFile. First, each shown day sheet is copied into exlOutputList at
        ' the index of its day of the month, with index 0 unused. This ordering does not depend on
        ' the order of Me.Controls. Then days 1 to the last are written week by week under a
        ' weekday header row.
        Dim exlOutputList() As ExcelOutput
        Try
            Dim dtiDay As Date
            Dim eshTemp As SheetEx
            Dim strFileName As String
            'チェック
            If Not G_fncNeedCheck(idaDispDay, "日付", True, Nothing, Nothing, False, False) Then Exit Sub
            ' Same date and user-code checks as P_fncDisp; the export stops when either one fails.
            If Not G_fncNeedCheck(iedUserCd, btnUserCd.Text, True, Nothing, Nothing, True, False) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ReDim exlOutputList(0)
            For Each ct As Control In Me.Controls
                '分類のSheetか確認
                If Not ct.GetType Is GetType(SheetEx) Then Continue For
                ' P_fncSheetFormat disables every sheet, and P_fncDisp enables only the sheets it
                ' gives a date. This test therefore keeps exactly the days of the shown month.
                ' Cleared sheets carry an empty-string Tag, not Nothing, so the Tag test alone
                ' would not exclude them.
                If Not ct.Enabled Then Continue For
                If CType(ct, SheetEx).Tag Is Nothing Then Continue For

                dtiDay = ToDate(CType(ct, SheetEx).Tag).Date

                ' Grows the array so that the day number is a valid index, and ReDim Preserve
                ' keeps the entries already stored. Example: if day 31 is met while the array is
                ' (0), it becomes (31).
                If UBound(exlOutputList) <= dtiDay.Day Then
                    ReDim Preserve exlOutputList(dtiDay.Day)
                End If
                ' The colour is read from cell (0, 1), the first plan row, and the header text
                ' from cell (0, 0).
                exlOutputList(dtiDay.Day) = New ExcelOutput(UtilDate.ToString(dtiDay, DateToStringMember.SlashYMD), CType(ct, SheetEx)(0, 1).BackColor)
                exlOutputList(dtiDay.Day).HeaderSet(CType(ct, SheetEx)(0, 0).Text)
                ' Copies every row below the header, including empty ones. Each day therefore
                ' contributes MaxRows - 1 entries, at least seven, because day sheets start with
                ' eight rows.
                For lngI As Integer = 1 To CType(ct, SheetEx).MaxRows - 1
                    exlOutputList(dtiDay.Day).Add(CType(ct, SheetEx)(0, lngI).Text)
                Next
            Next
            ' lngIndex is still 0 here, so the temporary sheet starts with one row, the weekday
            ' header.
            Dim lngIndex As Integer
            eshTemp = New SheetEx()
            eshTemp.MaxRows = lngIndex + 1
            eshTemp.MaxColumns = 7
            eshTemp.Font = New System.Drawing.Font("ＭＳ ゴシック", 9)
            For lngI As Integer = 0 To eshTemp.MaxColumns - 1
                G_fncSetTextEditor(eshTemp, lngI, 160, System.Windows.Forms.ImeMode.Hiragana, False)
            Next
            ' Columns run Sunday to Saturday, the DayOfWeek order, so ExcelOutput.DayPos can be
            ' used as the column index.
            eshTemp(0, lngIndex).Text = "日"
            eshTemp(1, lngIndex).Text = "月"
            eshTemp(2, lngIndex).Text = "火"
            eshTemp(3, lngIndex).Text = "水"
            eshTemp(4, lngIndex).Text = "木"
            eshTemp(5, lngIndex).Text = "金"
            eshTemp(6, lngIndex).Text = "土"
            eshTemp.Rows(lngIndex).AlignHorizontal = AlignHorizontal.Center
            For lngJ As Integer = 0 To eshTemp.MaxColumns - 1
                eshTemp(lngJ, lngIndex).BackColor = G_stcUserInfo.objSheetLineColor
            Next
            eshTemp.Columns.SetAllColumnsWidth(150)

            Dim lngCol As Integer = 0
            Dim lngDayCol As Integer = 0
            Dim lngMaxRow As Integer = 0
            ' Writing starts at row 1. lngMaxRow tracks the row just past the deepest day written
            ' so far, so the next week can start below it.
            lngIndex += 1
            lngMaxRow = lngIndex
            lngDayCol = lngIndex + 1
            If lngIndex >= eshTemp.MaxRows Then
                eshTemp.MaxRows += 1
            End If
            ' Each day's header goes to row lngIndex in its weekday column and its entries to the
            ' rows below. A Sunday starts a new week at lngMaxRow + 1, leaving one blank row.
            ' Example: if the month starts on a Wednesday, day 1's header sits at row 1 and its
            ' seven entries at rows 2 to 8, so lngDayCol ends at 9. The first Sunday's header then
            ' goes to row 10 with row 9 blank; a month starting on a Sunday begins at row 2.
            For lngI As Integer = 1 To UBound(exlOutputList)
                lngCol = exlOutputList(lngI).DayPos
                If lngCol = 0 Then
                    lngIndex = lngMaxRow + 1   '新しい行設定
                    ' Makes room for the new header row and its first entry row; further entry
                    ' rows are added one at a time by the inner loop.
                    eshTemp.MaxRows = lngIndex + 2
                End If
                lngDayCol = lngIndex + 1
                '最初にヘッダ設定
                eshTemp(lngCol, lngIndex).Text = exlOutputList(lngI).DayValue
                eshTemp(lngCol, lngIndex).BackColor = Color.LemonChiffon
                For lngJ As Integer = 0 To exlOutputList(lngI).strList.Count - 1
                    If lngDayCol >= eshTemp.MaxRows Then
                        eshTemp.MaxRows += 1
                    End If
                    eshTemp(lngCol, lngDayCol).Text = exlOutputList(lngI).strList(lngJ)
                    lngDayCol += 1
                Next
                ' Keeps the deepest row of the week, so a short day cannot pull the next week up
                ' over a longer one.
                lngMaxRow = Math.Max(lngDayCol, lngMaxRow)
            Next

            ' The form caption is passed as the file name, and the variable's value after the call
            ' is written back to the caption.
            strFileName = Me.Text
            Call G_fncElTabelleSaveXlsFile(eshTemp, strFileName, False, -1, -1, False)
            Me.Text = strFileName

        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        Finally
            ' Restores the cursor and releases the day list on every path, including failed checks
            ' and save errors.
            Me.Cursor = Cursors.Default
            exlOutputList = Nothing
        End Try
    End Sub
#End Region

#Region " 担当者(btnUserCd) "
    ''' <summary>
    ''' 担当者ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnUserCd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserCd.Click
        ' Opens the user list. On cancel nothing changes; on a selection the code and name are set
        ' and the month is redrawn. Using disposes the list form afterwards.
        Try
            Using frmLST000 As New frmLST000
                With frmLST000.F_fncShow(MASTER_NO.USER, "", "", "", False)
                    If Not .blnReturn Then Exit Sub
                    iedUserCd.Text = .strCode
                    lblUserNm.Text = .strName
                    P_fncDisp()
                End With
            End Using
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "担当者コードバリデート(iedUserCd.Validating)"
    ''' <summary>
    ''' 担当者コードバリデート処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub iedUserCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedUserCd.Validating
        Try
            ' Exits when the code equals the one recorded on entry or by a clear-only redisplay.
            ' While P_strUserCd is still Nothing, the comparison is skipped and the lookup always
            ' runs.
            If Not P_strUserCd Is Nothing AndAlso P_strUserCd.CompareTo(iedUserCd.Text) = 0 Then Exit Sub
            '------------------------------------------
            '   名称取得処理
            '------------------------------------------
            lblUserNm.Text = G_fncCodeToName(MASTER_NO.USER, iedUserCd, btnUserCd.Text, "")
            ' An empty user code only clears the grid. Any other code triggers a full redisplay,
            ' which still validates the code through G_fncNeedCheck.
            P_fncDisp(iedUserCd.Text.CompareTo(String.Empty) = 0)

        Catch ex As Exception
            modBaseFunction.G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, "E0001")
        End Try
    End Sub

    ''' <summary>
    ''' 担当者コードエンター処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub iedUserCd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles iedUserCd.Enter
        Try
            ' Baseline for iedUserCd_Validating.
            P_strUserCd = iedUserCd.Text
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "表示日付バリデート(idaDispDay.Validating)"
    ''' <summary>
    ''' 表示日付バリデート処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub idaDispDay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles idaDispDay.Validating
        Try
            '年月が省略されたら再表示
            If idaDispDay.Value Is Nothing Then
                ' An empty date clears the grid without querying.
                P_fncDisp(True)
                Exit Sub
            Else
                ' Each query covers the whole month, so a new day within the month already shown
                ' needs no requery; only a change of the first-of-month value triggers P_fncDisp.
                If P_dtDispDay.CompareTo(New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)) = 0 Then Exit Sub
                P_fncDisp(False)
            End If
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' 表示日付エンター処理
    ''' </summary>
    Private Sub idaDispDay_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Captured on entry so Validating can tell whether the month changed.
            P_dtDispDay = Nothing
            ' Resets to the default Date when the box is empty, otherwise records the first day of
            ' the month shown.
            If idaDispDay.Value IsNot Nothing Then P_dtDispDay = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "月表示ボタンクリック(btnMonth_Click)"
    ''' <summary>
    ''' 月表示ボタンクリック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnMonth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRevMonth.Click, btnForwardMonth.Click
        Try
            ' Both month buttons need a date to step from; without one the user is told and focus
            ' returns to the date box.
            If idaDispDay.Value Is Nothing Then
                G_fncMsgBox("年月を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                idaDispDay.Focus()
                Exit Sub
            End If

            ' sender.name is resolved at run time; the two buttons are told apart by comparing
            ' their names.
            Select Case sender.name
                Case btnRevMonth.Name           '前月ボタン
                    idaDispDay.Value = idaDispDay.Value.AddMonths(-1)
                Case btnForwardMonth.Name    '次月ボタン
                    idaDispDay.Value = idaDispDay.Value.AddMonths(1)
            End Select
            ' AddMonths keeps the day where it exists and otherwise clamps it to the last day of
            ' the target month; setting day 1 afterwards makes the box always hold the first day
            ' of that month.
            idaDispDay.Value = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)
            P_fncDisp()
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region " ワークグループ(btnGroupCd) "
    ''' <summary>
    ''' ワークグループボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnGroupCd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupCd.Click
        ' Opens the group list. On a selection the code and name are set and the month is redrawn;
        ' in HOLIDAY mode the group limits which users' holiday plans are listed.
        Try
            Using frmLST000 As New frmLST000
                With frmLST000.F_fncShow(MASTER_NO.GROUP, "", "", "", False)
                    If Not .blnReturn Then Exit Sub
                    iedGroupCd.Text = .strCode
                    lblGroupNm.Text = .strName
                    P_fncDisp()
                End With
            End Using
        Catch ex As Exception
            Call G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "ワークグループバリデート(iedGroupCd.Validating)"
    ''' <summary>
    ''' ワークグループバリデート処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub iedGroupCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles iedGroupCd.Validating
        Try
            ' Same unchanged-value check as the user code. P_fncDisp also updates P_strGroupCd on
            ' every full redisplay.
            If Not P_strGroupCd Is Nothing AndAlso P_strGroupCd.CompareTo(iedGroupCd.Text) = 0 Then Exit Sub
            '------------------------------------------
            '   名称取得処理
            '------------------------------------------
            lblGroupNm.Text = G_fncCodeToName(MASTER_NO.GROUP, iedGroupCd, btnGroupCd.Text, "")
            ' Unlike the user code, an empty group code still runs a full redisplay;
            ' P_fncGetSqlPlan then omits the group filter and lists all users.
            P_fncDisp()
        Catch ex As Exception
            modBaseFunction.G_fncMsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, MsgBoxStyle.Critical, "E0001")
        End Try
    End Sub

    ''' <summary>
    ''' ワークグループエンター処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub iedGroupCd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles iedGroupCd.Enter
        Try
            P_strGroupCd = iedGroupCd.Text
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub
#End Region
#End Region 'イベント定義

#Region "メソッド定義"
    '------------------------------------------------------------------------------
    '   内部メソッド
    '------------------------------------------------------------------------------
    ''' <summary>
    ''' SheetExフォーマット指定
    ''' </summary>
    ''' <param name="eshSheet">対象Sheet</param>
    ''' <returns>処理状態 True:正常、False:異常</returns>
    ''' <remarks></remarks>
    Private Function P_fncSheetFormat(ByVal eshSheet As SheetEx) As Boolean
        ' Returns a day sheet to the empty, disabled state used before every redisplay: one
        ' column, eight rows, an empty-string Tag, no headers and a vertical scroll bar only.
        Try
            '----------------------------------
            '   Sheet制御
            '----------------------------------
            With eshSheet
                '----------------------------------
                '   表示制御
                '----------------------------------
                .ColumnHeaders.Visible = False              '列ヘッダー非表示
                .RowHeaders.Visible = False                 '行ヘッダー非表示
                .ScrollBars = System.Windows.Forms.ScrollBars.Vertical 'スクロールバー
                ' An empty string, not Nothing; P_fncDisp replaces it with a date only for days of
                ' the shown month.
                .Tag = ""
                '----------------------------------
                '   行列設定・サイズ指定
                '----------------------------------
                .MaxColumns = 1
                ' Setting MaxRows to 0 before ROW_CNT drops every row, including rows added for
                ' extra plans last time, so the sheet restarts with eight.
                .MaxRows = 0
                .MaxRows = MONTH_ROW.ROW_CNT                '行数
                .AutoExtendLastColumn = True                '右端の列を残り領域に合わせて拡張する
                '----------------------------------
                '   書式
                '----------------------------------
                .Font = New Font("ＭＳ ゴシック", 8)        'フォント
                .ViewMode = ViewMode.Normal
                .EditType = GrapeCity.Win.ElTabelle.EditType.Single
                ' Stays disabled until P_fncDisp assigns a date; the Excel export relies on this
                ' to skip cells outside the month.
                .Enabled = False
                .DisabledBackColor = G_stcUserInfo.objSheetDisabledBackColor
                ' The editor serves as a template. Its clone goes to column 0 and Using disposes
                ' the template itself. Word wrap and multiline let a plan cell show its time line
                ' above its text line.
                Using edtText As New GrapeCity.Win.ElTabelle.Editors.TextEditor
                    edtText.WordWrap = True
                    edtText.MultiLine = True
                    edtText.Ellipsis = GrapeCity.Win.ElTabelle.Editors.EllipsisMode.EllipsisEnd
                    .Columns(0).Editor = edtText.Clone
                End Using
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' SheetExを検索する
    ''' ※非アクティブフォームのCActiveSheetだとコントロールを取得できない
    ''' </summary>
    ''' <param name="ht">対象Sheet</param>
    ''' <param name="dtDay">検索するデータ</param>
    ''' <returns>SheetEx（取得できない場合Nothing) </returns>
    ''' <remarks></remarks>
    ''' <history>
    '''  2009.04.15 母体作成
    ''' </history>
    Private Function P_fncFindSheet(ByVal ht As Hashtable, ByVal dtDay As Date) As SheetEx
        ' Scans the sheets for one whose Tag date equals dtDay, comparing only the date parts. It
        ' returns Nothing when no sheet of the shown month has that date, so callers must check
        ' the result. P_fncDisp calls it once per new plan date.
        Try
            For Each acSheet As Sheet In ht.Values
                If acSheet.Tag Is Nothing Then Continue For
                Dim dtiDay As Date = ToDate(acSheet.Tag)
                If dtiDay.Date.CompareTo(dtDay) = 0 Then
                    Return CType(acSheet, SheetEx)
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' frmREG120配下のSheetExすべてを再描画する
    ''' </summary>
    ''' <param name="ht">sheet対象ハッシュ</param>
    ''' <param name="blnRedraw">再描画フラグ（True:再描画する False:再描画しない）</param>
    ''' <returns>処理状態 True:正常、False:異常</returns>
    ''' <remarks></remarks>
    ''' <history>
    '''  2009.03.23 母体作成
    ''' </history>
    Private Function P_fncSheetAllRedraw(ByVal ht As Hashtable,
                                      ByVal blnRedraw As Boolean) As Boolean
        Try
            ' Redraw False suspends painting during bulk changes. Every False must be followed by
            ' True, which P_fncDisp and P_fncAllSheetClear do in Finally blocks.
            For Each eshTarget As GrapeCity.Win.ElTabelle.Sheet In ht.Values
                eshTarget.Redraw = blnRedraw
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' frmREG120配下の全てのSheetをクリアする
    ''' </summary>
    ''' <param name="ht">sheet対象ハッシュ</param>
    ''' <returns>処理状態 True:正常、False:異常</returns>
    ''' <remarks></remarks>
    ''' <history>
    '''  2009.03.23 母体作成
    ''' </history>
    Private Function P_fncAllSheetClear(ByVal ht As Hashtable) As Boolean
        ' Reformats every sheet in ht with painting suspended; the Finally re-enables painting
        ' even if formatting throws.
        Try
            P_fncSheetAllRedraw(ht, False)
            For Each eshTarget As GrapeCity.Win.ElTabelle.Sheet In ht.Values
                Me.P_fncSheetFormat(eshTarget)
            Next
        Catch ex As Exception
            Throw
        Finally
            P_fncSheetAllRedraw(ht, True)
        End Try
    End Function

    ''' <summary>
    ''' 月用曜日Labelフォーマット設定
    ''' </summary>
    ''' <param name="enm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function P_fncLabelFormat(ByVal enm As System.DayOfWeek) As LabelEx
        ' Builds one weekday caption: bold, centred, with a Fixed3D border. Saturday is blue,
        ' Sunday red, and other days keep the default colour. The size set here is provisional,
        ' because the resize handler overwrites it.
        Dim objTemp As New LabelEx
        Try
            With objTemp
                .Size = New Size(136, 24)
                .Font = New Font("ＭＳ ゴシック", 12, FontStyle.Bold)
                .TextAlign = ContentAlignment.MiddleCenter
                .BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                .AutoSize = False
                Select Case enm
                    Case DayOfWeek.Friday
                        .Text = "金"
                    Case DayOfWeek.Monday
                        .Text = "月"
                    Case DayOfWeek.Saturday
                        .Text = "土"
                        .ForeColor = Color.Blue
                    Case DayOfWeek.Sunday
                        .Text = "日"
                        .ForeColor = Color.Red
                    Case DayOfWeek.Thursday
                        .Text = "木"
                    Case DayOfWeek.Tuesday
                        .Text = "火"
                    Case DayOfWeek.Wednesday
                        .Text = "水"
                End Select
            End With
        Catch ex As Exception
            Throw
        End Try
        Return objTemp
    End Function

    ''' <summary>
    ''' シート選択処理
    ''' </summary>
    ''' <param name="sender">イベントの発生源</param>
    ''' <param name="e">イベント発生時の状態</param>
    ''' <remarks></remarks>
    Private Sub eshList_CellClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs)
        ' Any click first closes the open tip. Cells without a tag from P_fncDisp, such as the
        ' header row, show nothing, and so do tags with detail number 0. Otherwise the tip opens
        ' near the lower-left corner of the clicked cell, 5 pixels inside it. It shows the title
        ' and four lines: time range, kind, contents and supplement.
        Try
            G_stcScInfo.objTip.CloseTip()

            If CType(sender, SheetEx)(e.Column, e.Row).Tag Is Nothing Then Exit Sub
            Dim objRtf As RichTipInfo

            ' Unboxes the RichTipInfo copy that P_fncDisp stored for this row.
            objRtf = CType(CType(sender, SheetEx)(e.Column, e.Row).Tag, RichTipInfo)
            With objRtf
                If .lngDetailNo = 0 Then Exit Sub

                Dim rtPosition As New Position(e.Column, e.Row)
                Dim rctPos As Rectangle

                ' PositionToRectangle gives the cell's rectangle in sheet coordinates, which
                ' ShowTip receives together with the sheet.
                rctPos = CType(sender, SheetEx).PositionToRectangle(rtPosition)

                G_stcScInfo.objTip.ShowTip(CType(sender, SheetEx),
                                           rctPos.Left + 5,
                                           rctPos.Bottom - 5,
                                           .strTitle,
                                           "【日時】" & .strPlanStart & "-" & .strPlanEnd &
                                           vbCrLf & "【種別】" & .strWorkKindNm &
                                           vbCrLf & "【内容】" & .strContents &
                                           vbCrLf & "【補足】" & .strSupplement,
                                           IconType.Info)
            End With
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' シートスクロール処理
    ''' </summary>
    ''' <param name="sender">イベントの発生源</param>
    ''' <param name="e">イベント発生時の状態</param>
    ''' <remarks></remarks>
    Private Sub eshList_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Closes the tip on scroll because the rows move out from under it.
        Try
            G_stcScInfo.objTip.CloseTip()
        Catch ex As Exception
            MsgBox(Me.Text & "でエラーが発生しました。" & vbCrLf & "内容：" & ex.Message, vbCritical, My.Application.Info.Title)
        End Try
    End Sub


    ''' <summary>
    ''' 注釈にする
    ''' </summary>
    ''' <param name="obj">制御パネル</param>
    ''' <returns>処理状態（成功時true）</returns>
    ''' <remarks></remarks>
    ''' <history>
    '''  2009.03.25 母体作成
    ''' </history>
    Private Function P_fncCreateNote(ByRef obj As Panel) As Boolean
        ' Fills the legend panel from SAT004. The calendar kinds that colour day sheets come
        ' first. Then, in every mode except MONTH, come the holiday kinds that colour plan rows.
        ' Each entry is a coloured mark label next to a text label, with colours stored as Win32
        ' values and converted by ColorTranslator.FromWin32.
        Dim clLeft As Integer = 0
        Dim clTop As Integer = 0
        Dim lngI As Integer = 0

        Try
            Dim strSql As StringBuilder
            Dim dtrData As System.Data.Common.DbDataReader
            strSql = New StringBuilder
            strSql.Append(vbCrLf).Append("SELECT ")                                         'SQL文本体
            strSql.Append(vbCrLf).Append("     FLG_ID")                                     'KIND_ID
            strSql.Append(vbCrLf).Append("    ,VALUE1")                                     'NAME
            strSql.Append(vbCrLf).Append("    ,VALUE2")                                     'B_COLOR
            strSql.Append(vbCrLf).Append("    ,VALUE3 ")                                    'F_COLOR
            strSql.Append(vbCrLf).Append("FROM SAT004")                                     'MLT_DATA テーブル
            ' Same KIND_CD that P_fncGetSqlBmt012 joins to get B_COLOR, so the legend shows the
            ' colours that non-zero calendar kinds get on day sheets.
            strSql.Append(vbCrLf).Append("WHERE KIND_CD = 'BMT012.KIND_ID'")
            strSql.Append(vbCrLf).Append("ORDER BY OUT_ORDER")
            '-----------------
            '   座標初期化
            '-----------------
            clLeft = G_stcScInfo.lblNoteLeft    '8
            clTop = G_stcScInfo.lblNoteTop      '4
            lngI = 0

            ' The inner Finally disposes the reader even if building a label throws.
            dtrData = G_objDbClient.ExecuteReader(strSql.ToString)
            Try
                Do While dtrData.Read
                    Dim lblMark As New Label
                    Dim lblText As New Label
                    '---------------------------------
                    '   Labelオブジェクトへの設定
                    '---------------------------------
                    lblMark.Size = New Size(G_stcScInfo.lblNoteWidth, G_stcScInfo.lblNoteHeight)     '20-20
                    lblText.Size = New Size(72, G_stcScInfo.lblNoteHeight)      '20
                    lblMark.Location = New Point(clLeft, clTop)
                    lblText.Location = New Point(clLeft + 40, clTop)
                    lblMark.Font = New Font("ＭＳ ゴシック", 9)
                    lblText.Font = New Font("ＭＳ ゴシック", 9)
                    lblMark.TextAlign = ContentAlignment.MiddleCenter
                    lblText.TextAlign = ContentAlignment.MiddleLeft
                    lblText.Text = dtrData.Item("VALUE1").ToString
                    lblMark.BackColor = ColorTranslator.FromWin32(ToInt(dtrData.Item("VALUE2")))
                    lblMark.ForeColor = ColorTranslator.FromWin32(ToInt(dtrData.Item("VALUE3")))
                    lblText.BackColor = obj.BackColor

                    obj.Controls.Add(lblMark)
                    obj.Controls.Add(lblText)

                    '座標設定
                    lngI += 1
                    ' Three legend entries fit per line. After every third entry the position
                    ' returns to the left and moves down by lblNoteLineStep; otherwise it steps
                    ' right by six mark widths. Each text label sits 40 pixels right of its mark.
                    If lngI Mod 3 = 0 Then
                        clLeft = G_stcScInfo.lblNoteLeft
                        clTop = clTop + G_stcScInfo.lblNoteLineStep
                    Else
                        ' Example with mark width w: entries 1, 2 and 3 start at lblNoteLeft,
                        ' lblNoteLeft + 6w and lblNoteLeft + 12w; entry 4 returns to lblNoteLeft
                        ' one line step lower.
                        clLeft = clLeft + G_stcScInfo.lblNoteWidth * 6
                    End If
                Loop
            Finally
                If dtrData IsNot Nothing Then dtrData.Dispose()
            End Try
            ' The holiday legend is added for every form type except MONTH.
            If Not P_enmFormType = frmREG120.FORM_TYPE.MONTH Then
                Dim lblCell As Label = Nothing
                Dim lblText As Label = Nothing
                strSql = New StringBuilder
                strSql.Append(vbCrLf).Append("SELECT ")                                         'SQL文本体
                strSql.Append(vbCrLf).Append("     FLG_ID")                                     'KIND_ID
                strSql.Append(vbCrLf).Append("    ,VALUE1")                                     'NAME
                strSql.Append(vbCrLf).Append("    ,VALUE2")                                     'B_COLOR
                strSql.Append(vbCrLf).Append("    ,VALUE3")                                    'F_COLOR
                strSql.Append(vbCrLf).Append("FROM SAT004")                                     'MLT_DATA テーブル
                ' Same KIND_CD that the HOLIDAY plan query joins for BACK_COLOR and FORE_COLOR, so
                ' these entries explain the plan-row colours.
                strSql.Append(vbCrLf).Append("WHERE KIND_CD = 'BDT122.HOLIDAY_ID'")
                strSql.Append(vbCrLf).Append("ORDER BY OUT_ORDER")
                dtrData = G_objDbClient.ExecuteReader(strSql.ToString)
                Try
                    '-----------------
                    '   座標初期化
                    '-----------------
                    clLeft = G_stcScInfo.eshNoteLeft    '8
                    clTop = G_stcScInfo.eshNoteTop      '4
                    lngI = 0
                    Do While dtrData.Read
                        lblCell = New Label
                        lblText = New Label
                        '---------------------------------
                        '   Labelオブジェクトへの設定
                        '---------------------------------
                        lblCell.Size = New Size(G_stcScInfo.eshNoteWidth, G_stcScInfo.eshNoteHeight)     '32-20
                        lblText.Size = New Size(152, G_stcScInfo.eshNoteHeight)      '20
                        lblCell.Location = New Point(clLeft, clTop)
                        lblText.Location = New Point(clLeft + 37, clTop)
                        lblCell.Font = New Font("ＭＳ ゴシック", 9)                                     'セルフォント
                        lblText.Font = New Font("ＭＳ ゴシック", 9)                                 '注釈フォント
                        lblCell.TextAlign = ContentAlignment.MiddleCenter                         'セル配置（センタリング）
                        lblText.TextAlign = ContentAlignment.MiddleLeft                       '注釈配置
                        lblText.Text = dtrData.Item("VALUE1").ToString                         '注釈
                        lblCell.BackColor = ColorTranslator.FromWin32(ToInt(dtrData.Item("VALUE2")))    'セル背景色
                        lblCell.ForeColor = ColorTranslator.FromWin32(ToInt(dtrData.Item("VALUE3")))
                        lblText.BackColor = obj.BackColor

                        obj.Controls.Add(lblCell)
                        obj.Controls.Add(lblText)
                        '座標設定
                        lngI += 1
                        ' Two holiday entries per line. After every second entry the position
                        ' returns to eshNoteLeft and moves down by eshNoteLineStep; otherwise it
                        ' steps right by six cell widths. Each text label sits 37 pixels right of
                        ' its cell label.
                        If lngI Mod 2 = 0 Then
                            clLeft = G_stcScInfo.eshNoteLeft
                            clTop = clTop + G_stcScInfo.eshNoteLineStep
                        Else
                            clLeft = clLeft + G_stcScInfo.eshNoteWidth * 6
                        End If
                    Loop
                Finally
                    If dtrData IsNot Nothing Then dtrData.Dispose()
                End Try
                lblCell = Nothing
            End If
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' 再表示処理
    ''' </summary>
    ''' <param name="blnClearOnly">クリアのみ行なう場合True</param>
    ''' <returns>処理状態 True:正常、False:異常</returns>
    ''' <remarks></remarks>
    Private Function P_fncDisp(Optional ByVal blnClearOnly As Boolean = False) As Boolean

        ' Central redisplay. It collects the sheets by name into a Hashtable keyed "1" to "42",
        ' clears them all with painting suspended, and stops there when blnClearOnly is set.
        ' Otherwise it validates the date and user code, records the month, places the month's
        ' days from the calendar query and fills plans from the plan query. The outer Finally
        ' re-enables painting on every path, including the early exits.
        Dim dtrData As System.Data.Common.DbDataReader
        Dim eshTarget As SheetEx
        Dim eshTempTarget As SheetEx
        Dim objControls() As Control
        Dim objSheets As New Hashtable

        Dim dtWorkDt As DateTime
        Dim dtPlanDt As DateTime

        Dim lngI, lngKeepIdx, lngRowMax As Integer
        Dim objRichTip As RichTipInfo

        Try
            If Not G_stcScInfo.objTip Is Nothing Then G_stcScInfo.objTip.CloseTip()
            'シートの取得
            For lngI = 0 To UBound(eshList) - 1
                ' Searches child controls as well. The keys follow grid order: "1" is the first
                ' week's Sunday and "8" the second week's Sunday.
                objControls = Me.Controls.Find("eshList" & String.Format("{0:00}", lngI + 1), True)
                If objControls.Length > 0 Then
                    objSheets.Add((lngI + 1).ToString, objControls(0))
                End If
            Next
            '画面クリア
            P_fncSheetAllRedraw(objSheets, False)
            For Each eshTarget In objSheets.Values
                Me.P_fncSheetFormat(eshTarget)
            Next
            ' The clear-only path records the user code, so validating the same empty code again
            ' does nothing; a full redisplay records the group code instead.
            If blnClearOnly Then
                P_strUserCd = iedUserCd.Text
                Exit Function
            Else
                P_strGroupCd = iedGroupCd.Text
            End If

            'チェック
            If Not G_fncNeedCheck(idaDispDay, "日付", True, Nothing, Nothing, False, False) Then Exit Function
            ' A failed check leaves the grid cleared.
            If Not G_fncNeedCheck(iedUserCd, btnUserCd.Text, True, Nothing, Nothing, True, False) Then Exit Function

            ' Written to shared session state; Load reads it back as the starting date of the next
            ' instance.
            G_stcScInfo.datDate = New Date(idaDispDay.Value.Year, idaDispDay.Value.Month, 1)

            '------------------------ロジック部------------------------------------------
            '休日情報
            dtrData = G_objDbClient.ExecuteReader(P_fncGetSqlBmt012(idaDispDay.Value.Date))
            Try
                ' Without calendar rows no day sheet is enabled, and the plan step is skipped as
                ' well.
                If dtrData.HasRows = False Then
                    Exit Function
                End If

                ' Only the first row's date is used for placement. Its weekday gives the starting
                ' key (Sunday 1 to Saturday 7), and each further row takes the next key, so the
                ' calendar rows must cover every date of the month in order. Example: a month
                ' starting on a Wednesday puts day 1 at key 4 and day 5 at key 8, the second
                ' week's Sunday. A 31-day month starting on a Saturday ends at key 37, within the
                ' 42 sheets.
                lngKeepIdx = 0
                Do While dtrData.Read
                    If lngKeepIdx = 0 Then
                        dtWorkDt = ToDate(dtrData.Item("HOLIDAY"))         '稼働日'
                        lngKeepIdx = dtWorkDt.DayOfWeek + 1
                    End If
                    'Sheetの位置にデータを表示
                    eshTempTarget = CType(objSheets(lngKeepIdx.ToString), SheetEx)
                    dtWorkDt = ToDate(dtrData.Item("HOLIDAY"))      '稼働日'
                    eshTempTarget.Enabled = True
                    ' The date in Tag is how P_fncFindSheet and the Excel export recognise this
                    ' day later.
                    eshTempTarget.Tag = dtWorkDt.Date
                    ' Kind 0 days are white with a lemon header; other kinds take B_COLOR from
                    ' SAT004, the colour shown in the legend.
                    If ToInt(dtrData.Item("KIND_ID").ToString) = 0 Then
                        eshTempTarget.BackColor = Color.White
                        eshTempTarget(0, 0).BackColor = Color.LemonChiffon
                    Else
                        eshTempTarget.BackColor = ColorTranslator.FromWin32(ToInt(dtrData.Item("B_COLOR").ToString))
                    End If
                    eshTempTarget(0, 0).Text = dtWorkDt.ToString("dd日  ")

                    ' DBNull.ToString returns an empty string. A day without a user calendar row,
                    ' and every day in HOLIDAY mode (whose shift columns are NULL), therefore
                    ' keeps just the day header.
                    If Not dtrData.Item("WORK_SHIFT1").ToString.CompareTo(String.Empty) = 0 Then
                        eshTempTarget(0, 0).Text &= dtrData.Item("WORK_START1").ToString & "-" & dtrData.Item("WORK_END1").ToString
                        ' The header row is 18 high for one shift line and 36 when a second shift
                        ' adds a second line.
                        eshTempTarget.Rows(0).Height = 18
                    End If
                    If Not dtrData.Item("WORK_SHIFT2").ToString.CompareTo(String.Empty) = 0 Then
                        eshTempTarget(0, 0).Text &= vbCrLf & Space(6)
                        eshTempTarget(0, 0).Text &= dtrData.Item("WORK_START2").ToString & "-" & dtrData.Item("WORK_END2").ToString
                        eshTempTarget.Rows(0).Height = 36
                    End If
                    ' Freezing row 0 keeps the day header visible when a day's plans scroll.
                    eshTempTarget.FreezeRows = 1
                    eshTempTarget.FreezeLine = New GridLine(GridLineStyle.Solid, Color.LightGray)
                    lngKeepIdx += 1
                Loop
            Finally
                If dtrData IsNot Nothing Then dtrData.Dispose()
            End Try


            '予定情報
            dtrData = G_objDbClient.ExecuteReader(P_fncGetSqlPlan(idaDispDay.Value.Date))
            Try
                ' dtPlanDt starts at the default Date, so the first row always triggers a sheet
                ' lookup and the placeholder sheet is replaced before anything is written to it.
                dtPlanDt = New Date
                eshTempTarget = New SheetEx
                lngRowMax = 0
                objRichTip = Nothing
                Do While dtrData.Read
                    ' Rows arrive ordered by PLAN_DT, so a change of date is the only point where
                    ' a new sheet is looked up and the row counter restarts. If the same date
                    ' appeared again later, it would restart at row 1 and overwrite that day's
                    ' rows.
                    If Not dtPlanDt.CompareTo(ToDate(dtrData.Item("PLAN_DT")).Date) = 0 Then
                        eshTempTarget = P_fncFindSheet(objSheets,
                                            ToDate(dtrData.Item("PLAN_DT")).Date)
                        ' Plans whose date has no sheet are skipped. dtPlanDt is not updated in
                        ' that case, so later rows with the same date search again and are skipped
                        ' too.
                        If eshTempTarget Is Nothing Then Continue Do
                        lngRowMax = 0
                    End If
                    ' Plans start at row 1, below the header. The eighth plan of a day reaches row
                    ' 8, past the initial rows 0 to 7, and adds a row; each later plan adds
                    ' another.
                    lngRowMax += 1
                    If lngRowMax >= eshTempTarget.MaxRows Then
                        eshTempTarget.MaxRows += 1
                    End If
                    'SheetExへの表示行を変更
                    eshTempTarget(0, lngRowMax).Text =
                        ToDate(dtrData.Item("PLAN_START")).ToString("HH:mm") & "-" &
                        ToDate(dtrData.Item("PLAN_END")).ToString("HH:mm") & vbCrLf &
                        dtrData.Item("DISP_VALUE").ToString
                    ' The cell text is the time range on one line and DISP_VALUE below it: plan
                    ' contents in MONTH mode, the user name in HOLIDAY mode. Top alignment and the
                    ' content height keep both lines visible.
                    eshTempTarget(0, lngRowMax).AlignVertical = GrapeCity.Win.ElTabelle.AlignVertical.Top
                    eshTempTarget.Rows(lngRowMax).Height = eshTempTarget.Rows(lngRowMax).MaxContentHeight

                    ' One variable is reset and refilled for each row; assigning it to Tag stores
                    ' a copy, so every cell keeps its own values.
                    objRichTip.Clear()
                    objRichTip.strTitle = dtrData.Item("TIP_TITLE").ToString
                    objRichTip.lngDetailNo = ToLong(dtrData.Item("DETAIL_NO").ToString)
                    objRichTip.strWorkKindNm = dtrData.Item("WORK_KIND_NM").ToString
                    objRichTip.strContents = dtrData.Item("CONTENTS").ToString
                    objRichTip.strSupplement = dtrData.Item("SUPPLEMENT").ToString
                    objRichTip.strPlanStart = ToDate(dtrData.Item("PLAN_START")).ToString("HH:mm")
                    objRichTip.strPlanEnd = ToDate(dtrData.Item("PLAN_END")).ToString("HH:mm")
                    eshTempTarget(0, lngRowMax).Tag = objRichTip

                    ' In HOLIDAY mode each plan cell takes the colours of its holiday kind, the
                    ' same colours as the second legend block.
                    If P_enmFormType = frmREG120.FORM_TYPE.HOLIDAY Then
                        eshTempTarget(0, lngRowMax).BackColor = System.Drawing.ColorTranslator.FromWin32(ToInt(dtrData.Item("BACK_COLOR").ToString))
                        eshTempTarget(0, lngRowMax).ForeColor = System.Drawing.ColorTranslator.FromWin32(ToInt(dtrData.Item("FORE_COLOR").ToString))
                    End If

                    ' Recorded only after a row is placed, so the next row can detect a change of
                    ' date.
                    dtPlanDt = ToDate(dtrData.Item("PLAN_DT")).Date
                Loop
            Finally
                If dtrData IsNot Nothing Then dtrData.Dispose()
            End Try

            '-------------------------------------------------------------------------------------
        Catch ex As Exception
            Throw
        Finally
            ' Re-enables painting on every exit path, matching the suspension at the start.
            P_fncSheetAllRedraw(objSheets, True)
        End Try

    End Function

    ''' <summary>
    ''' カレンダー具体SQL取得
    ''' </summary>
    ''' <returns>具体SQL</returns>
    ''' <remarks></remarks>
    Private Function P_fncGetSqlBmt012(ByVal dtDispDay As Date) As String
        ' Builds the calendar query for the whole month of dtDispDay. MONTH mode left-joins the
        ' user's own calendar rows on date to bring shift numbers and times, plus the kind
        ' colours. HOLIDAY mode uses the calendar alone and returns NULL shift columns. For any
        ' other form type the result is an empty string.
        Dim strSql As New StringBuilder
        Try
            Dim dtFrom As Date
            Dim dtTo As Date

            '取得日付範囲
            dtFrom = New Date(dtDispDay.Year, dtDispDay.Month, 1)
            ' Last day of the month is the first day of the next month minus one day: a 30-day
            ' month gives days 1 to 30, and a leap-year February gives days 1 to 29.
            dtTo = dtFrom.AddMonths(1).AddDays(-1)
            '検索系SQL設定
            If P_enmFormType = frmREG120.FORM_TYPE.MONTH Then
                '月表示の時は
                strSql.Append(vbCrLf).Append("SELECT ")                                         'SQL文本体
                strSql.Append(vbCrLf).Append("        BMT012.HOLIDAY")                          '日付
                strSql.Append(vbCrLf).Append("       ,BMT012.KIND_ID")                          'カレンダー種別
                strSql.Append(vbCrLf).Append("       ,BDT121.WORK_SHIFT1")                      'シフトNO1
                strSql.Append(vbCrLf).Append("       ,BDT121.WORK_START1")                      'シフト開始時間1
                strSql.Append(vbCrLf).Append("       ,BDT121.WORK_END1")                        'シフト終了時間1
                strSql.Append(vbCrLf).Append("       ,BDT121.WORK_SHIFT2")                      'シフトNO2
                strSql.Append(vbCrLf).Append("       ,BDT121.WORK_START2")                      'シフト開始時間2
                strSql.Append(vbCrLf).Append("       ,BDT121.WORK_END2")                        'シフト終了時間2
                strSql.Append(vbCrLf).Append("       ,SAT004.VALUE2 AS B_COLOR")                   'SAT004.B_COLOR
                strSql.Append(vbCrLf).Append("       ,SAT004.VALUE3 AS F_COLOR")                   'SAT004.F_COLOR
                strSql.Append(vbCrLf).Append("FROM")
                ' The first join is wrapped in parentheses so that the second LEFT JOIN applies to
                ' its result.
                strSql.Append(vbCrLf).Append("( BMT012")                                        'カレンダーテーブル
                strSql.Append(vbCrLf).Append("LEFT JOIN ")
                strSql.Append(vbCrLf).Append("(")
                strSql.Append(vbCrLf).Append("    SELECT * FROM BDT121 ")                           '担当者別カレンダーテーブル
                ' Filtering the user inside the subquery rather than in WHERE keeps calendar days
                ' the user has no row for; their shift columns come back NULL.
                strSql.Append(vbCrLf).Append("    WHERE  USER_CD = ").Append(UtilString.ToSql(iedUserCd.Text))  '条件（引数の担当者）
                strSql.Append(vbCrLf).Append(") AS BDT121")
                strSql.Append(vbCrLf).Append("ON ( BMT012.HOLIDAY = BDT121.WORK_DT ))")
                strSql.Append(vbCrLf).Append("LEFT JOIN ")
                strSql.Append(vbCrLf).Append("(")
                strSql.Append(vbCrLf).Append("    SELECT * FROM SAT004 ")                           'マルチデータテーブル
                strSql.Append(vbCrLf).Append("    WHERE KIND_CD = 'BMT012.KIND_ID' ")             'カレンダー種別
                strSql.Append(vbCrLf).Append(") AS SAT004")
                strSql.Append(vbCrLf).Append("ON ( BMT012.KIND_ID = SAT004.FLG_ID )")
                strSql.Append(vbCrLf).Append("WHERE BMT012.HOLIDAY   >= ").Append(UtilDate.ToSql(dtFrom, SqlDateMember.DateOnly))  '引数の開始日付
                strSql.Append(vbCrLf).Append("  AND BMT012.HOLIDAY   <= ").Append(UtilDate.ToSql(dtTo, SqlDateMember.DateOnly))  '引数の終了日付
                ' Date order is required because P_fncDisp places rows into consecutive sheets in
                ' result order.
                strSql.Append(vbCrLf).Append("ORDER BY BMT012.HOLIDAY")
            End If
            If P_enmFormType = frmREG120.FORM_TYPE.HOLIDAY Then
                '休日の時は
                strSql.Append(vbCrLf).Append("SELECT ")
                strSql.Append(vbCrLf).Append("        BMT012.HOLIDAY")
                strSql.Append(vbCrLf).Append("       ,BMT012.KIND_ID")
                ' Only the shift-number columns are returned. P_fncDisp reads the start and end
                ' columns only when a shift number is non-empty, which NULL never is.
                strSql.Append(vbCrLf).Append("       ,NULL AS WORK_SHIFT1")
                strSql.Append(vbCrLf).Append("       ,NULL AS WORK_SHIFT2")
                strSql.Append(vbCrLf).Append("       ,SAT004.VALUE2 AS B_COLOR")
                strSql.Append(vbCrLf).Append("       ,SAT004.VALUE3 AS F_COLOR")
                strSql.Append(vbCrLf).Append("FROM")
                strSql.Append(vbCrLf).Append("BMT012")                                          'カレンダーテーブル
                strSql.Append(vbCrLf).Append("LEFT JOIN ")
                strSql.Append(vbCrLf).Append("(")
                strSql.Append(vbCrLf).Append("    SELECT * FROM SAT004 ")                           'マルチデータテーブル
                strSql.Append(vbCrLf).Append("    WHERE KIND_CD = 'BMT012.KIND_ID' ")             'カレンダー種別
                strSql.Append(vbCrLf).Append(") AS SAT004")                                      'マルチテーブル
                strSql.Append(vbCrLf).Append("ON ( BMT012.KIND_ID = SAT004.FLG_ID )")
                strSql.Append(vbCrLf).Append("WHERE BMT012.HOLIDAY   >= ").Append(UtilDate.ToSql(dtFrom, SqlDateMember.DateOnly))  '引数の開始日付
                strSql.Append(vbCrLf).Append("  AND BMT012.HOLIDAY   <= ").Append(UtilDate.ToSql(dtTo, SqlDateMember.DateOnly))  '引数の終了日付
                strSql.Append(vbCrLf).Append("ORDER BY BMT012.HOLIDAY")
            End If
        Catch ex As Exception
            Throw
        End Try
        Return strSql.ToString
    End Function

    ''' <summary>
    ''' 予定情報SQL取得
    ''' </summary>
    ''' <returns>具体SQL</returns>
    ''' <remarks></remarks>
    Private Function P_fncGetSqlPlan(ByVal dtDispDay As Date) As String
        ' Builds the plan query for the month of dtDispDay. MONTH mode returns the user's plans
        ' with their contents as display text and a fixed tip title. HOLIDAY mode returns plans of
        ' every user whose holiday kind is not 0, shows the user name and colours each plan by
        ' holiday kind. It can also limit the rows to members of the group in iedGroupCd. Both
        ' sort by date first, as P_fncDisp needs; other form types give an empty string.
        Dim strSql As New StringBuilder
        Try
            Dim dtFrom As Date
            Dim dtTo As Date
            '取得日付範囲
            dtFrom = New Date(dtDispDay.Year, dtDispDay.Month, 1)
            dtTo = dtFrom.AddMonths(1).AddDays(-1)

            If P_enmFormType = frmREG120.FORM_TYPE.MONTH Then
                strSql.Append(vbCrLf).Append("SELECT")
                strSql.Append(vbCrLf).Append("     BDT122.PLAN_DT")
                strSql.Append(vbCrLf).Append("    ,BDT122.DETAIL_NO")
                strSql.Append(vbCrLf).Append("    ,BDT122.PLAN_START")
                strSql.Append(vbCrLf).Append("    ,BDT122.PLAN_END")
                strSql.Append(vbCrLf).Append("    ,BDT122.CONTENTS")
                strSql.Append(vbCrLf).Append("    ,BDT122.SUPPLEMENT")
                strSql.Append(vbCrLf).Append("    ,BDT122.CONTENTS AS DISP_VALUE")
                strSql.Append(vbCrLf).Append("    ,").Append(UtilString.ToSql("予定情報")).Append(" AS TIP_TITLE")
                strSql.Append(vbCrLf).Append("    ,BMT063.WORK_KIND_NM")
                strSql.Append(vbCrLf).Append("FROM BDT122")
                strSql.Append(vbCrLf).Append("LEFT JOIN")
                strSql.Append(vbCrLf).Append("(")
                strSql.Append(vbCrLf).Append("    SELECT * FROM BMT063")
                ' Deleted work kinds are filtered inside the subquery, so a plan with such a kind
                ' still appears, only with an empty kind name.
                strSql.Append(vbCrLf).Append("    WHERE BMT063.DEL_FLG = 0")
                strSql.Append(vbCrLf).Append(") AS BMT063")
                strSql.Append(vbCrLf).Append("ON ( BDT122.WORK_KIND_CD = BMT063.WORK_KIND_CD )")
                strSql.Append(vbCrLf).Append("WHERE BDT122.PLAN_DT   >= ").Append(UtilDate.ToSql(dtFrom, SqlDateMember.DateOnly))  '引数の開始日付
                strSql.Append(vbCrLf).Append("  AND BDT122.PLAN_DT   <= ").Append(UtilDate.ToSql(dtTo, SqlDateMember.DateOnly))  '引数の終了日付
                strSql.Append(vbCrLf).Append("  AND BDT122.USER_CD    = ").Append(UtilString.ToSql(iedUserCd.Text))
                strSql.Append(vbCrLf).Append("ORDER BY ")
                strSql.Append(vbCrLf).Append("     BDT122.PLAN_DT")         '日付
                strSql.Append(vbCrLf).Append("    ,BDT122.PLAN_START")
                strSql.Append(vbCrLf).Append("    ,BDT122.PLAN_END")
                strSql.Append(vbCrLf).Append("    ,BDT122.DETAIL_NO")
            End If
            If P_enmFormType = frmREG120.FORM_TYPE.HOLIDAY Then
                strSql.Append(vbCrLf).Append("SELECT")
                strSql.Append(vbCrLf).Append("     BDT122.PLAN_DT")
                strSql.Append(vbCrLf).Append("    ,BDT122.DETAIL_NO")
                strSql.Append(vbCrLf).Append("    ,BDT122.PLAN_START")
                strSql.Append(vbCrLf).Append("    ,BDT122.PLAN_END")
                strSql.Append(vbCrLf).Append("    ,BDT122.CONTENTS")
                strSql.Append(vbCrLf).Append("    ,BDT122.SUPPLEMENT")
                strSql.Append(vbCrLf).Append("    ,BMT001.USER_NM AS DISP_VALUE")
                strSql.Append(vbCrLf).Append("    ,BMT001.USER_CD")
                strSql.Append(vbCrLf).Append("    ,BMT001.USER_NM AS TIP_TITLE")
                strSql.Append(vbCrLf).Append("    ,BMT063.WORK_KIND_NM")
                strSql.Append(vbCrLf).Append("    ,SAT004.VALUE2 AS BACK_COLOR")
                strSql.Append(vbCrLf).Append("    ,SAT004.VALUE3 AS FORE_COLOR")
                strSql.Append(vbCrLf).Append("FROM")
                ' The nested parentheses chain three LEFT JOINs, each applying to the result of
                ' the previous one.
                strSql.Append(vbCrLf).Append("    ((BDT122")
                strSql.Append(vbCrLf).Append("LEFT JOIN")
                strSql.Append(vbCrLf).Append("(")
                strSql.Append(vbCrLf).Append("    SELECT * FROM BMT001")
                strSql.Append(vbCrLf).Append("    WHERE BMT001.DEL_FLG = 0")
                strSql.Append(vbCrLf).Append(") AS BMT001")
                strSql.Append(vbCrLf).Append("ON ( BDT122.USER_CD = BMT001.USER_CD ))")
                strSql.Append(vbCrLf).Append("LEFT JOIN")
                strSql.Append(vbCrLf).Append("(")
                strSql.Append(vbCrLf).Append("    SELECT * FROM BMT063")
                strSql.Append(vbCrLf).Append("    WHERE BMT063.DEL_FLG = 0")
                strSql.Append(vbCrLf).Append(") AS BMT063")
                strSql.Append(vbCrLf).Append("ON ( BDT122.WORK_KIND_CD = BMT063.WORK_KIND_CD ))")
                strSql.Append(vbCrLf).Append("LEFT JOIN")
                strSql.Append(vbCrLf).Append("(")
                strSql.Append(vbCrLf).Append("    SELECT * FROM SAT004")
                strSql.Append(vbCrLf).Append("    WHERE KIND_CD = 'BDT122.HOLIDAY_ID' ")
                strSql.Append(vbCrLf).Append(") AS SAT004")
                strSql.Append(vbCrLf).Append("ON ( BDT122.HOLIDAY_ID = SAT004.FLG_ID )")
                strSql.Append(vbCrLf).Append("WHERE BDT122.PLAN_DT   >= ").Append(UtilDate.ToSql(dtFrom, SqlDateMember.DateOnly))  '引数の開始日付
                strSql.Append(vbCrLf).Append("  AND BDT122.PLAN_DT   <= ").Append(UtilDate.ToSql(dtTo, SqlDateMember.DateOnly))  '引数の終了日付
                ' Plans with HOLIDAY_ID 0 are left out of this view.
                strSql.Append(vbCrLf).Append("  AND BDT122.HOLIDAY_ID <> ").Append(0)
                ' An empty group code drops the filter, so all users are listed. Otherwise EXISTS
                ' keeps only users with a BMT061 row for that group.
                If Not iedGroupCd.Text.CompareTo(String.Empty) = 0 Then
                    strSql.Append(vbCrLf).Append("  AND EXISTS ")
                    strSql.Append(vbCrLf).Append("            (")
                    strSql.Append(vbCrLf).Append("              SELECT * FROM BMT061")
                    strSql.Append(vbCrLf).Append("              WHERE BMT061.GROUP_CD = ").Append(UtilString.ToSql(iedGroupCd.Text))
                    strSql.Append(vbCrLf).Append("                AND BDT122.USER_CD = BMT061.USER_CD")
                    strSql.Append(vbCrLf).Append("            )")
                End If
                strSql.Append(vbCrLf).Append("ORDER BY")
                strSql.Append(vbCrLf).Append("     BDT122.PLAN_DT")         '日付
                strSql.Append(vbCrLf).Append("    ,BDT122.PLAN_START")
                strSql.Append(vbCrLf).Append("    ,BDT122.PLAN_END")
                ' Within one time slot, sorting by user code keeps the order of users' rows in a
                ' day cell stable between redisplays.
                strSql.Append(vbCrLf).Append("    ,BMT001.USER_CD")
            End If
        Catch ex As Exception
            Throw
        End Try
        Return strSql.ToString
    End Function

#End Region 'メソッド定義

End Class
