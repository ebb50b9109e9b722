<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREG121
    Inherits frmBase

#Region "Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents pnlNote As System.Windows.Forms.Panel
    Friend WithEvents Label4 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblRaColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents Label2 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblRhColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents Label1 As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents lblSColor As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnForwardMonth As System.Windows.Forms.Button
    Friend WithEvents btnRevDay As System.Windows.Forms.Button
    Friend WithEvents btnRevMonth As System.Windows.Forms.Button
    Friend WithEvents btnForwardDay As System.Windows.Forms.Button
    Friend WithEvents idaDispDay As TORVAVIK.Win.Controls.DateEx
    Friend WithEvents lblSectionNm As TORVAVIK.Win.Controls.LabelEx
    Friend WithEvents btnOutput As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnDisplay As System.Windows.Forms.Button
    Friend WithEvents btnCsvOutput As System.Windows.Forms.Button
    Friend WithEvents btnExcelOutput As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnMenu As System.Windows.Forms.Button
    Friend WithEvents pnlRunButton As System.Windows.Forms.Panel
    Friend WithEvents btnExecution As System.Windows.Forms.Button
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnSectionCd As System.Windows.Forms.Button
    Friend WithEvents iedSectionCd As TORVAVIK.Win.Controls.EditEx
    Friend WithEvents eshList As TORVAVIK.Win.Controls.SheetEx

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmREG121))
        Me.pnlNote = New System.Windows.Forms.Panel
        Me.Label4 = New TORVAVIK.Win.Controls.LabelEx
        Me.lblRaColor = New TORVAVIK.Win.Controls.LabelEx
        Me.Label2 = New TORVAVIK.Win.Controls.LabelEx
        Me.lblRhColor = New TORVAVIK.Win.Controls.LabelEx
        Me.Label1 = New TORVAVIK.Win.Controls.LabelEx
        Me.lblSColor = New TORVAVIK.Win.Controls.LabelEx
        Me.btnForwardMonth = New System.Windows.Forms.Button
        Me.btnRevDay = New System.Windows.Forms.Button
        Me.btnRevMonth = New System.Windows.Forms.Button
        Me.btnForwardDay = New System.Windows.Forms.Button
        Me.idaDispDay = New TORVAVIK.Win.Controls.DateEx
        Me.lblSectionNm = New TORVAVIK.Win.Controls.LabelEx
        Me.btnOutput = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnDisplay = New System.Windows.Forms.Button
        Me.btnCsvOutput = New System.Windows.Forms.Button
        Me.btnExcelOutput = New System.Windows.Forms.Button
        Me.btnImport = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnMenu = New System.Windows.Forms.Button
        Me.pnlRunButton = New System.Windows.Forms.Panel
        Me.btnExecution = New System.Windows.Forms.Button
        Me.btnReg = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnSectionCd = New System.Windows.Forms.Button
        Me.iedSectionCd = New TORVAVIK.Win.Controls.EditEx
        Me.eshList = New TORVAVIK.Win.Controls.SheetEx
        Me.pnlNote.SuspendLayout()
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRunButton.SuspendLayout()
        CType(Me.iedSectionCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlNote
        '
        Me.pnlNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNote.AutoScroll = True
        Me.pnlNote.BackColor = System.Drawing.Color.SeaShell
        Me.pnlNote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlNote.Controls.Add(Me.Label4)
        Me.pnlNote.Controls.Add(Me.lblRaColor)
        Me.pnlNote.Controls.Add(Me.Label2)
        Me.pnlNote.Controls.Add(Me.lblRhColor)
        Me.pnlNote.Controls.Add(Me.Label1)
        Me.pnlNote.Controls.Add(Me.lblSColor)
        Me.pnlNote.Location = New System.Drawing.Point(8, 498)
        Me.pnlNote.Name = "pnlNote"
        Me.pnlNote.Size = New System.Drawing.Size(940, 60)
        Me.pnlNote.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(187, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "指定出勤日"
        Me.Label4.Visible = False
        '
        'lblRaColor
        '
        Me.lblRaColor.BackColor = System.Drawing.Color.Yellow
        Me.lblRaColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRaColor.ForeColor = System.Drawing.Color.FromArgb(64, 64, 0)
        Me.lblRaColor.Location = New System.Drawing.Point(144, 38)
        Me.lblRaColor.Name = "lblRaColor"
        Me.lblRaColor.Size = New System.Drawing.Size(37, 20)
        Me.lblRaColor.TabIndex = 4
        Me.lblRaColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRaColor.UseMnemonic = False
        Me.lblRaColor.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(296, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "指定休日"
        Me.Label2.Visible = False
        '
        'lblRhColor
        '
        Me.lblRhColor.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.lblRhColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRhColor.ForeColor = System.Drawing.Color.Blue
        Me.lblRhColor.Location = New System.Drawing.Point(255, 12)
        Me.lblRhColor.Name = "lblRhColor"
        Me.lblRhColor.Size = New System.Drawing.Size(37, 20)
        Me.lblRhColor.TabIndex = 2
        Me.lblRhColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRhColor.UseMnemonic = False
        Me.lblRhColor.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(187, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "日・祝祭日"
        Me.Label1.Visible = False
        '
        'lblSColor
        '
        Me.lblSColor.BackColor = System.Drawing.Color.FromArgb(255, 192, 192)
        Me.lblSColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSColor.ForeColor = System.Drawing.Color.Red
        Me.lblSColor.Location = New System.Drawing.Point(144, 12)
        Me.lblSColor.Name = "lblSColor"
        Me.lblSColor.Size = New System.Drawing.Size(37, 20)
        Me.lblSColor.TabIndex = 0
        Me.lblSColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSColor.UseMnemonic = False
        Me.lblSColor.Visible = False
        '
        'btnForwardMonth
        '
        Me.btnForwardMonth.Location = New System.Drawing.Point(193, 8)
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
        'btnRevMonth
        '
        Me.btnRevMonth.Location = New System.Drawing.Point(9, 8)
        Me.btnRevMonth.Name = "btnRevMonth"
        Me.btnRevMonth.Size = New System.Drawing.Size(32, 24)
        Me.btnRevMonth.TabIndex = 0
        Me.btnRevMonth.Text = "<<"
        Me.btnRevMonth.UseVisualStyleBackColor = True
        '
        'btnForwardDay
        '
        Me.btnForwardDay.Location = New System.Drawing.Point(161, 8)
        Me.btnForwardDay.Name = "btnForwardDay"
        Me.btnForwardDay.Size = New System.Drawing.Size(32, 24)
        Me.btnForwardDay.TabIndex = 3
        Me.btnForwardDay.Text = ">"
        Me.btnForwardDay.UseVisualStyleBackColor = True
        '
        'idaDispDay
        '
        Me.idaDispDay.DisplayFormat = New GrapeCity.Win.Input.DateDisplayFormat("yyyy/MM/dd", "", "")
        Me.idaDispDay.Format = New GrapeCity.Win.Input.DateFormat("yyyy/MM/dd", "", "")
        Me.idaDispDay.HighlightText = GrapeCity.Win.Input.HighlightText.All
        Me.idaDispDay.Location = New System.Drawing.Point(73, 10)
        Me.idaDispDay.Name = "idaDispDay"
        Me.idaDispDay.Size = New System.Drawing.Size(88, 20)
        Me.idaDispDay.TabIndex = 2
        Me.idaDispDay.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.idaDispDay.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        Me.idaDispDay.Value = New GrapeCity.Win.Input.DateTimeEx(New Date(2006, 5, 15, 13, 31, 20, 687))
        '
        'lblSectionNm
        '
        Me.lblSectionNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSectionNm.Location = New System.Drawing.Point(368, 8)
        Me.lblSectionNm.Name = "lblSectionNm"
        Me.lblSectionNm.Size = New System.Drawing.Size(256, 20)
        Me.lblSectionNm.TabIndex = 7
        Me.lblSectionNm.Tag = "SECTION_CD"
        Me.lblSectionNm.Text = "12345678901234567890"
        Me.lblSectionNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOutput
        '
        Me.btnOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOutput.BackColor = System.Drawing.Color.Navy
        Me.btnOutput.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnOutput.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnOutput.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOutput.ForeColor = System.Drawing.Color.FromArgb(128, 128, 255)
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
        Me.btnPrint.ForeColor = System.Drawing.Color.FromArgb(128, 128, 255)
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
        Me.btnClear.ForeColor = System.Drawing.Color.FromArgb(128, 128, 255)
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
        Me.btnCsvOutput.ForeColor = System.Drawing.Color.FromArgb(128, 128, 255)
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
        Me.btnExcelOutput.ForeColor = System.Drawing.Color.FromArgb(192, 192, 255)
        Me.btnExcelOutput.Location = New System.Drawing.Point(160, 0)
        Me.btnExcelOutput.Margin = New System.Windows.Forms.Padding(0)
        Me.btnExcelOutput.Name = "btnExcelOutput"
        Me.btnExcelOutput.Size = New System.Drawing.Size(80, 24)
        Me.btnExcelOutput.TabIndex = 2
        Me.btnExcelOutput.Tag = "3"
        Me.btnExcelOutput.Text = "Excel出力"
        Me.btnExcelOutput.UseVisualStyleBackColor = False
        Me.btnExcelOutput.Visible = False
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.BackColor = System.Drawing.Color.Navy
        Me.btnImport.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnImport.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImport.ForeColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.btnImport.Location = New System.Drawing.Point(480, 0)
        Me.btnImport.Margin = New System.Windows.Forms.Padding(0)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(80, 24)
        Me.btnImport.TabIndex = 6
        Me.btnImport.Tag = "3"
        Me.btnImport.Text = "取　込"
        Me.btnImport.UseVisualStyleBackColor = False
        Me.btnImport.Visible = False
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.BackColor = System.Drawing.Color.Navy
        Me.btnBack.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.ForeColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.btnBack.Location = New System.Drawing.Point(800, 0)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(80, 24)
        Me.btnBack.TabIndex = 10
        Me.btnBack.Tag = "3"
        Me.btnBack.Text = "戻　る"
        Me.btnBack.UseVisualStyleBackColor = False
        Me.btnBack.Visible = False
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.BackColor = System.Drawing.Color.Navy
        Me.btnMenu.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnMenu.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnMenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu.ForeColor = System.Drawing.Color.White
        Me.btnMenu.Location = New System.Drawing.Point(876, 0)
        Me.btnMenu.Margin = New System.Windows.Forms.Padding(0)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Size = New System.Drawing.Size(80, 24)
        Me.btnMenu.TabIndex = 11
        Me.btnMenu.Tag = "3"
        Me.btnMenu.Text = "閉じる"
        Me.btnMenu.UseVisualStyleBackColor = False
        '
        'pnlRunButton
        '
        Me.pnlRunButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRunButton.BackColor = System.Drawing.Color.Navy
        Me.pnlRunButton.Controls.Add(Me.btnBack)
        Me.pnlRunButton.Controls.Add(Me.btnOutput)
        Me.pnlRunButton.Controls.Add(Me.btnPrint)
        Me.pnlRunButton.Controls.Add(Me.btnMenu)
        Me.pnlRunButton.Controls.Add(Me.btnClear)
        Me.pnlRunButton.Controls.Add(Me.btnImport)
        Me.pnlRunButton.Controls.Add(Me.btnDisplay)
        Me.pnlRunButton.Controls.Add(Me.btnExecution)
        Me.pnlRunButton.Controls.Add(Me.btnReg)
        Me.pnlRunButton.Controls.Add(Me.btnCsvOutput)
        Me.pnlRunButton.Controls.Add(Me.btnOk)
        Me.pnlRunButton.Controls.Add(Me.btnExcelOutput)
        Me.pnlRunButton.Location = New System.Drawing.Point(0, 564)
        Me.pnlRunButton.Name = "pnlRunButton"
        Me.pnlRunButton.Size = New System.Drawing.Size(960, 24)
        Me.pnlRunButton.TabIndex = 10
        Me.pnlRunButton.Tag = "3"
        '
        'btnExecution
        '
        Me.btnExecution.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExecution.BackColor = System.Drawing.Color.Navy
        Me.btnExecution.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnExecution.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnExecution.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExecution.ForeColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.btnExecution.Location = New System.Drawing.Point(560, 0)
        Me.btnExecution.Margin = New System.Windows.Forms.Padding(0)
        Me.btnExecution.Name = "btnExecution"
        Me.btnExecution.Size = New System.Drawing.Size(80, 24)
        Me.btnExecution.TabIndex = 7
        Me.btnExecution.Tag = "3"
        Me.btnExecution.Text = "実　行"
        Me.btnExecution.UseVisualStyleBackColor = False
        Me.btnExecution.Visible = False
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
        Me.btnReg.TabIndex = 9
        Me.btnReg.Tag = "3"
        Me.btnReg.Text = "登　録"
        Me.btnReg.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.Navy
        Me.btnOk.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnOk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.ForeColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.btnOk.Location = New System.Drawing.Point(640, 0)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 24)
        Me.btnOk.TabIndex = 8
        Me.btnOk.Tag = "3"
        Me.btnOk.Text = "Ｏ　Ｋ"
        Me.btnOk.UseVisualStyleBackColor = False
        Me.btnOk.Visible = False
        '
        'btnSectionCd
        '
        Me.btnSectionCd.BackColor = System.Drawing.Color.Green
        Me.btnSectionCd.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.btnSectionCd.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        Me.btnSectionCd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSectionCd.ForeColor = System.Drawing.Color.White
        Me.btnSectionCd.Location = New System.Drawing.Point(240, 6)
        Me.btnSectionCd.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSectionCd.Name = "btnSectionCd"
        Me.btnSectionCd.Size = New System.Drawing.Size(56, 24)
        Me.btnSectionCd.TabIndex = 5
        Me.btnSectionCd.Tag = "1"
        Me.btnSectionCd.Text = "部門"
        Me.btnSectionCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSectionCd.UseVisualStyleBackColor = False
        '
        'iedSectionCd
        '
        Me.iedSectionCd.AutoPad = True
        Me.iedSectionCd.HighlightText = True
        Me.iedSectionCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.iedSectionCd.LengthAsByte = True
        Me.iedSectionCd.Location = New System.Drawing.Point(288, 8)
        Me.iedSectionCd.MaxLength = 10
        Me.iedSectionCd.Name = "iedSectionCd"
        Me.iedSectionCd.PadString = "0"c
        Me.iedSectionCd.Size = New System.Drawing.Size(72, 20)
        Me.iedSectionCd.TabIndex = 6
        Me.iedSectionCd.Tag = "SECTION_CD"
        Me.iedSectionCd.Text = "XXXXXXXXXX"
        Me.iedSectionCd.TextHAlign = GrapeCity.Win.Input.AlignHorizontal.Left
        Me.iedSectionCd.TextVAlign = GrapeCity.Win.Input.AlignVertical.Middle
        '
        'eshList
        '
        Me.eshList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.eshList.AutoSort = False
        Me.eshList.Data = CType(resources.GetObject("eshList.Data"), GrapeCity.Win.ElTabelle.SheetData)
        Me.eshList.Location = New System.Drawing.Point(8, 40)
        Me.eshList.Name = "eshList"
        Me.eshList.Size = New System.Drawing.Size(940, 452)
        Me.eshList.SortAscString = "▲"
        Me.eshList.SortDescString = "▼"
        Me.eshList.SortString = TORVAVIK.Win.Controls.SheetEx.SortStrings.Display
        Me.eshList.TabIndex = 29
        '
        'frmREG121
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(954, 588)
        Me.Controls.Add(Me.eshList)
        Me.Controls.Add(Me.iedSectionCd)
        Me.Controls.Add(Me.pnlRunButton)
        Me.Controls.Add(Me.lblSectionNm)
        Me.Controls.Add(Me.btnForwardMonth)
        Me.Controls.Add(Me.btnRevDay)
        Me.Controls.Add(Me.btnRevMonth)
        Me.Controls.Add(Me.btnForwardDay)
        Me.Controls.Add(Me.idaDispDay)
        Me.Controls.Add(Me.pnlNote)
        Me.Controls.Add(Me.btnSectionCd)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmREG121"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "勤務時間登録"
        Me.pnlNote.ResumeLayout(False)
        Me.pnlNote.PerformLayout()
        CType(Me.idaDispDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRunButton.ResumeLayout(False)
        CType(Me.iedSectionCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eshList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
