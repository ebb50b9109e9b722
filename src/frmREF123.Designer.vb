<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREF123
    Inherits QuaneNo.frmBase

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmREF123))
        Me.eshList = New TORVAVIK.Win.Controls.SheetEx
        Me.Label1 = New TORVAVIK.Win.Controls.LabelEx
        Me.lblWorkTimeColor = New TORVAVIK.Win.Controls.LabelEx
        Me.btnOutput = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnDisplay = New System.Windows.Forms.Button
        Me.btnCsvOutput = New System.Windows.Forms.Button
        Me.btnExcelOutput = New System.Windows.Forms.Button
        Me.btnMonth = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnWeek = New System.Windows.Forms.Button
        Me.btnReg = New System.Windows.Forms.Button
        Me.btnDay = New System.Windows.Forms.Button
        Me.btnForwardMonth = New System.Windows.Forms.Button
        Me.btnRevDay = New System.Windows.Forms.Button
        Me.idaDispDay = New TORVAVIK.Win.Controls.DateEx
        Me.btnRevMonth = New System.Windows.Forms.Button
        Me.btnForwardDay = New System.Windows.Forms.Button
        Me.iedGroupCd = New TORVAVIK.Win.Controls.EditEx
        Me.btnGroupCd = New System.Windows.Forms.Button
        Me.lblGroupNm = New TORVAVIK.Win.Controls.LabelEx
        Me.pnlNote = New System.Windows.Forms.Panel
        Me.lblNowTm = New TORVAVIK.Win.Controls.LabelEx
        Me.btnToday = New System.Windows.Forms.Button
        Me.balStatus = New GrapeCity.Win.Input.BalloonTip
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRunButton.SuspendLayout()
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedGroupCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNote.SuspendLayout()
        Me.SuspendLayout()
        '
        'eshList
        '
        Me.eshList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.eshList.AutoSort = False
        Me.eshList.Data = CType(resources.GetObject("eshList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshList.Location = New System.Drawing.Point(9, 37)
        Me.eshList.Name = "eshList"
        Me.eshList.Size = New System.Drawing.Size(988, 495)
        Me.eshList.SortAscString = "▲"
        Me.eshList.SortDescString = "▼"
        Me.eshList.SortString = TORVAVIK.Win.Controls.SheetEx.SortStrings.none
        Me.eshList.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(52, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "勤務時間"
        '
        'lblWorkTimeColor
        '
        Me.lblWorkTimeColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblWorkTimeColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWorkTimeColor.Location = New System.Drawing.Point(8, 4)
        Me.lblWorkTimeColor.Name = "lblWorkTimeColor"
        Me.lblWorkTimeColor.Size = New System.Drawing.Size(37, 20)
        Me.lblWorkTimeColor.TabIndex = 8
        Me.lblWorkTimeColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWorkTimeColor.UseMnemonic = False
        '
        'btnOutput
        '
        Me.btnOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOutput.BackColor = System.Drawing.Color.Navy
        Me.btnOutput.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnOutput.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnOutput.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOutput.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnOutput.Location = New System.Drawing.Point(80, 0)
        Me.btnOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(80, 24)
        Me.btnOutput.TabIndex = 1
        Me.btnOutput.Tag = "3"
        Me.btnOutput.Text = "出　力"
        Me.btnOutput.UseVisualStyleBackColor = False
        Me.btnOutput.Visible = False
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.BackColor = System.Drawing.Color.Navy
        Me.btnPrint.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnPrint.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPrint.Location = New System.Drawing.Point(0, 0)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 24)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Tag = "3"
        Me.btnPrint.Text = "印　刷"
        Me.btnPrint.UseVisualStyleBackColor = False
        Me.btnPrint.Visible = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.Navy
        Me.btnClear.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnClear.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnClear.Location = New System.Drawing.Point(320, 0)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(80, 24)
        Me.btnClear.TabIndex = 4
        Me.btnClear.Tag = "3"
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseVisualStyleBackColor = False
        Me.btnClear.Visible = False
        '
        'btnDisplay
        '
        Me.btnDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDisplay.BackColor = System.Drawing.Color.Navy
        Me.btnDisplay.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnDisplay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnDisplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDisplay.ForeColor = System.Drawing.Color.White
        Me.btnDisplay.Location = New System.Drawing.Point(400, 0)
        Me.btnDisplay.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDisplay.Name = "btnDisplay"
        Me.btnDisplay.Size = New System.Drawing.Size(80, 24)
        Me.btnDisplay.TabIndex = 5
        Me.btnDisplay.Tag = "3"
        Me.btnDisplay.Text = "再表示"
        Me.btnDisplay.UseVisualStyleBackColor = False
        '
        'btnCsvOutput
        '
        Me.btnCsvOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCsvOutput.BackColor = System.Drawing.Color.Navy
        Me.btnCsvOutput.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnCsvOutput.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnCsvOutput.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCsvOutput.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCsvOutput.Location = New System.Drawing.Point(240, 0)
        Me.btnCsvOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCsvOutput.Name = "btnCsvOutput"
        Me.btnCsvOutput.Size = New System.Drawing.Size(80, 24)
        Me.btnCsvOutput.TabIndex = 3
        Me.btnCsvOutput.Tag = "3"
        Me.btnCsvOutput.Text = "Csv出力"
        Me.btnCsvOutput.UseVisualStyleBackColor = False
        Me.btnCsvOutput.Visible = False
        '
        'btnExcelOutput
        '
        Me.btnExcelOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExcelOutput.BackColor = System.Drawing.Color.Navy
        Me.btnExcelOutput.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnExcelOutput.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnExcelOutput.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcelOutput.ForeColor = System.Drawing.Color.White
        Me.btnExcelOutput.Location = New System.Drawing.Point(160, 0)
        Me.btnExcelOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.btnExcelOutput.Name = "btnExcelOutput"
        Me.btnExcelOutput.Size = New System.Drawing.Size(80, 24)
        Me.btnExcelOutput.TabIndex = 2
        Me.btnExcelOutput.Tag = "3"
        Me.btnExcelOutput.Text = "Excel出力"
        Me.btnExcelOutput.UseVisualStyleBackColor = False
        '
        'btnMonth
        '
        Me.btnMonth.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMonth.BackColor = System.Drawing.Color.Green
        Me.btnMonth.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnMonth.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnMonth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMonth.ForeColor = System.Drawing.Color.LightGray
        Me.btnMonth.Location = New System.Drawing.Point(532, 0)
        Me.btnMonth.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMonth.Name = "btnMonth"
        Me.btnMonth.Size = New System.Drawing.Size(80, 24)
        Me.btnMonth.TabIndex = 6
        Me.btnMonth.Tag = "3"
        Me.btnMonth.Text = "月表示"
        Me.btnMonth.UseVisualStyleBackColor = False
        Me.btnMonth.Visible = False
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Navy
        Me.btnBack.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.ForeColor = System.Drawing.Color.LightGray
        Me.btnBack.Location = New System.Drawing.Point(852, 0)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(80, 24)
        Me.btnBack.TabIndex = 10
        Me.btnBack.Tag = "3"
        Me.btnBack.Text = "戻　る"
        Me.btnBack.UseVisualStyleBackColor = False
        Me.btnBack.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Navy
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(932, 0)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Tag = "3"
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnBack)
        Me.pnlRunButton.Controls.Add(Me.btnOutput)
        Me.pnlRunButton.Controls.Add(Me.btnPrint)
        Me.pnlRunButton.Controls.Add(Me.btnClose)
        Me.pnlRunButton.Controls.Add(Me.btnClear)
        Me.pnlRunButton.Controls.Add(Me.btnMonth)
        Me.pnlRunButton.Controls.Add(Me.btnDisplay)
        Me.pnlRunButton.Controls.Add(Me.btnWeek)
        Me.pnlRunButton.Controls.Add(Me.btnReg)
        Me.pnlRunButton.Controls.Add(Me.btnCsvOutput)
        Me.pnlRunButton.Controls.Add(Me.btnDay)
        Me.pnlRunButton.Controls.Add(Me.btnExcelOutput)
        Me.pnlRunButton.Location = New System.Drawing.Point(-3, 604)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(1012, 24)
        Me.pnlRunButton.TabIndex = 30
        Me.pnlRunButton.Tag = "3"
        '
        'btnWeek
        '
        Me.btnWeek.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWeek.BackColor = System.Drawing.Color.Green
        Me.btnWeek.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnWeek.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnWeek.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWeek.ForeColor = System.Drawing.Color.LightGray
        Me.btnWeek.Location = New System.Drawing.Point(612, 0)
        Me.btnWeek.Margin = New System.Windows.Forms.Padding(0)
        Me.btnWeek.Name = "btnWeek"
        Me.btnWeek.Size = New System.Drawing.Size(80, 24)
        Me.btnWeek.TabIndex = 7
        Me.btnWeek.Tag = "3"
        Me.btnWeek.Text = "週表示"
        Me.btnWeek.UseVisualStyleBackColor = False
        Me.btnWeek.Visible = False
        '
        'btnReg
        '
        Me.btnReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReg.BackColor = System.Drawing.Color.Navy
        Me.btnReg.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnReg.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnReg.Location = New System.Drawing.Point(772, 0)
        Me.btnReg.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(80, 24)
        Me.btnReg.TabIndex = 9
        Me.btnReg.Tag = "3"
        Me.btnReg.Text = "登　録"
        Me.btnReg.UseVisualStyleBackColor = False
        Me.btnReg.Visible = False
        '
        'btnDay
        '
        Me.btnDay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDay.BackColor = System.Drawing.Color.Green
        Me.btnDay.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnDay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnDay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDay.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnDay.Location = New System.Drawing.Point(692, 0)
        Me.btnDay.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDay.Name = "btnDay"
        Me.btnDay.Size = New System.Drawing.Size(80, 24)
        Me.btnDay.TabIndex = 8
        Me.btnDay.Tag = "3"
        Me.btnDay.Text = "日表示"
        Me.btnDay.UseVisualStyleBackColor = False
        Me.btnDay.Visible = False
        '
        'btnForwardMonth
        '
        Me.btnForwardMonth.Location = New System.Drawing.Point(192, 8)
        Me.btnForwardMonth.Name = "btnForwardMonth"
        Me.btnForwardMonth.Size = New System.Drawing.Size(32, 24)
        Me.btnForwardMonth.TabIndex = 4
        Me.btnForwardMonth.Text = ">>"
        Me.btnForwardMonth.UseVisualStyleBackColor = True
        '
        'btnRevDay
        '
        Me.btnRevDay.Location = New System.Drawing.Point(40, 8)
        Me.btnRevDay.Name = "btnRevDay"
        Me.btnRevDay.Size = New System.Drawing.Size(32, 24)
        Me.btnRevDay.TabIndex = 1
        Me.btnRevDay.Text = "<"
        Me.btnRevDay.UseVisualStyleBackColor = True
        '
        'idaDispDay
        '
        Me.idaDispDay.DisabledForeColor = System.Drawing.Color.Black
        Me.idaDispDay.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaDispDay.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaDispDay.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaDispDay.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.idaDispDay.Location = New System.Drawing.Point(72, 10)
        Me.idaDispDay.Name = "idaDispDay"
        Me.idaDispDay.Size = New System.Drawing.Size(88, 20)
        Me.idaDispDay.TabIndex = 2
        Me.idaDispDay.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.None
        Me.idaDispDay.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaDispDay.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 4, 26, 15, 15, 43, 187))
        '
        'btnRevMonth
        '
        Me.btnRevMonth.Location = New System.Drawing.Point(8, 8)
        Me.btnRevMonth.Name = "btnRevMonth"
        Me.btnRevMonth.Size = New System.Drawing.Size(32, 24)
        Me.btnRevMonth.TabIndex = 0
        Me.btnRevMonth.Text = "<<"
        Me.btnRevMonth.UseVisualStyleBackColor = True
        '
        'btnForwardDay
        '
        Me.btnForwardDay.Location = New System.Drawing.Point(160, 8)
        Me.btnForwardDay.Name = "btnForwardDay"
        Me.btnForwardDay.Size = New System.Drawing.Size(32, 24)
        Me.btnForwardDay.TabIndex = 3
        Me.btnForwardDay.Text = ">"
        Me.btnForwardDay.UseVisualStyleBackColor = True
        '
        'iedGroupCd
        '
        Me.iedGroupCd.AutoPad = False
        Me.iedGroupCd.HighlightText = True
        Me.iedGroupCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedGroupCd.LengthAsByte = True
        Me.iedGroupCd.Location = New System.Drawing.Point(448, 10)
        Me.iedGroupCd.MaxLength = 10
        Me.iedGroupCd.Name = "iedGroupCd"
        Me.iedGroupCd.PadString = Global.Microsoft.VisualBasic.ChrW(48)
        Me.iedGroupCd.Size = New System.Drawing.Size(72, 20)
        Me.iedGroupCd.TabIndex = 7
        Me.iedGroupCd.Tag = "GROUP_CD"
        Me.iedGroupCd.Text = "XXXXXXXXXX"
        Me.iedGroupCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.None
        Me.iedGroupCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'btnGroupCd
        '
        Me.btnGroupCd.BackColor = System.Drawing.Color.Green
        Me.btnGroupCd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnGroupCd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnGroupCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGroupCd.ForeColor = System.Drawing.Color.White
        Me.btnGroupCd.Location = New System.Drawing.Point(327, 8)
        Me.btnGroupCd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnGroupCd.Name = "btnGroupCd"
        Me.btnGroupCd.Size = New System.Drawing.Size(112, 24)
        Me.btnGroupCd.TabIndex = 6
        Me.btnGroupCd.Tag = "1"
        Me.btnGroupCd.Text = "ワークグループ"
        Me.btnGroupCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGroupCd.UseVisualStyleBackColor = False
        '
        'lblGroupNm
        '
        Me.lblGroupNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGroupNm.Location = New System.Drawing.Point(528, 10)
        Me.lblGroupNm.Name = "lblGroupNm"
        Me.lblGroupNm.Size = New System.Drawing.Size(256, 20)
        Me.lblGroupNm.TabIndex = 8
        Me.lblGroupNm.Tag = "GROUP_CD"
        Me.lblGroupNm.Text = "1234567890123456789012345678901234567890"
        Me.lblGroupNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlNote
        '
        Me.pnlNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNote.AutoScroll = True
        Me.pnlNote.BackColor = System.Drawing.Color.SeaShell
        Me.pnlNote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlNote.Controls.Add(Me.lblNowTm)
        Me.pnlNote.Controls.Add(Me.lblWorkTimeColor)
        Me.pnlNote.Controls.Add(Me.Label1)
        Me.pnlNote.Location = New System.Drawing.Point(8, 538)
        Me.pnlNote.Name = "pnlNote"
        Me.pnlNote.Size = New System.Drawing.Size(984, 60)
        Me.pnlNote.TabIndex = 251
        '
        'lblNowTm
        '
        Me.lblNowTm.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblNowTm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNowTm.ForeColor = System.Drawing.Color.White
        Me.lblNowTm.Location = New System.Drawing.Point(864, 36)
        Me.lblNowTm.Name = "lblNowTm"
        Me.lblNowTm.Size = New System.Drawing.Size(40, 20)
        Me.lblNowTm.TabIndex = 27
        Me.lblNowTm.Text = "09:30"
        Me.lblNowTm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNowTm.UseMnemonic = False
        Me.lblNowTm.Visible = False
        '
        'btnToday
        '
        Me.btnToday.Location = New System.Drawing.Point(232, 8)
        Me.btnToday.Name = "btnToday"
        Me.btnToday.Size = New System.Drawing.Size(56, 24)
        Me.btnToday.TabIndex = 5
        Me.btnToday.Text = "今日"
        Me.btnToday.UseVisualStyleBackColor = True
        '
        'frmREF123
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1006, 628)
        Me.Controls.Add(Me.btnToday)
        Me.Controls.Add(Me.iedGroupCd)
        Me.Controls.Add(Me.btnGroupCd)
        Me.Controls.Add(Me.lblGroupNm)
        Me.Controls.Add(Me.btnForwardMonth)
        Me.Controls.Add(Me.btnRevDay)
        Me.Controls.Add(Me.idaDispDay)
        Me.Controls.Add(Me.btnRevMonth)
        Me.Controls.Add(Me.btnForwardDay)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.eshList)
        Me.Controls.Add(Me.pnlNote)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmREF123"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "個人予定（日表示）"
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRunButton.ResumeLayout(False)
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedGroupCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNote.ResumeLayout(False)
        Me.pnlNote.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents eshList As TORVAVIK.Win.Controls.SheetEx
    Friend WithEvents Label1 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblWorkTimeColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnOutput As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnDisplay As System.Windows.Forms.Button
    Friend WithEvents btnCsvOutput As System.Windows.Forms.Button
    Friend WithEvents btnExcelOutput As System.Windows.Forms.Button
    Friend WithEvents btnMonth As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents btnWeek As System.Windows.Forms.Button
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents btnDay As System.Windows.Forms.Button
    Friend WithEvents btnForwardMonth As System.Windows.Forms.Button
    Friend WithEvents btnRevDay As System.Windows.Forms.Button
    Friend WithEvents idaDispDay As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents btnRevMonth As System.Windows.Forms.Button
    Friend WithEvents btnForwardDay As System.Windows.Forms.Button
    Friend WithEvents iedGroupCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents btnGroupCd As System.Windows.Forms.Button
    Friend WithEvents lblGroupNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents pnlNote As System.Windows.Forms.Panel
    Friend WithEvents btnToday As System.Windows.Forms.Button
    Friend WithEvents lblNowTm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents balStatus As GrapeCity.Win.Input.BalloonTip
End Class
