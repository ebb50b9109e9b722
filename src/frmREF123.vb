' Shows a one-day schedule grid in eshList: one row per active user, then name, start and end
' columns, then TIME_SPLIT quarter-hour columns for each of P_intMaxCol hours. Load reads the grid
' width, the work-time colour and the rounding codes from SAT001, builds the colour legend, and
' shows the first grid. After that, every date, group or activation change goes through P_fncDisp,
' which rebuilds the whole sheet. P_fncDisp paints each user's work periods, lays a coloured bar
' over each plan, and stores the plan's tip text in P_stcData by column and row. P_fncTimeCol
' turns each HH:mm time into a column index. The shared tip in G_stcScInfo opens on a cell click
' and closes when the form moves, deactivates or scrolls, or when the grid is rebuilt.
Imports System.Text

Imports TORVAVIK.OleDb
Imports TORVAVIK.Win
Imports GrapeCity.Win.ElTabelle

Public Class frmREF123

#Region "変数"
    Private objNmRangeColor As Color = Color.FromArgb(255, 255, 255, 255)
    ''' <summary>
    ''' Back and fore colours for the whole column of the current time, used only when the shown day
    ''' is today.
    ''' </summary>
    Private objNowTimeBColor As Color = Color.FromArgb(255, 49, 106, 197)
    Private objNowTimeFColor As Color = Color.FromArgb(255, 255, 255, 255)
    ''' <summary>
    ''' Number of hours the grid spans; the sheet gets START_COL + TIME_SPLIT * P_intMaxCol columns,
    ''' so 24 gives 3 + 96 = 99. Load replaces it with SAT001 CODE '0' when that row exists.
    ''' </summary>
    Private P_intMaxCol As Integer = 24

    ''' <summary>
    ''' Legend labels made by P_fncInitNotes, one per BMT063 work kind not flagged deleted, added to
    ''' the note panel.
    ''' </summary>
    Private lblWorkKindColor() As Label
    Private lblWorkKindValue() As Label

    ''' <summary>
    ''' Last date P_fncDisp displayed; idaDispDay_Validating compares against it so an unchanged
    ''' date does not rebuild the grid.
    ''' </summary>
    Private datDispDay As Date = G_objDbClient.Sysdate

    ''' <summary>
    ''' Rounding codes passed to P_fncTimeCol for start and end times: 1 rounds down to the quarter
    ''' hour, 2 rounds up, and any other value (the default 3) rounds up from 8 minutes past a
    ''' quarter. Load replaces them with SAT001 CODE '2' VALUE1 and VALUE2.
    ''' </summary>
    Private P_bytStartCode As Byte = 3
    Private P_bytEndCode As Byte = 3

    ''' <summary>
    ''' Tip caption and text per cell, indexed (column, row) to match eshList. P_fncDisp
    ''' re-dimensions it on every rebuild, so tips from the previous day are dropped.
    ''' </summary>
    Private P_stcData(,) As typData

    'セル書式
    Private Const DISP_DT As Integer = 7 '期間表示の列数
    ''' <summary>
    ''' Index of the first time column; columns 0 to 2 hold name, start and end.
    ''' </summary>
    Private Const START_COL As Integer = 3 '期間の開始位置
    ''' <summary>
    ''' P_fncTimeCol's rounding cases produce quarter offsets of 0 to 4, which fit this value of 4.
    ''' </summary>
    Private Const TIME_SPLIT As Integer = 4 '１時間単位の分割数

    'セルごとのチップ表示内容
    Private Structure typData
        ''' <summary>
        ''' Caption holds the user name; text holds time, kind, contents and supplement lines, built
        ''' in P_fncDisp.
        ''' </summary>
        Public strTipCaption As String
        Public strTipText As String
    End Structure
#End Region

#Region "初期処理"
    '*********************************************************************************
    ' 処理概要:　　         初期処理
    ' 引数      :　　         なし
    ' 戻り値    :　　         なし
    '*********************************************************************************
    Private Sub frmREF123_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The form stays disabled until settings are read and the first grid is built; the
            ' Finally re-enables it even when an error is shown.
            Me.Enabled = False
            '画面初期化
            Call P_fncInitNotes(pnlNote)
            '項目クリア
            Call G_fncClearControl(Me)
            '年月日
            Call G_fncSetInputManConfig(idaDispDay, 1)

            ' The tip object lives in the shared screen info so the click, scroll, move and
            ' rebuild code all reach one instance. It is created before P_fncDisp, which closes
            ' it.
            G_stcScInfo.objTip = New RichTip

            ' Date and group code start from the shared screen info, which P_fncDisp writes back,
            ' so reopening the screen returns to the last shown day.
            idaDispDay.Value = G_stcScInfo.datDate
            iedGroupCd.Text = G_stcScInfo.strGroupCd
            lblGroupNm.Text = G_fncCodeToName(MASTER_NO.GROUP, iedGroupCd, "", "")

            Dim drMax As Common.DbDataReader
            drMax = G_objDbClient.ExecuteReader( _
                     " SELECT VALUE1 FROM SAT001 WHERE KIND_CD = 'frmREF123' AND CODE = '0' ")
            Try
                ' When the setting row is missing, the field default stays in place.
                If drMax.Read Then
                    P_intMaxCol = drMax("VALUE1")
                End If
            Finally
                If drMax IsNot Nothing Then drMax.Dispose()
            End Try

            Dim drStCode As Common.DbDataReader
            drStCode = G_objDbClient.ExecuteReader( _
                     " SELECT VALUE1, VALUE2 FROM SAT001 WHERE KIND_CD = 'frmREF123' AND CODE = '2' ")
            Try
                ' VALUE1 becomes the start rounding code and VALUE2 the end rounding code.
                If drStCode.Read Then
                    P_bytStartCode = drStCode("VALUE1")
                    P_bytEndCode = drStCode("VALUE2")
                End If
            Finally
                If drStCode IsNot Nothing Then drStCode.Dispose()
            End Try

            ' First build. It runs after the settings above because column count and rounding
            ' depend on them.
            Call P_fncDisp()
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        Finally
            Me.Enabled = True
        End Try
    End Sub

#End Region

#Region "フォームアクティベート"
    Private Sub frmREF123_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Rebuilds on every activation, so the grid picks up plan changes made in other
            ' screens. It is skipped while the date box is empty, so no empty-date message
            ' appears.
            If idaDispDay.Value IsNot Nothing Then Call P_fncDisp()
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmREF123_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        Try
            ' An open tip would stay on screen detached from the form, so it is closed whenever
            ' focus leaves.
            G_stcScInfo.objTip.CloseTip()
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub frmREF123_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            ' Closed on move because the tip was placed at cell coordinates that no longer match.
            If G_stcScInfo.objTip IsNot Nothing Then G_stcScInfo.objTip.CloseTip()
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    '*********************************************************************************
    ' 処理概要:　　         Object Close
    ' 引数      :　　         なし
    ' 戻り値    :　　         なし
    '*********************************************************************************
    Private Sub frmREF123_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                Handles Me.FormClosed
        Try
            ' Closing, by btnClose or otherwise, ends here and releases the form.
            Dispose()
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "年月移動ボタン押下"
    '*********************************************************************************
    ' 処理概要:　　         日付移動ボタン押下処理
    ' 引数      :　　         なし
    ' 戻り値    :　　         なし
    '*********************************************************************************
    Private Sub MoveDay_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles btnForwardMonth.Click, btnRevDay.Click, btnRevMonth.Click, _
                btnToday.Click, btnForwardDay.Click
        Try
            If sender Is btnToday Then
                ' Today comes from the database server's clock and is reduced to its date by
                ' formatting and parsing back, so no time part reaches the date box.
                idaDispDay.Value = GrapeCity.Win.Input.DateTimeEx.ParseExact(G_objDbClient.Sysdate.ToString("yyyy/MM/dd"), "yyyy/MM/dd", Nothing)
            Else
                ' Relative moves need a date to move from; with none, the grid is emptied and the
                ' user is asked for a date.
                If IsNothing(idaDispDay.Value) Then
                    eshList.MaxRows = 0
                    Call G_fncMsgBox("日付を入力してください。", _
                                     MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, _
                                     My.Application.Info.Title)
                    idaDispDay.Focus()
                    Exit Sub
                Else
                    If sender Is btnRevDay Then idaDispDay.Value = idaDispDay.Value.AddDays(-1)
                    ' The two month-named buttons move by 7 days and the day buttons by 1; for
                    ' example, from the 10th, btnRevMonth gives the 3rd.
                    If sender Is btnRevMonth Then idaDispDay.Value = idaDispDay.Value.AddDays(-7)
                    If sender Is btnForwardDay Then idaDispDay.Value = idaDispDay.Value.AddDays(1)
                    If sender Is btnForwardMonth Then idaDispDay.Value = idaDispDay.Value.AddDays(7)
                End If
            End If

            Call P_fncDisp()
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "年月再取得"
    '*********************************************************************************
    ' 処理概要:　　         日付変更時の処理
    ' 引数      :　　         なし
    ' 戻り値    :　　         なし
    '*********************************************************************************
    Private Sub idaDispDay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles idaDispDay.Validating
        Try
            ' Leaving the box without changing the date does nothing. P_fncDisp also stores the
            ' day it shows in datDispDay, so a date already reached by the buttons is not rebuilt
            ' a second time.
            If datDispDay.CompareTo(idaDispDay.Value) = 0 Then Exit Sub

            ' An emptied date clears the grid and keeps focus on the box, instead of the message
            ' P_fncDisp would show.
            If IsNothing(idaDispDay.Value) Then
                eshList.MaxRows = 0
                idaDispDay.Focus()
            Else
                Call P_fncDisp()
            End If
            datDispDay = idaDispDay.Value
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "ワークグループ検索ボタン押下"
    '*********************************************************************************
    ' 処理概要:　　         ワークグループ検索ボタン押下処理
    ' 引数      :　　         なし
    ' 戻り値    :　　         なし
    '*********************************************************************************
    Private Sub btnGroupCd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGroupCd.Click
        Try
            Dim stcLst000RtnInfo As frmLST000.Lst000_Return

            ' Opens the group picker and disposes its form straight after. The grid is rebuilt
            ' only when a group was actually chosen.
            stcLst000RtnInfo = frmLST000.F_fncShow(MASTER_NO.GROUP, "", "", "", False)
            frmLST000.Dispose()
            If stcLst000RtnInfo.blnReturn Then
                iedGroupCd.Text = stcLst000RtnInfo.strCode
                lblGroupNm.Text = stcLst000RtnInfo.strName
                Call P_fncDisp()
            End If
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "基本情報チェック"
    '*********************************************************************************
    ' 処理概要:　　         基本情報入力チェック処理
    ' 引数      :　　         なし
    ' 戻り値    :　　         なし
    '*********************************************************************************
    Private Sub iedGroupCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
                Handles iedGroupCd.Validating
        Try
            ' An empty code clears the name, and the rebuild below then lists all users. Otherwise
            ' the code is zero-padded to the box's MaxLength (with MaxLength 4, 12 becomes 0012)
            ' before the master lookup fills the name.
            If sender.Text.CompareTo(String.Empty) = 0 Then
                lblGroupNm.Text = String.Empty
            Else
                'ワークグループＣＤ
                sender.Text = sender.Text.PadLeft(sender.MaxLength, "0")

                'ワークグループＣＤマスタの存在チェックとワークグループ名称の取得
                lblGroupNm.Text = G_fncCodeToName(MASTER_NO.GROUP, iedGroupCd, btnGroupCd.Text, "")
            End If

            ' Rebuilds whether or not the code changed, so the list always matches the code in the
            ' box.
            Call P_fncDisp()
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "Excel出力ボタン押下"
    '*********************************************************************************
    ' 処理概要:　　         Excel出力ボタン押下処理
    ' 引数      :　　         なし
    ' 戻り値    :　　         なし
    '*********************************************************************************
    Private Sub btnExcelOutput_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles btnExcelOutput.Click
        Try
            ' MaxRows is 0 after an emptied date or a rebuild that found no users, so there is
            ' nothing to export.
            If eshList.MaxRows = 0 Then
                Call G_fncMsgBox("該当データが存在しません。", _
                 MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
            Else
                Cursor = Cursors.WaitCursor

                ' Writes the sheet as shown, including merges and colours, under the given title.
                G_fncElTabelleSaveXlsFile(eshList, "個人予定（日表示）", True, -1, -1, False)
            End If
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                    My.Application.Info.Title)
        Finally
            ' The Finally restores the cursor after both success and error.
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "再表示ボタン押下"
    '*********************************************************************************
    ' 処理概要:　　         個人予定の再表示処理
    ' 引数      :　　         なし
    ' 戻り値    :　　         なし
    '*********************************************************************************
    Private Sub btnDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles btnDisplay.Click
        Try
            Call P_fncDisp()
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "フォーム Close"
    '*********************************************************************************
    ' 処理概要:　　         フォーム Close
    ' 引数      :　　         なし
    ' 戻り値    :　　         なし
    '*********************************************************************************
    Private Sub btnMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles btnClose.Click
        Try
            ' Closing raises FormClosed, which disposes the form.
            Close()
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "名称範囲クリック"
    '*********************************************************************************
    ' 処理概要:　　         リストをクリックした時、セルの予定内容をチップで表示
    ' 引数      :　　         e = セルのクリック付加情報 (row,col 等)
    ' 戻り値    :　　         なし
    '*********************************************************************************
    Private Sub eshList_CellClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) _
                Handles eshList.CellClick
        Dim intRow As Integer
        Dim intCol As Integer

        Try
            intRow = e.Row
            intCol = e.Column

            If G_stcScInfo.objTip IsNot Nothing Then G_stcScInfo.objTip.CloseTip()

            ' VB treats Nothing as equal to an empty string, so cells no plan covered, which the
            ' ReDim in P_fncDisp left as Nothing, show no tip.
            If P_stcData(e.Column, e.Row).strTipText = "" Then Exit Sub

            ' The tip is anchored 10 and 7 pixels inside the top-left corner of the clicked cell,
            ' using the caption and text P_fncDisp stored for that cell.
            G_stcScInfo.objTip.ShowTip(eshList, _
                                       eshList.PositionToRectangle(New Position(intCol, intRow)).X + 10, _
                                       eshList.PositionToRectangle(New Position(intCol, intRow)).Y + 7, _
                                       P_stcData(intCol, intRow).strTipCaption, _
                                       P_stcData(intCol, intRow).strTipText, _
                                       GrapeCity.Win.ElTabelle.IconType.None)
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub eshList_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles eshList.Scroll
        Try
            ' Scrolling moves cells away from the tip's fixed position, so the tip is closed.
            G_stcScInfo.objTip.CloseTip()
        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                    "でエラーが発生しました。" & vbCrLf & _
                    "内容：" & objException.Message, _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub
#End Region

#Region "画面初期処理 - P_fncInitNotes"

    '*********************************************************************************
    ' 機能      :  画面下部の説明（勤務時間・勤務区分の色）を表示する
    ' 返り値    :  常に False
    ' 機能説明  :  
    ' 備考      :  
    '*********************************************************************************
    Private Function P_fncInitNotes( _
                     ByRef obj As Panel _
                    ) As Boolean

        Dim intStartLeft As Integer = 0
        Dim intStartTop As Integer = 0
        Dim i As Integer = 0

        Try
            '勤務時間
            Dim drColor As Common.DbDataReader
            ' SAT001 CODE '1' holds the work-time colour as a Win32 colour value; without that row
            ' a fixed fallback value is used. P_fncDisp reads this colour back from
            ' lblWorkTimeColor when painting work hours, so this must run before the first
            ' display.
            drColor = G_objDbClient.ExecuteReader( _
                     " SELECT VALUE1 FROM SAT001 WHERE KIND_CD = 'frmREF123' AND CODE = '1' ")
            Try
                If drColor.Read Then
                    lblWorkTimeColor.BackColor = ColorTranslator.FromWin32(drColor("VALUE1"))
                Else
                    lblWorkTimeColor.BackColor = ColorTranslator.FromWin32(16744448)
                End If
            Finally
                If drColor IsNot Nothing Then drColor.Dispose()
            End Try

            Dim strSQL As StringBuilder
            strSQL = New StringBuilder
            strSQL.Append(vbCrLf).Append("SELECT ")
            strSQL.Append(vbCrLf).Append("     DISP_COLOR")
            strSQL.Append(vbCrLf).Append("    ,DISP_FCOLOR")
            strSQL.Append(vbCrLf).Append("    ,WORK_KIND_NM")
            strSQL.Append(vbCrLf).Append("FROM BMT063")
            strSQL.Append(vbCrLf).Append("WHERE DEL_FLG = 0")
            strSQL.Append(vbCrLf).Append("ORDER BY WORK_KIND_CD")

            Dim dr As Common.DbDataReader
            dr = G_objDbClient.ExecuteReader(strSQL.ToString)
            Try
                ' Legend labels start to the right of the work-time sample at left 200, top 4.
                intStartLeft = 200
                intStartTop = 4
                i = 0

                ' Starting from an empty array keeps lblWorkKindColor from being Nothing even when
                ' BMT063 has no active rows.
                ReDim lblWorkKindColor(-1)
                While dr.Read
                    ' Grows by one per row. Each label takes the kind's own back and fore colours
                    ' from the same BMT063 columns that P_fncDisp uses for plan bars, so the
                    ' legend matches the grid.
                    ReDim Preserve lblWorkKindColor(i)
                    lblWorkKindColor(i) = New Label
                    lblWorkKindColor(i).BackColor = ColorTranslator.FromWin32(dr("DISP_COLOR") & "")
                    lblWorkKindColor(i).ForeColor = ColorTranslator.FromWin32(dr("DISP_FCOLOR") & "")
                    lblWorkKindColor(i).Size = New Size(72, 20)
                    lblWorkKindColor(i).Location = New Point(intStartLeft, intStartTop)
                    lblWorkKindColor(i).Name = i.ToString
                    lblWorkKindColor(i).TextAlign = ContentAlignment.MiddleCenter
                    lblWorkKindColor(i).Font = New Font("ＭＳ ゴシック", 9)
                    lblWorkKindColor(i).Text = dr("WORK_KIND_NM") & ""

                    obj.Controls.Add(lblWorkKindColor(i))

                    i += 1
                    ' Four labels per line, 120 pixels apart (left 200, 320, 440, 560). After the
                    ' fourth, the next label returns to left 200 and moves 24 pixels lower; for
                    ' example, the fifth label (i = 4) sits at 200, 28.
                    If i Mod 4 = 0 Then
                        intStartLeft = 200
                        intStartTop += 24
                    Else
                        intStartLeft += 120
                    End If

                End While
            Finally
                If dr IsNot Nothing Then dr.Dispose()
            End Try

        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                             "でエラーが発生しました。" & vbCrLf & _
                             "内容：" & objException.Message, _
                             MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                             My.Application.Info.Title)
        End Try
    End Function
#End Region

#Region "一覧表示 - P_fncDisp"

    '*********************************************************************************
    ' 機能      :  一覧表示（担当者ごとに１行、１時間を TIME_SPLIT 列に分けて勤務時間と予定を表示する）
    ' 返り値    :  True:正常
    ' 機能説明  :  ワークグループ指定時はそのメンバー、未指定時は全担当者を表示する
    ' 備考      :  
    '*********************************************************************************
    Private Function P_fncDisp() As Boolean

        Dim strSql As StringBuilder
        Dim dtDay As Date
        Dim intRow As Integer
        Dim intCol As Integer
        Dim objRows As New Dictionary(Of String, Integer)
        Dim objNames As New Dictionary(Of String, String)

        Try
            ' The cells are about to change, so any tip showing old content is closed first.
            If G_stcScInfo.objTip IsNot Nothing Then G_stcScInfo.objTip.CloseTip()

            '日付空の場合
            If IsNothing(idaDispDay.Value) Then
                eshList.MaxRows = 0
                Call G_fncMsgBox("日付を入力してください。", _
                                 MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, _
                                 My.Application.Info.Title)
                idaDispDay.Focus()
                Exit Function
            End If

            Cursor = Cursors.WaitCursor
            ' Redraw stays off while the sheet is rebuilt cell by cell. The Finally turns it back
            ' on and restores the cursor on every exit, including the empty-date exit above and
            ' any error.
            eshList.Redraw = False

            ' .Date drops any time part, so the SQL day filters and the today check compare whole
            ' days.
            dtDay = idaDispDay.Value.Date
            ' Load and idaDispDay_Validating compare against these, so the same day is not read again.
            G_stcScInfo.datDate = dtDay
            datDispDay = dtDay

            '列・見出しの設定
            eshList.MaxColumns = 0
            ' Rows and columns are reset to zero before the new column count is set, so each
            ' rebuild starts from an empty sheet.
            eshList.MaxRows = 0
            ' For example, with P_intMaxCol 24 this gives 3 + 4 * 24 = 99 columns, indices 0 to
            ' 98.
            eshList.MaxColumns = START_COL + TIME_SPLIT * P_intMaxCol
            eshList.RowHeaders.Visible = False
            ' Name, start and end stay visible while the time columns scroll.
            eshList.FreezeColumns = START_COL
            eshList.ColumnHeaders(0).Value = "氏　名"
            eshList.ColumnHeaders(1).Value = "開始"
            eshList.ColumnHeaders(2).Value = "終了"
            eshList.Columns(0).Width = 110
            eshList.Columns(1).Width = 44
            eshList.Columns(2).Width = 44
            For intCol = START_COL To eshList.MaxColumns - 1
                eshList.Columns(intCol).Width = 12
                ' At the first column of each hour, the header cells of its four quarter columns
                ' are merged and labelled with the hour. Column 7 gives (7 - 3) \ 4 = 1, so
                ' columns 7 to 10 read 01; with more than 24 hours the labels continue as 24, 25
                ' and so on.
                If (intCol - START_COL) Mod TIME_SPLIT = 0 Then
                    eshList.ColumnHeaders.Merge(New Range(intCol, 0, intCol + TIME_SPLIT - 1, 0))
                    eshList.ColumnHeaders(intCol).Value = String.Format("{0:00}", (intCol - START_COL) \ TIME_SPLIT)
                End If
            Next

            '担当者と勤務時間を取得
            strSql = New StringBuilder
            strSql.Append(vbCrLf).Append("SELECT")
            strSql.Append(vbCrLf).Append("     BMT001.USER_CD")
            strSql.Append(vbCrLf).Append("    ,BMT001.USER_NM")
            strSql.Append(vbCrLf).Append("    ,BDT121.WORK_START1")
            strSql.Append(vbCrLf).Append("    ,BDT121.WORK_END1")
            strSql.Append(vbCrLf).Append("    ,BDT121.WORK_START2")
            strSql.Append(vbCrLf).Append("    ,BDT121.WORK_END2")
            strSql.Append(vbCrLf).Append("FROM BMT001")
            strSql.Append(vbCrLf).Append("LEFT JOIN")
            strSql.Append(vbCrLf).Append("(")
            strSql.Append(vbCrLf).Append("    SELECT * FROM BDT121")
            strSql.Append(vbCrLf).Append("    WHERE WORK_DT = @p0")
            strSql.Append(vbCrLf).Append(") AS BDT121")
            strSql.Append(vbCrLf).Append("ON ( BMT001.USER_CD = BDT121.USER_CD )")
            strSql.Append(vbCrLf).Append("WHERE BMT001.DEL_FLG = 0")
            ' With a work-group code only the group's members are listed.
            If iedGroupCd.Text <> "" Then
                strSql.Append(vbCrLf).Append("  AND EXISTS ( SELECT * FROM BMT061")
                strSql.Append(vbCrLf).Append("               WHERE BMT061.GROUP_CD = @p1")
                strSql.Append(vbCrLf).Append("                 AND BMT061.USER_CD = BMT001.USER_CD )")
            End If
            strSql.Append(vbCrLf).Append("ORDER BY BMT001.USER_CD")

            Dim dr As Common.DbDataReader
            dr = G_objDbClient.ExecuteReader(strSql.ToString, dtDay, iedGroupCd.Text)
            Try
                ' Each user is appended as a new last row. Row index and name are remembered by
                ' user code, so the plan query below can find the row and the tip caption. The
                ' LEFT JOIN keeps users with no work record for the day; their start and end cells
                ' stay empty.
                While dr.Read
                    intRow = eshList.MaxRows
                    eshList.MaxRows = intRow + 1
                    objRows(dr("USER_CD").ToString) = intRow
                    objNames(dr("USER_CD").ToString) = dr("USER_NM").ToString
                    eshList(0, intRow).Text = dr("USER_NM").ToString
                    eshList(1, intRow).Text = dr("WORK_START1").ToString
                    ' The end shown is the second period's end when there is one.
                    eshList(2, intRow).Text = IIf(dr("WORK_END2").ToString <> "", dr("WORK_END2"), dr("WORK_END1")).ToString

                    '勤務時間を塗る
                    For Each strPeriod As String In New String() {"1", "2"}
                        ' A period missing its start or end is not painted. Otherwise its rounded
                        ' start and end columns are clamped into the time area; for example, 09:20
                        ' to 17:50 with the default code 3 paints columns 40 to 73, which is 09:15
                        ' to 17:45.
                        If dr("WORK_START" & strPeriod).ToString = "" OrElse dr("WORK_END" & strPeriod).ToString = "" Then Continue For
                        For intCol = Math.Max(P_fncTimeCol(dr("WORK_START" & strPeriod).ToString, 0, P_bytStartCode), START_COL) To _
                                     Math.Min(P_fncTimeCol(dr("WORK_END" & strPeriod).ToString, 1, P_bytEndCode), eshList.MaxColumns - 1)
                            eshList(intCol, intRow).BackColor = lblWorkTimeColor.BackColor
                        Next
                    Next
                End While
            Finally
                If dr IsNot Nothing Then dr.Dispose()
            End Try

            ' Sized once the user rows are known, with at least one row so the array exists even
            ' with no users. Every tip starts out empty on each rebuild.
            ReDim P_stcData(eshList.MaxColumns - 1, Math.Max(eshList.MaxRows - 1, 0))

            '予定を取得
            strSql = New StringBuilder
            strSql.Append(vbCrLf).Append("SELECT")
            strSql.Append(vbCrLf).Append("     BDT122.USER_CD")
            strSql.Append(vbCrLf).Append("    ,BDT122.PLAN_START")
            strSql.Append(vbCrLf).Append("    ,BDT122.PLAN_END")
            strSql.Append(vbCrLf).Append("    ,BDT122.CONTENTS")
            strSql.Append(vbCrLf).Append("    ,BDT122.SUPPLEMENT")
            strSql.Append(vbCrLf).Append("    ,BMT063.WORK_KIND_NM")
            strSql.Append(vbCrLf).Append("    ,BMT063.DISP_COLOR")
            strSql.Append(vbCrLf).Append("    ,BMT063.DISP_FCOLOR")
            strSql.Append(vbCrLf).Append("FROM BDT122")
            strSql.Append(vbCrLf).Append("LEFT JOIN BMT063")
            strSql.Append(vbCrLf).Append("ON ( BDT122.WORK_KIND_CD = BMT063.WORK_KIND_CD )")
            strSql.Append(vbCrLf).Append("WHERE BDT122.PLAN_DT = @p0")
            strSql.Append(vbCrLf).Append("ORDER BY BDT122.USER_CD, BDT122.PLAN_START, BDT122.DETAIL_NO")

            dr = G_objDbClient.ExecuteReader(strSql.ToString, dtDay)
            Try
                While dr.Read
                    ' Plans of users not in the grid, such as those outside the chosen group or
                    ' deleted, are skipped.
                    If Not objRows.ContainsKey(dr("USER_CD").ToString) Then Continue While
                    intRow = objRows(dr("USER_CD").ToString)

                    ' Plan times are reduced to HH:mm, the form P_fncTimeCol parses and the tip
                    ' text shows.
                    Dim strStart As String = TORVAVIK.Common.Utility.UtilDate.ToDate(dr("PLAN_START")).ToString("HH:mm")
                    Dim strEnd As String = TORVAVIK.Common.Utility.UtilDate.ToDate(dr("PLAN_END")).ToString("HH:mm")
                    ' The start is kept inside the time area and the end at or after the start, so
                    ' a short plan still gets one cell. For example, 10:00 to 10:05 with code 3
                    ' gives start 43 and end 42, which is raised to 43.
                    Dim intStart As Integer = Math.Min(Math.Max(P_fncTimeCol(strStart, 0, P_bytStartCode), START_COL), eshList.MaxColumns - 1)
                    Dim intEnd As Integer = Math.Min(Math.Max(P_fncTimeCol(strEnd, 1, P_bytEndCode), intStart), eshList.MaxColumns - 1)
                    ' A plan that ends on the next day runs to the last column.
                    If TORVAVIK.Common.Utility.UtilDate.ToDate(dr("PLAN_END")).Date > dtDay Then intEnd = eshList.MaxColumns - 1

                    eshList.Merge(New Range(intStart, intRow, intEnd, intRow))
                    eshList(intStart, intRow).Text = dr("CONTENTS").ToString
                    ' Rows arrive ordered by user, start and detail number, so where plans
                    ' overlap, the later plan's colours and tip overwrite the cells an earlier one
                    ' set.
                    For intCol = intStart To intEnd
                        eshList(intCol, intRow).BackColor = ColorTranslator.FromWin32(dr("DISP_COLOR") & "")
                        eshList(intCol, intRow).ForeColor = ColorTranslator.FromWin32(dr("DISP_FCOLOR") & "")
                        ' eshList_CellClick shows this tip for any cell of the bar.
                        P_stcData(intCol, intRow).strTipCaption = objNames(dr("USER_CD").ToString)
                        P_stcData(intCol, intRow).strTipText = "【日時】" & strStart & "-" & strEnd & vbCrLf & _
                                                               "【種別】" & dr("WORK_KIND_NM") & vbCrLf & _
                                                               "【内容】" & dr("CONTENTS") & vbCrLf & _
                                                               "【補足】" & dr("SUPPLEMENT")
                    Next
                End While
            Finally
                If dr IsNot Nothing Then dr.Dispose()
            End Try

            '本日は現在時刻の列に色を付ける
            If dtDay = G_objDbClient.Sysdate.Date Then
                ' The current time is rounded down to its quarter, as a start time; for example,
                ' 14:37 gives 14 * 4 + 2 + 3 = 61. The check below skips the colouring when the
                ' grid has fewer hours than the clock.
                intCol = P_fncTimeCol(G_objDbClient.Sysdate.ToString("HH:mm"), 0, 1)
                If intCol < eshList.MaxColumns Then
                    eshList.Columns(intCol).BackColor = objNowTimeBColor
                    eshList.Columns(intCol).ForeColor = objNowTimeFColor
                End If
            End If

            ' Thin lines in the user's sheet line colour on every cell edge.
            eshList.SetBorder(New Range("*:*"), New BorderLine(G_stcUserInfo.objSheetLineColor, BorderLineStyle.Thin), Borders.All)
            ' Opens scrolled to the morning.
            eshList.TopLeft = New Position(START_COL + 8 * TIME_SPLIT, 0)

            Return True

        Catch objException As Exception
            ' Errors are rethrown so each caller's own handler shows the message; the Finally
            ' still restores drawing and the cursor.
            Throw
        Finally
            eshList.Redraw = True
            Cursor = Cursors.Default
        End Try
    End Function

#End Region

#Region "時間列算出"

    '*********************************************************************************
    ' 機能      :  時間列算出
    ' 返り値    :  時刻に対応する列番号（時刻未入力時は 1）
    ' 機能説明  :  
    ' 備考      :  
    '*********************************************************************************
    Private Function P_fncTimeCol( _
                     ByVal strTime As String, _
                     ByVal bytFlg As Byte, _
                     ByVal bytCode As Byte _
                    ) As Integer

        Dim intCol As Integer
        Dim intHour As Integer
        Dim intMinute As Integer

        Try
            ' 1 is the result for a blank time. It is also the result for any time whose parse
            ' fails below, because the catch shows the error and leaves this value.
            P_fncTimeCol = 1

            If Trim(strTime) = "" Then Exit Function

            ' Expects the hour at characters 0-1 and the minute at 3-4, as in 09:20; a shorter or
            ' non-numeric string raises an error that the catch reports.
            intHour = CType(strTime.Substring(0, 2), Integer)
            intMinute = CType(strTime.Substring(3, 2), Integer)

            ' For minute 20, code 1 gives 1 (20 / 15 truncated), code 2 gives 2 (rounded up), and
            ' the default gives 1 because 20 is only 5 past 15. Results run from 0 to 4, where 4
            ' lands on the first quarter of the next hour.
            Select Case bytCode
                Case 1
                    '15分単位で切り捨て
                    intCol = Fix(intMinute / 15)
                Case 2
                    '15分単位で切り上げ
                    intCol = Math.Ceiling(intMinute / 15)
                Case Else
                    '15分単位で８分以上切り上げ
                    Select Case intMinute
                        ' More than 7 minutes past a quarter moves to the next quarter: 53 gives
                        ' 4, but 52 gives 3 because 52 - 45 = 7 is not more than 7.
                        Case Is > 45
                            If (intMinute - 45) > 7 Then
                                intCol = 4
                            Else
                                intCol = 3
                            End If
                        Case Is > 30
                            If (intMinute - 30) > 7 Then
                                intCol = 3
                            Else
                                intCol = 2
                            End If
                        Case Is > 15
                            If (intMinute - 15) > 7 Then
                                intCol = 2
                            Else
                                intCol = 1
                            End If
                        Case Is > 7
                            ' Minutes 8 to 15 fall here and give 1; minutes 0 to 7 give 0.
                            intCol = 1
                        Case Else
                            intCol = 0
                    End Select
            End Select

            intCol += START_COL

            ' An end time marks the quarter boundary the period stops at, so the last painted
            ' column is the one before it; an end of 17:45 lands on the 17:30 quarter, column 73.
            If bytFlg = 1 Then
                intCol = intCol - 1
            End If

            ' For example, start 09:20 with the default code gives 9 * 4 + 1 + 3 = 40, whose
            ' header is hour 09, second quarter.
            P_fncTimeCol = intHour * TIME_SPLIT + intCol

        Catch objException As Exception
            Call G_fncMsgBox(Me.Text & _
                             "でエラーが発生しました。" & vbCrLf & _
                             "内容：" & objException.Message, _
                             MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                             My.Application.Info.Title)
        End Try
    End Function

#End Region

End Class
