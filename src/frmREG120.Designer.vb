<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREG120
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMST062 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMST063 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuREG121 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuREG122 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuREF121Month = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuREF121Holiday = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuREF122 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuREF123 = New System.Windows.Forms.ToolStripMenuItem()
        Me.stsMain = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.mnuMain.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuMaster, Me.mnuRegist, Me.mnuRefer})
        Me.mnuMain.Name = "mnuMain"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "終了(&X)"
        '
        'mnuMaster
        '
        Me.mnuMaster.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMST062, Me.mnuMST063})
        Me.mnuMaster.Name = "mnuMaster"
        Me.mnuMaster.Text = "マスタ(&M)"
        '
        'mnuMST062
        '
        Me.mnuMST062.Name = "mnuMST062"
        Me.mnuMST062.Text = "勤務シフトマスタメンテナンス"
        '
        'mnuMST063
        '
        Me.mnuMST063.Name = "mnuMST063"
        Me.mnuMST063.Text = "予定種別マスタメンテナンス"
        '
        'mnuRegist
        '
        Me.mnuRegist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuREG121, Me.mnuREG122})
        Me.mnuRegist.Name = "mnuRegist"
        Me.mnuRegist.Text = "登録(&R)"
        '
        'mnuREG121
        '
        Me.mnuREG121.Name = "mnuREG121"
        Me.mnuREG121.Text = "勤務時間登録"
        '
        'mnuREG122
        '
        Me.mnuREG122.Name = "mnuREG122"
        Me.mnuREG122.Text = "予定登録"
        '
        'mnuRefer
        '
        Me.mnuRefer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuREF121Month, Me.mnuREF122, Me.mnuREF123, Me.mnuREF121Holiday})
        Me.mnuRefer.Name = "mnuRefer"
        Me.mnuRefer.Text = "参照(&V)"
        '
        'mnuREF121Month
        '
        Me.mnuREF121Month.Name = "mnuREF121Month"
        Me.mnuREF121Month.Text = "個人予定（月表示）"
        '
        'mnuREF122
        '
        Me.mnuREF122.Name = "mnuREF122"
        Me.mnuREF122.Text = "個人予定（週表示）"
        '
        'mnuREF123
        '
        Me.mnuREF123.Name = "mnuREF123"
        Me.mnuREF123.Text = "個人予定（日表示）"
        '
        'mnuREF121Holiday
        '
        Me.mnuREF121Holiday.Name = "mnuREF121Holiday"
        Me.mnuREF121Holiday.Text = "個人休暇カレンダー"
        '
        'stsMain
        '
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.stsMain.Name = "stsMain"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.txtSearch)
        Me.pnlSearch.Controls.Add(Me.lblSearch)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(1024, 28)
        '
        'lblSearch
        '
        Me.lblSearch.Location = New System.Drawing.Point(8, 6)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(40, 16)
        Me.lblSearch.Text = "検索"
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(48, 3)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(200, 19)
        '
        'frmREG120
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 740)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmREG120"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents mnuMaster As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST062 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMST063 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuREG121 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuREF121Month As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuREF121Holiday As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuREF122 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuREF123 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuREG122 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
End Class
