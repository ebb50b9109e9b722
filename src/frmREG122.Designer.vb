<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREG122
    Inherits frmBase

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmREG122))
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnDisplay = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnDel = New System.Windows.Forms.Button
        Me.btnReg = New System.Windows.Forms.Button
        Me.spcMain = New System.Windows.Forms.SplitContainer
        Me.eshList = New TORVAVIK.Win.Controls.SheetEx
        Me.spcContents = New System.Windows.Forms.SplitContainer
        Me.eshView = New TORVAVIK.Win.Controls.SheetEx
        Me.lblInfo = New System.Windows.Forms.Label
        Me.grpPlan = New System.Windows.Forms.GroupBox
        Me.btnContents = New System.Windows.Forms.Button
        Me.grpReplace = New System.Windows.Forms.GroupBox
        Me.chkInHoliday = New TORVAVIK.Win.Controls.CheckBoxEx
        Me.lblSpan = New TORVAVIK.Win.Controls.LabelEx
        Me.chkWeek = New TORVAVIK.Win.Controls.CheckBoxEx
        Me.LabelEx4 = New TORVAVIK.Win.Controls.LabelEx
        Me.idaPlanDtFrom = New TORVAVIK.Win.Controls.DateEx
        Me.iedWeek = New TORVAVIK.Win.Controls.EditEx
        Me.chkReplace = New TORVAVIK.Win.Controls.CheckBoxEx
        Me.idaPlanDtTo = New TORVAVIK.Win.Controls.DateEx
        Me.lblInHoliday = New TORVAVIK.Win.Controls.LabelEx
        Me.LabelEx6 = New TORVAVIK.Win.Controls.LabelEx
        Me.iedSupplement = New TORVAVIK.Win.Controls.EditEx
        Me.lblContents = New TORVAVIK.Win.Controls.LabelEx
        Me.lblWorkKind = New TORVAVIK.Win.Controls.LabelEx
        Me.icoWorkKind = New TORVAVIK.Win.Controls.ComboEx
        Me.LabelEx3 = New TORVAVIK.Win.Controls.LabelEx
        Me.idaPlanEndTime = New TORVAVIK.Win.Controls.DateEx
        Me.LabelEx2 = New TORVAVIK.Win.Controls.LabelEx
        Me.idaPlanStartTime = New TORVAVIK.Win.Controls.DateEx
        Me.LabelEx1 = New TORVAVIK.Win.Controls.LabelEx
        Me.radHolidayWork = New TORVAVIK.Win.Controls.RadioButtonEx
        Me.radHoliday = New TORVAVIK.Win.Controls.RadioButtonEx
        Me.radNormal = New TORVAVIK.Win.Controls.RadioButtonEx
        Me.idaPlanDt = New TORVAVIK.Win.Controls.DateEx
        Me.lblPlanDt = New TORVAVIK.Win.Controls.LabelEx
        Me.lblNormal = New TORVAVIK.Win.Controls.LabelEx
        Me.lblHoliday = New TORVAVIK.Win.Controls.LabelEx
        Me.lblHolidayWork = New TORVAVIK.Win.Controls.LabelEx
        Me.iedContents = New TORVAVIK.Win.Controls.EditEx
        Me.icoContents = New TORVAVIK.Win.Controls.ComboEx
        Me.idaDispDay = New TORVAVIK.Win.Controls.DateEx
        Me.btnRevMonth = New System.Windows.Forms.Button
        Me.btnForwardMonth = New System.Windows.Forms.Button
        Me.iedUserCd = New TORVAVIK.Win.Controls.EditEx
        Me.btnUserCd = New System.Windows.Forms.Button
        Me.lblUserNm = New TORVAVIK.Win.Controls.LabelEx
        Me.MenuContext = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolMenuInsert = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolMenuHide = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolMenuDisp = New System.Windows.Forms.ToolStripMenuItem
        Me.pic00 = New System.Windows.Forms.PictureBox
        Me.pic03 = New System.Windows.Forms.PictureBox
        Me.pic01 = New System.Windows.Forms.PictureBox
        Me.pnlRunButton.SuspendLayout()
        Me.spcMain.Panel1.SuspendLayout()
        Me.spcMain.Panel2.SuspendLayout()
        Me.spcMain.SuspendLayout()
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcContents.Panel1.SuspendLayout()
        Me.spcContents.Panel2.SuspendLayout()
        Me.spcContents.SuspendLayout()
        CType(Me.eshView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPlan.SuspendLayout()
        Me.grpReplace.SuspendLayout()
        CType(Me.idaPlanDtFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaPlanDtTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedSupplement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoWorkKind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaPlanEndTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaPlanStartTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaPlanDt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedContents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.icoContents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuContext.SuspendLayout()
        CType(Me.pic00, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic01, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnDisplay)
        Me.pnlRunButton.Controls.Add(Me.btnBack)
        Me.pnlRunButton.Controls.Add(Me.btnDel)
        Me.pnlRunButton.Controls.Add(Me.btnReg)
        Me.pnlRunButton.Location = New System.Drawing.Point(-4, 564)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(968, 24)
        Me.pnlRunButton.TabIndex = 1
        Me.pnlRunButton.Tag = "3"
        '
        'btnDisplay
        '
        Me.btnDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDisplay.BackColor = System.Drawing.Color.Navy
        Me.btnDisplay.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnDisplay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnDisplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDisplay.ForeColor = System.Drawing.Color.White
        Me.btnDisplay.Location = New System.Drawing.Point(420, 0)
        Me.btnDisplay.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDisplay.Name = "btnDisplay"
        Me.btnDisplay.Size = New System.Drawing.Size(80, 24)
        Me.btnDisplay.TabIndex = 6
        Me.btnDisplay.Tag = "3"
        Me.btnDisplay.Text = "再表示"
        Me.btnDisplay.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Navy
        Me.btnBack.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.ForeColor = System.Drawing.Color.White
        Me.btnBack.Location = New System.Drawing.Point(880, 0)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(80, 24)
        Me.btnBack.TabIndex = 3
        Me.btnBack.Tag = "3"
        Me.btnBack.Text = "閉じる"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'btnDel
        '
        Me.btnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDel.BackColor = System.Drawing.Color.Green
        Me.btnDel.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnDel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDel.ForeColor = System.Drawing.Color.White
        Me.btnDel.Location = New System.Drawing.Point(640, 0)
        Me.btnDel.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(80, 24)
        Me.btnDel.TabIndex = 0
        Me.btnDel.Tag = "3"
        Me.btnDel.Text = "削　除"
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'btnReg
        '
        Me.btnReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReg.BackColor = System.Drawing.Color.Navy
        Me.btnReg.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnReg.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReg.ForeColor = System.Drawing.Color.White
        Me.btnReg.Location = New System.Drawing.Point(720, 0)
        Me.btnReg.Margin = New System.Windows.Forms.Padding(0)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(80, 24)
        Me.btnReg.TabIndex = 1
        Me.btnReg.Tag = "3"
        Me.btnReg.Text = "登　録"
        Me.btnReg.UseVisualStyleBackColor = False
        '
        'spcMain
        '
        Me.spcMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spcMain.Location = New System.Drawing.Point(4, 32)
        Me.spcMain.Name = "spcMain"
        '
        'spcMain.Panel1
        '
        Me.spcMain.Panel1.Controls.Add(Me.eshList)
        '
        'spcMain.Panel2
        '
        Me.spcMain.Panel2.Controls.Add(Me.spcContents)
        Me.spcMain.Size = New System.Drawing.Size(944, 528)
        Me.spcMain.SplitterDistance = 350
        Me.spcMain.TabIndex = 2
        '
        'eshList
        '
        Me.eshList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshList.AutoSort = False
        Me.eshList.Data = CType(resources.GetObject("eshList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshList.Location = New System.Drawing.Point(4, 4)
        Me.eshList.Name = "eshList"
        Me.eshList.Size = New System.Drawing.Size(343, 520)
        Me.eshList.SortAscString = "▲"
        Me.eshList.SortDescString = "▼"
        Me.eshList.SortString = TORVAVIK.Win.Controls.SheetEx.SortStrings.UpDown
        Me.eshList.TabIndex = 2
        '
        'spcContents
        '
        Me.spcContents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spcContents.Location = New System.Drawing.Point(0, 0)
        Me.spcContents.Name = "spcContents"
        Me.spcContents.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcContents.Panel1
        '
        Me.spcContents.Panel1.Controls.Add(Me.eshView)
        Me.spcContents.Panel1.Controls.Add(Me.lblInfo)
        '
        'spcContents.Panel2
        '
        Me.spcContents.Panel2.Controls.Add(Me.grpPlan)
        Me.spcContents.Size = New System.Drawing.Size(590, 528)
        Me.spcContents.SplitterDistance = 248
        Me.spcContents.TabIndex = 0
        '
        'eshView
        '
        Me.eshView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshView.AutoSort = False
        Me.eshView.Data = CType(resources.GetObject("eshView.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshView.Location = New System.Drawing.Point(4, 28)
        Me.eshView.Name = "eshView"
        Me.eshView.Size = New System.Drawing.Size(580, 216)
        Me.eshView.SortAscString = "▲"
        Me.eshView.SortDescString = "▼"
        Me.eshView.SortString = TORVAVIK.Win.Controls.SheetEx.SortStrings.UpDown
        Me.eshView.TabIndex = 4
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInfo.Location = New System.Drawing.Point(4, 4)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(576, 20)
        Me.lblInfo.TabIndex = 6
        Me.lblInfo.Tag = ""
        Me.lblInfo.Text = "2009/10/10"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpPlan
        '
        Me.grpPlan.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPlan.BackColor = System.Drawing.SystemColors.Control
        Me.grpPlan.Controls.Add(Me.btnContents)
        Me.grpPlan.Controls.Add(Me.grpReplace)
        Me.grpPlan.Controls.Add(Me.LabelEx6)
        Me.grpPlan.Controls.Add(Me.iedSupplement)
        Me.grpPlan.Controls.Add(Me.lblContents)
        Me.grpPlan.Controls.Add(Me.lblWorkKind)
        Me.grpPlan.Controls.Add(Me.icoWorkKind)
        Me.grpPlan.Controls.Add(Me.LabelEx3)
        Me.grpPlan.Controls.Add(Me.idaPlanEndTime)
        Me.grpPlan.Controls.Add(Me.LabelEx2)
        Me.grpPlan.Controls.Add(Me.idaPlanStartTime)
        Me.grpPlan.Controls.Add(Me.LabelEx1)
        Me.grpPlan.Controls.Add(Me.radHolidayWork)
        Me.grpPlan.Controls.Add(Me.radHoliday)
        Me.grpPlan.Controls.Add(Me.radNormal)
        Me.grpPlan.Controls.Add(Me.idaPlanDt)
        Me.grpPlan.Controls.Add(Me.lblPlanDt)
        Me.grpPlan.Controls.Add(Me.lblNormal)
        Me.grpPlan.Controls.Add(Me.lblHoliday)
        Me.grpPlan.Controls.Add(Me.lblHolidayWork)
        Me.grpPlan.Controls.Add(Me.iedContents)
        Me.grpPlan.Controls.Add(Me.icoContents)
        Me.grpPlan.Location = New System.Drawing.Point(0, -4)
        Me.grpPlan.Name = "grpPlan"
        Me.grpPlan.Size = New System.Drawing.Size(581, 275)
        Me.grpPlan.TabIndex = 2
        Me.grpPlan.TabStop = False
        '
        'btnContents
        '
        Me.btnContents.FlatAppearance.BorderSize = 0
        Me.btnContents.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnContents.Image = CType(resources.GetObject("btnContents.Image"), System.Drawing.Image)
        Me.btnContents.Location = New System.Drawing.Point(536, 108)
        Me.btnContents.Name = "btnContents"
        Me.btnContents.Size = New System.Drawing.Size(28, 28)
        Me.btnContents.TabIndex = 100
        Me.btnContents.TabStop = False
        Me.btnContents.Tag = "1"
        Me.btnContents.UseVisualStyleBackColor = True
        '
        'grpReplace
        '
        Me.grpReplace.BackColor = System.Drawing.SystemColors.Control
        Me.grpReplace.Controls.Add(Me.lblSpan)
        Me.grpReplace.Controls.Add(Me.chkWeek)
        Me.grpReplace.Controls.Add(Me.LabelEx4)
        Me.grpReplace.Controls.Add(Me.idaPlanDtFrom)
        Me.grpReplace.Controls.Add(Me.iedWeek)
        Me.grpReplace.Controls.Add(Me.chkReplace)
        Me.grpReplace.Controls.Add(Me.idaPlanDtTo)
        Me.grpReplace.Controls.Add(Me.lblInHoliday)
        Me.grpReplace.Controls.Add(Me.chkInHoliday)
        Me.grpReplace.ForeColor = System.Drawing.Color.Black
        Me.grpReplace.Location = New System.Drawing.Point(8, 208)
        Me.grpReplace.Name = "grpReplace"
        Me.grpReplace.Size = New System.Drawing.Size(564, 60)
        Me.grpReplace.TabIndex = 21
        Me.grpReplace.TabStop = False
        '
        'chkInHoliday
        '
        Me.chkInHoliday.AutoSize = True
        Me.chkInHoliday.Location = New System.Drawing.Point(420, 26)
        Me.chkInHoliday.Modified = False
        Me.chkInHoliday.Name = "chkInHoliday"
        Me.chkInHoliday.Size = New System.Drawing.Size(72, 16)
        Me.chkInHoliday.TabIndex = 26
        Me.chkInHoliday.Text = "休日含む"
        Me.chkInHoliday.UseVisualStyleBackColor = True
        '
        'lblSpan
        '
        Me.lblSpan.AutoSize = True
        Me.lblSpan.Location = New System.Drawing.Point(20, 28)
        Me.lblSpan.Name = "lblSpan"
        Me.lblSpan.Size = New System.Drawing.Size(29, 12)
        Me.lblSpan.TabIndex = 106
        Me.lblSpan.Text = "期間"
        '
        'chkWeek
        '
        Me.chkWeek.AutoSize = True
        Me.chkWeek.Location = New System.Drawing.Point(292, 26)
        Me.chkWeek.Modified = False
        Me.chkWeek.Name = "chkWeek"
        Me.chkWeek.Size = New System.Drawing.Size(48, 16)
        Me.chkWeek.TabIndex = 24
        Me.chkWeek.Text = "毎週"
        Me.chkWeek.UseVisualStyleBackColor = True
        '
        'LabelEx4
        '
        Me.LabelEx4.AutoSize = True
        Me.LabelEx4.Location = New System.Drawing.Point(152, 28)
        Me.LabelEx4.Name = "LabelEx4"
        Me.LabelEx4.Size = New System.Drawing.Size(17, 12)
        Me.LabelEx4.TabIndex = 104
        Me.LabelEx4.Text = "～"
        '
        'idaPlanDtFrom
        '
        Me.idaPlanDtFrom.DisabledForeColor = System.Drawing.SystemColors.Control
        Me.idaPlanDtFrom.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaPlanDtFrom.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaPlanDtFrom.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaPlanDtFrom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.idaPlanDtFrom.Location = New System.Drawing.Point(56, 24)
        Me.idaPlanDtFrom.Name = "idaPlanDtFrom"
        Me.idaPlanDtFrom.Size = New System.Drawing.Size(88, 20)
        Me.idaPlanDtFrom.TabIndex = 22
        Me.idaPlanDtFrom.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaPlanDtFrom.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaPlanDtFrom.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 4, 26, 15, 15, 43, 187))
        '
        'iedWeek
        '
        Me.iedWeek.AutoPad = False
        Me.iedWeek.DisabledBackColor = System.Drawing.Color.Black
        Me.iedWeek.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.iedWeek.HighlightText = True
        Me.iedWeek.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedWeek.LengthAsByte = True
        Me.iedWeek.Location = New System.Drawing.Point(344, 24)
        Me.iedWeek.MaxLength = 60
        Me.iedWeek.Name = "iedWeek"
        Me.iedWeek.PadString = "0"c
        Me.iedWeek.Size = New System.Drawing.Size(48, 20)
        Me.iedWeek.TabIndex = 25
        Me.iedWeek.Text = "月曜日"
        Me.iedWeek.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedWeek.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'chkReplace
        '
        Me.chkReplace.AutoSize = True
        Me.chkReplace.Location = New System.Drawing.Point(8, 0)
        Me.chkReplace.Modified = False
        Me.chkReplace.Name = "chkReplace"
        Me.chkReplace.Size = New System.Drawing.Size(72, 16)
        Me.chkReplace.TabIndex = 21
        Me.chkReplace.Text = "連続登録"
        Me.chkReplace.UseVisualStyleBackColor = True
        '
        'idaPlanDtTo
        '
        Me.idaPlanDtTo.DisabledForeColor = System.Drawing.SystemColors.Control
        Me.idaPlanDtTo.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaPlanDtTo.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaPlanDtTo.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaPlanDtTo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.idaPlanDtTo.Location = New System.Drawing.Point(180, 24)
        Me.idaPlanDtTo.Name = "idaPlanDtTo"
        Me.idaPlanDtTo.Size = New System.Drawing.Size(88, 20)
        Me.idaPlanDtTo.TabIndex = 23
        Me.idaPlanDtTo.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaPlanDtTo.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaPlanDtTo.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 4, 26, 15, 15, 43, 187))
        '
        'lblInHoliday
        '
        Me.lblInHoliday.AutoSize = True
        Me.lblInHoliday.Location = New System.Drawing.Point(436, 27)
        Me.lblInHoliday.Name = "lblInHoliday"
        Me.lblInHoliday.Size = New System.Drawing.Size(53, 12)
        Me.lblInHoliday.TabIndex = 107
        Me.lblInHoliday.Text = "休日含む"
        '
        'LabelEx6
        '
        Me.LabelEx6.AutoSize = True
        Me.LabelEx6.Location = New System.Drawing.Point(8, 148)
        Me.LabelEx6.Name = "LabelEx6"
        Me.LabelEx6.Size = New System.Drawing.Size(29, 12)
        Me.LabelEx6.TabIndex = 19
        Me.LabelEx6.Text = "補足"
        '
        'iedSupplement
        '
        Me.iedSupplement.AcceptsReturn = True
        Me.iedSupplement.AutoPad = False
        Me.iedSupplement.DisabledForeColor = System.Drawing.Color.Black
        Me.iedSupplement.HighlightText = True
        Me.iedSupplement.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedSupplement.LengthAsByte = True
        Me.iedSupplement.Location = New System.Drawing.Point(76, 144)
        Me.iedSupplement.MaxLength = 160
        Me.iedSupplement.Multiline = True
        Me.iedSupplement.Name = "iedSupplement"
        Me.iedSupplement.PadString = "0"c
        Me.iedSupplement.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.iedSupplement.Size = New System.Drawing.Size(496, 56)
        Me.iedSupplement.TabIndex = 20
        Me.iedSupplement.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedSupplement.TextVAlign = GrapeCity.Win.Input.AlignVertical.Top
        '
        'lblContents
        '
        Me.lblContents.AutoSize = True
        Me.lblContents.Location = New System.Drawing.Point(8, 116)
        Me.lblContents.Name = "lblContents"
        Me.lblContents.Size = New System.Drawing.Size(29, 12)
        Me.lblContents.TabIndex = 16
        Me.lblContents.Text = "内容"
        '
        'lblWorkKind
        '
        Me.lblWorkKind.AutoSize = True
        Me.lblWorkKind.Location = New System.Drawing.Point(8, 84)
        Me.lblWorkKind.Name = "lblWorkKind"
        Me.lblWorkKind.Size = New System.Drawing.Size(53, 12)
        Me.lblWorkKind.TabIndex = 14
        Me.lblWorkKind.Text = "予定種別"
        '
        'icoWorkKind
        '
        Me.icoWorkKind.DescriptionAutoFit = False
        Me.icoWorkKind.DisabledForeColor = System.Drawing.Color.Black
        Me.icoWorkKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.icoWorkKind.DropDownWidth = 112
        Me.icoWorkKind.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.icoWorkKind.IntegralHeight = False
        Me.icoWorkKind.LengthAsByte = False
        Me.icoWorkKind.Location = New System.Drawing.Point(76, 80)
        Me.icoWorkKind.MaxLength = 0
        Me.icoWorkKind.Name = "icoWorkKind"
        Me.icoWorkKind.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.icoWorkKind.Size = New System.Drawing.Size(112, 20)
        Me.icoWorkKind.TabIndex = 15
        Me.icoWorkKind.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoWorkKind.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.icoWorkKind.Value = ""
        '
        'LabelEx3
        '
        Me.LabelEx3.AutoSize = True
        Me.LabelEx3.Location = New System.Drawing.Point(192, 52)
        Me.LabelEx3.Name = "LabelEx3"
        Me.LabelEx3.Size = New System.Drawing.Size(53, 12)
        Me.LabelEx3.TabIndex = 10
        Me.LabelEx3.Text = "予定時間"
        '
        'idaPlanEndTime
        '
        Me.idaPlanEndTime.DisabledForeColor = System.Drawing.Color.Black
        Me.idaPlanEndTime.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("HH:mm", "", "")
        Me.idaPlanEndTime.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Left, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.idaPlanEndTime.Format = New GrapeCity.Win.Input.DateFormat("HH:mm", "", "")
        Me.idaPlanEndTime.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaPlanEndTime.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.idaPlanEndTime.Location = New System.Drawing.Point(344, 48)
        Me.idaPlanEndTime.Name = "idaPlanEndTime"
        Me.idaPlanEndTime.Size = New System.Drawing.Size(40, 20)
        Me.idaPlanEndTime.TabIndex = 13
        Me.idaPlanEndTime.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaPlanEndTime.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaPlanEndTime.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 4, 26, 15, 15, 43, 187))
        '
        'LabelEx2
        '
        Me.LabelEx2.AutoSize = True
        Me.LabelEx2.Location = New System.Drawing.Point(320, 52)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.Size = New System.Drawing.Size(17, 12)
        Me.LabelEx2.TabIndex = 12
        Me.LabelEx2.Text = "～"
        Me.LabelEx2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'idaPlanStartTime
        '
        Me.idaPlanStartTime.DisabledForeColor = System.Drawing.Color.Black
        Me.idaPlanStartTime.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("HH:mm", "", "")
        Me.idaPlanStartTime.DropDown = New GrapeCity.Win.Input.DropDown(GrapeCity.Win.Input.ButtonPosition.Left, False, GrapeCity.Win.Input.Visibility.NotShown, System.Windows.Forms.FlatStyle.System)
        Me.idaPlanStartTime.Format = New GrapeCity.Win.Input.DateFormat("HH:mm", "", "")
        Me.idaPlanStartTime.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaPlanStartTime.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.idaPlanStartTime.Location = New System.Drawing.Point(272, 48)
        Me.idaPlanStartTime.Name = "idaPlanStartTime"
        Me.idaPlanStartTime.Size = New System.Drawing.Size(40, 20)
        Me.idaPlanStartTime.TabIndex = 11
        Me.idaPlanStartTime.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaPlanStartTime.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaPlanStartTime.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 4, 26, 15, 15, 43, 187))
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.Location = New System.Drawing.Point(8, 24)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(53, 12)
        Me.LabelEx1.TabIndex = 0
        Me.LabelEx1.Text = "登録種別"
        '
        'radHolidayWork
        '
        Me.radHolidayWork.AutoSize = True
        Me.radHolidayWork.Location = New System.Drawing.Point(236, 20)
        Me.radHolidayWork.Modified = False
        Me.radHolidayWork.Name = "radHolidayWork"
        Me.radHolidayWork.Size = New System.Drawing.Size(95, 16)
        Me.radHolidayWork.TabIndex = 6
        Me.radHolidayWork.TabStop = True
        Me.radHolidayWork.Text = "休日出勤登録"
        Me.radHolidayWork.UseVisualStyleBackColor = True
        '
        'radHoliday
        '
        Me.radHoliday.AutoSize = True
        Me.radHoliday.Location = New System.Drawing.Point(156, 20)
        Me.radHoliday.Modified = False
        Me.radHoliday.Name = "radHoliday"
        Me.radHoliday.Size = New System.Drawing.Size(71, 16)
        Me.radHoliday.TabIndex = 4
        Me.radHoliday.TabStop = True
        Me.radHoliday.Text = "休暇登録"
        Me.radHoliday.UseVisualStyleBackColor = True
        '
        'radNormal
        '
        Me.radNormal.AutoSize = True
        Me.radNormal.Location = New System.Drawing.Point(76, 20)
        Me.radNormal.Modified = False
        Me.radNormal.Name = "radNormal"
        Me.radNormal.Size = New System.Drawing.Size(71, 16)
        Me.radNormal.TabIndex = 1
        Me.radNormal.TabStop = True
        Me.radNormal.Text = "通常登録"
        Me.radNormal.UseVisualStyleBackColor = True
        '
        'idaPlanDt
        '
        Me.idaPlanDt.DisabledForeColor = System.Drawing.SystemColors.Control
        Me.idaPlanDt.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaPlanDt.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaPlanDt.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaPlanDt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.idaPlanDt.Location = New System.Drawing.Point(76, 48)
        Me.idaPlanDt.Name = "idaPlanDt"
        Me.idaPlanDt.Size = New System.Drawing.Size(88, 20)
        Me.idaPlanDt.TabIndex = 9
        Me.idaPlanDt.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaPlanDt.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaPlanDt.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 4, 26, 15, 15, 43, 187))
        '
        'lblPlanDt
        '
        Me.lblPlanDt.AutoSize = True
        Me.lblPlanDt.Location = New System.Drawing.Point(8, 52)
        Me.lblPlanDt.Name = "lblPlanDt"
        Me.lblPlanDt.Size = New System.Drawing.Size(65, 12)
        Me.lblPlanDt.TabIndex = 8
        Me.lblPlanDt.Text = "予定年月日"
        '
        'lblNormal
        '
        Me.lblNormal.AutoSize = True
        Me.lblNormal.Location = New System.Drawing.Point(92, 22)
        Me.lblNormal.Name = "lblNormal"
        Me.lblNormal.Size = New System.Drawing.Size(53, 12)
        Me.lblNormal.TabIndex = 2
        Me.lblNormal.Text = "通常登録"
        '
        'lblHoliday
        '
        Me.lblHoliday.AutoSize = True
        Me.lblHoliday.Location = New System.Drawing.Point(172, 22)
        Me.lblHoliday.Name = "lblHoliday"
        Me.lblHoliday.Size = New System.Drawing.Size(53, 12)
        Me.lblHoliday.TabIndex = 5
        Me.lblHoliday.Text = "休暇申請"
        '
        'lblHolidayWork
        '
        Me.lblHolidayWork.AutoSize = True
        Me.lblHolidayWork.Location = New System.Drawing.Point(252, 22)
        Me.lblHolidayWork.Name = "lblHolidayWork"
        Me.lblHolidayWork.Size = New System.Drawing.Size(77, 12)
        Me.lblHolidayWork.TabIndex = 7
        Me.lblHolidayWork.Text = "休日出勤申請"
        '
        'iedContents
        '
        Me.iedContents.AutoPad = False
        Me.iedContents.DisabledBackColor = System.Drawing.Color.Black
        Me.iedContents.DisabledForeColor = System.Drawing.SystemColors.ControlText
        Me.iedContents.HighlightText = True
        Me.iedContents.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.iedContents.LengthAsByte = True
        Me.iedContents.Location = New System.Drawing.Point(76, 112)
        Me.iedContents.MaxLength = 60
        Me.iedContents.Name = "iedContents"
        Me.iedContents.PadString = "0"c
        Me.iedContents.Size = New System.Drawing.Size(460, 20)
        Me.iedContents.TabIndex = 17
        Me.iedContents.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedContents.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'icoContents
        '
        Me.icoContents.DescriptionAutoFit = False
        Me.icoContents.DisabledForeColor = System.Drawing.Color.Black
        Me.icoContents.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.icoContents.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.icoContents.IntegralHeight = False
        Me.icoContents.LengthAsByte = True
        Me.icoContents.Location = New System.Drawing.Point(76, 112)
        Me.icoContents.MaxLength = 60
        Me.icoContents.Name = "icoContents"
        Me.icoContents.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.icoContents.Size = New System.Drawing.Size(460, 20)
        Me.icoContents.TabIndex = 18
        Me.icoContents.Tag = "BDT122.CONTENTS"
        Me.icoContents.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.icoContents.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.icoContents.Value = "9  "
        '
        'idaDispDay
        '
        Me.idaDispDay.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM", "", "")
        Me.idaDispDay.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM", "", "")
        Me.idaDispDay.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaDispDay.Location = New System.Drawing.Point(43, 8)
        Me.idaDispDay.Name = "idaDispDay"
        Me.idaDispDay.Size = New System.Drawing.Size(68, 20)
        Me.idaDispDay.TabIndex = 7
        Me.idaDispDay.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Center
        Me.idaDispDay.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaDispDay.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'btnRevMonth
        '
        Me.btnRevMonth.Location = New System.Drawing.Point(7, 6)
        Me.btnRevMonth.Name = "btnRevMonth"
        Me.btnRevMonth.Size = New System.Drawing.Size(32, 24)
        Me.btnRevMonth.TabIndex = 6
        Me.btnRevMonth.Text = "<<"
        Me.btnRevMonth.UseVisualStyleBackColor = True
        '
        'btnForwardMonth
        '
        Me.btnForwardMonth.Location = New System.Drawing.Point(115, 6)
        Me.btnForwardMonth.Name = "btnForwardMonth"
        Me.btnForwardMonth.Size = New System.Drawing.Size(32, 24)
        Me.btnForwardMonth.TabIndex = 8
        Me.btnForwardMonth.Text = ">>"
        Me.btnForwardMonth.UseVisualStyleBackColor = True
        '
        'iedUserCd
        '
        Me.iedUserCd.AutoPad = True
        Me.iedUserCd.HighlightText = True
        Me.iedUserCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedUserCd.LengthAsByte = True
        Me.iedUserCd.Location = New System.Drawing.Point(212, 8)
        Me.iedUserCd.MaxLength = 10
        Me.iedUserCd.Name = "iedUserCd"
        Me.iedUserCd.PadString = "0"c
        Me.iedUserCd.Size = New System.Drawing.Size(72, 20)
        Me.iedUserCd.TabIndex = 10
        Me.iedUserCd.Tag = "SECTION_CD"
        Me.iedUserCd.Text = "XXXXXXXXXX"
        Me.iedUserCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedUserCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'btnUserCd
        '
        Me.btnUserCd.BackColor = System.Drawing.Color.Green
        Me.btnUserCd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnUserCd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnUserCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUserCd.ForeColor = System.Drawing.Color.White
        Me.btnUserCd.Location = New System.Drawing.Point(156, 6)
        Me.btnUserCd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnUserCd.Name = "btnUserCd"
        Me.btnUserCd.Size = New System.Drawing.Size(60, 24)
        Me.btnUserCd.TabIndex = 9
        Me.btnUserCd.Tag = "1"
        Me.btnUserCd.Text = "担当者"
        Me.btnUserCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUserCd.UseVisualStyleBackColor = False
        '
        'lblUserNm
        '
        Me.lblUserNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserNm.Location = New System.Drawing.Point(287, 8)
        Me.lblUserNm.Name = "lblUserNm"
        Me.lblUserNm.Size = New System.Drawing.Size(256, 20)
        Me.lblUserNm.TabIndex = 11
        Me.lblUserNm.Tag = "SECTION_CD"
        Me.lblUserNm.Text = "12345678901234567890"
        Me.lblUserNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuContext
        '
        Me.MenuContext.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolMenuInsert, Me.ToolStripSep1, Me.ToolMenuHide, Me.ToolMenuDisp})
        Me.MenuContext.Name = "MenuContext"
        Me.MenuContext.Size = New System.Drawing.Size(124, 76)
        '
        'ToolMenuInsert
        '
        Me.ToolMenuInsert.Name = "ToolMenuInsert"
        Me.ToolMenuInsert.Size = New System.Drawing.Size(123, 22)
        Me.ToolMenuInsert.Text = "挿入"
        '
        'ToolStripSep1
        '
        Me.ToolStripSep1.Name = "ToolStripSep1"
        Me.ToolStripSep1.Size = New System.Drawing.Size(120, 6)
        '
        'ToolMenuHide
        '
        Me.ToolMenuHide.Name = "ToolMenuHide"
        Me.ToolMenuHide.Size = New System.Drawing.Size(123, 22)
        Me.ToolMenuHide.Text = "表示しない"
        '
        'ToolMenuDisp
        '
        Me.ToolMenuDisp.Name = "ToolMenuDisp"
        Me.ToolMenuDisp.Size = New System.Drawing.Size(123, 22)
        Me.ToolMenuDisp.Text = "再表示"
        '
        'pic00
        '
        Me.pic00.Image = CType(resources.GetObject("pic00.Image"), System.Drawing.Image)
        Me.pic00.Location = New System.Drawing.Point(474, 289)
        Me.pic00.Name = "pic00"
        Me.pic00.Size = New System.Drawing.Size(10, 10)
        Me.pic00.TabIndex = 16
        Me.pic00.TabStop = False
        Me.pic00.Visible = False
        '
        'pic03
        '
        Me.pic03.Image = CType(resources.GetObject("pic03.Image"), System.Drawing.Image)
        Me.pic03.Location = New System.Drawing.Point(452, 289)
        Me.pic03.Name = "pic03"
        Me.pic03.Size = New System.Drawing.Size(10, 10)
        Me.pic03.TabIndex = 15
        Me.pic03.TabStop = False
        Me.pic03.Visible = False
        '
        'pic01
        '
        Me.pic01.Image = CType(resources.GetObject("pic01.Image"), System.Drawing.Image)
        Me.pic01.Location = New System.Drawing.Point(492, 289)
        Me.pic01.Name = "pic01"
        Me.pic01.Size = New System.Drawing.Size(10, 10)
        Me.pic01.TabIndex = 17
        Me.pic01.TabStop = False
        Me.pic01.Visible = False
        '
        'frmREG122
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(954, 588)
        Me.Controls.Add(Me.iedUserCd)
        Me.Controls.Add(Me.btnUserCd)
        Me.Controls.Add(Me.lblUserNm)
        Me.Controls.Add(Me.idaDispDay)
        Me.Controls.Add(Me.btnRevMonth)
        Me.Controls.Add(Me.btnForwardMonth)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.spcMain)
        Me.Controls.Add(Me.pic01)
        Me.Controls.Add(Me.pic00)
        Me.Controls.Add(Me.pic03)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmREG122"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "予定登録"
        Me.pnlRunButton.ResumeLayout(False)
        Me.spcMain.Panel1.ResumeLayout(False)
        Me.spcMain.Panel2.ResumeLayout(False)
        Me.spcMain.ResumeLayout(False)
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcContents.Panel1.ResumeLayout(False)
        Me.spcContents.Panel2.ResumeLayout(False)
        Me.spcContents.ResumeLayout(False)
        CType(Me.eshView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPlan.ResumeLayout(False)
        Me.grpPlan.PerformLayout()
        Me.grpReplace.ResumeLayout(False)
        Me.grpReplace.PerformLayout()
        CType(Me.idaPlanDtFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedWeek, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaPlanDtTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedSupplement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoWorkKind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaPlanEndTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaPlanStartTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaPlanDt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedContents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.icoContents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iedUserCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuContext.ResumeLayout(False)
        CType(Me.pic00, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic01, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents btnDisplay As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents spcMain As System.Windows.Forms.SplitContainer
    Friend WithEvents btnContents As System.Windows.Forms.Button
    Friend WithEvents grpReplace As System.Windows.Forms.GroupBox
    Friend WithEvents lblSpan As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents LabelEx4 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblInHoliday As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents LabelEx6 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblContents As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblWorkKind As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents LabelEx3 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents LabelEx2 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents LabelEx1 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblPlanDt As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents idaDispDay As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents btnRevMonth As System.Windows.Forms.Button
    Friend WithEvents btnForwardMonth As System.Windows.Forms.Button
    Friend WithEvents btnUserCd As System.Windows.Forms.Button
    Friend WithEvents lblUserNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents MenuContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolMenuInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolMenuHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolMenuDisp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pic00 As System.Windows.Forms.PictureBox
    Friend WithEvents pic03 As System.Windows.Forms.PictureBox
    Friend WithEvents pic01 As System.Windows.Forms.PictureBox
End Class
