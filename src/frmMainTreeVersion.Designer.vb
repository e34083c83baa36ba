<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainTreeVersion
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Label1 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim trdStatements As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("入出金明細")
        Dim trdOtherA1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("その他A-1")
        Dim trdOtherA2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("その他A-2")
        Dim trdOtherA As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("その他A", New System.Windows.Forms.TreeNode() {trdOtherA1, trdOtherA2})
        Dim trdOtherB As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("その他B")
        Me.txtConvSrcPath = New System.Windows.Forms.TextBox()
        Me.btnConvSrcSel = New System.Windows.Forms.Button()
        Me.btnConvDstSel = New System.Windows.Forms.Button()
        Me.txtConvDstPath = New System.Windows.Forms.TextBox()
        Me.btnConvert = New System.Windows.Forms.Button()
        Me.stsMain = New System.Windows.Forms.StatusStrip()
        Me.slbMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.fldConvSrcFile = New System.Windows.Forms.OpenFileDialog()
        Me.fldConvDstFile = New System.Windows.Forms.SaveFileDialog()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mitHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mitAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.trvCategory = New System.Windows.Forms.TreeView()
        Me.lsvConvPattern = New System.Windows.Forms.ListView()
        Me.clmSrc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clmDst = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.spcMain = New System.Windows.Forms.SplitContainer()
        Label1 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        Me.stsMain.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        CType(Me.spcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcMain.Panel1.SuspendLayout()
        Me.spcMain.Panel2.SuspendLayout()
        Me.spcMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(14, 229)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(82, 15)
        Label1.TabIndex = 2
        Label1.Text = "変換元"
        '
        'Label2
        '
        Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(14, 264)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(65, 15)
        Label2.TabIndex = 5
        Label2.Text = "変換先"
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(3, 0)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(41, 15)
        Label3.TabIndex = 0
        Label3.Text = "カテゴリ"
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.Location = New System.Drawing.Point(3, 0)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(68, 15)
        Label4.TabIndex = 0
        Label4.Text = "変換パターン"
        '
        'txtConvSrcPath
        '
        Me.txtConvSrcPath.AllowDrop = True
        Me.txtConvSrcPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConvSrcPath.Location = New System.Drawing.Point(114, 225)
        Me.txtConvSrcPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtConvSrcPath.Name = "txtConvSrcPath"
        Me.txtConvSrcPath.ReadOnly = True
        Me.txtConvSrcPath.Size = New System.Drawing.Size(341, 23)
        Me.txtConvSrcPath.TabIndex = 3
        '
        'btnConvSrcSel
        '
        Me.btnConvSrcSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConvSrcSel.Location = New System.Drawing.Point(463, 225)
        Me.btnConvSrcSel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnConvSrcSel.Name = "btnConvSrcSel"
        Me.btnConvSrcSel.Size = New System.Drawing.Size(33, 23)
        Me.btnConvSrcSel.TabIndex = 4
        Me.btnConvSrcSel.Text = "..."
        Me.btnConvSrcSel.UseVisualStyleBackColor = True
        '
        'btnConvDstSel
        '
        Me.btnConvDstSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConvDstSel.Location = New System.Drawing.Point(463, 260)
        Me.btnConvDstSel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnConvDstSel.Name = "btnConvDstSel"
        Me.btnConvDstSel.Size = New System.Drawing.Size(33, 23)
        Me.btnConvDstSel.TabIndex = 7
        Me.btnConvDstSel.Text = "..."
        Me.btnConvDstSel.UseVisualStyleBackColor = True
        '
        'txtConvDstPath
        '
        Me.txtConvDstPath.AllowDrop = True
        Me.txtConvDstPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConvDstPath.Location = New System.Drawing.Point(114, 260)
        Me.txtConvDstPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtConvDstPath.Name = "txtConvDstPath"
        Me.txtConvDstPath.ReadOnly = True
        Me.txtConvDstPath.Size = New System.Drawing.Size(341, 23)
        Me.txtConvDstPath.TabIndex = 6
        '
        'btnConvert
        '
        Me.btnConvert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConvert.Location = New System.Drawing.Point(541, 229)
        Me.btnConvert.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(124, 55)
        Me.btnConvert.TabIndex = 8
        Me.btnConvert.Text = "変換実行"
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'stsMain
        '
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.slbMessage})
        Me.stsMain.Location = New System.Drawing.Point(0, 307)
        Me.stsMain.Name = "stsMain"
        Me.stsMain.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.stsMain.Size = New System.Drawing.Size(678, 23)
        Me.stsMain.TabIndex = 9
        Me.stsMain.Text = "StatusStrip1"
        '
        'slbMessage
        '
        Me.slbMessage.Name = "slbMessage"
        Me.slbMessage.Size = New System.Drawing.Size(188, 18)
        Me.slbMessage.Text = "進捗状況をここに表示する 1,234"
        '
        'fldConvSrcFile
        '
        Me.fldConvSrcFile.DefaultExt = "csv"
        Me.fldConvSrcFile.Filter = "すべてのファイル|*.*|CSV(カンマ区切り)|*.csv"
        Me.fldConvSrcFile.FilterIndex = 2
        Me.fldConvSrcFile.Title = "変換元"
        '
        'fldConvDstFile
        '
        Me.fldConvDstFile.DefaultExt = "csv"
        Me.fldConvDstFile.Filter = "CSV(カンマ区切り)|*.csv"
        Me.fldConvDstFile.OverwritePrompt = False
        Me.fldConvDstFile.Title = "変換先"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mitHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.mnuMain.Size = New System.Drawing.Size(678, 26)
        Me.mnuMain.TabIndex = 0
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mitHelp
        '
        Me.mitHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.mitHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mitAbout})
        Me.mitHelp.Name = "mitHelp"
        Me.mitHelp.Size = New System.Drawing.Size(75, 22)
        Me.mitHelp.Text = "ヘルプ(&H)"
        '
        'mitAbout
        '
        Me.mitAbout.Name = "mitAbout"
        Me.mitAbout.Size = New System.Drawing.Size(178, 22)
        Me.mitAbout.Text = "バージョン情報(&A)"
        '
        'trvCategory
        '
        Me.trvCategory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvCategory.HideSelection = False
        Me.trvCategory.Location = New System.Drawing.Point(0, 19)
        Me.trvCategory.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.trvCategory.Name = "trvCategory"
        trdStatements.Name = "入出金明細"
        trdStatements.Text = "入出金明細"
        trdOtherA1.Name = "ノード1"
        trdOtherA1.Text = "その他A-1"
        trdOtherA2.Name = "ノード3"
        trdOtherA2.Text = "その他A-2"
        trdOtherA.Name = ""
        trdOtherA.Text = "その他A"
        trdOtherB.Name = "ノード0"
        trdOtherB.Text = "その他B"
        Me.trvCategory.Nodes.AddRange(New System.Windows.Forms.TreeNode() {trdStatements, trdOtherA, trdOtherB})
        Me.trvCategory.Size = New System.Drawing.Size(141, 164)
        Me.trvCategory.TabIndex = 1
        '
        'lsvConvPattern
        '
        Me.lsvConvPattern.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvConvPattern.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmSrc, Me.clmDst})
        Me.lsvConvPattern.FullRowSelect = True
        Me.lsvConvPattern.GridLines = True
        Me.lsvConvPattern.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsvConvPattern.HideSelection = False
        Me.lsvConvPattern.Location = New System.Drawing.Point(0, 19)
        Me.lsvConvPattern.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lsvConvPattern.MultiSelect = False
        Me.lsvConvPattern.Name = "lsvConvPattern"
        Me.lsvConvPattern.Size = New System.Drawing.Size(507, 164)
        Me.lsvConvPattern.TabIndex = 1
        Me.lsvConvPattern.UseCompatibleStateImageBehavior = False
        Me.lsvConvPattern.View = System.Windows.Forms.View.Details
        '
        'clmSrc
        '
        Me.clmSrc.Text = "変換元形式"
        Me.clmSrc.Width = 234
        '
        'clmDst
        '
        Me.clmDst.Text = "出力形式"
        Me.clmDst.Width = 267
        '
        'spcMain
        '
        Me.spcMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spcMain.Location = New System.Drawing.Point(12, 34)
        Me.spcMain.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.spcMain.Name = "spcMain"
        '
        'spcMain.Panel1
        '
        Me.spcMain.Panel1.Controls.Add(Label3)
        Me.spcMain.Panel1.Controls.Add(Me.trvCategory)
        '
        'spcMain.Panel2
        '
        Me.spcMain.Panel2.Controls.Add(Label4)
        Me.spcMain.Panel2.Controls.Add(Me.lsvConvPattern)
        Me.spcMain.Size = New System.Drawing.Size(654, 183)
        Me.spcMain.SplitterDistance = 143
        Me.spcMain.TabIndex = 1
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(678, 330)
        Me.Controls.Add(Me.spcMain)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.btnConvert)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.btnConvDstSel)
        Me.Controls.Add(Me.txtConvDstPath)
        Me.Controls.Add(Me.btnConvSrcSel)
        Me.Controls.Add(Me.txtConvSrcPath)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MainMenuStrip = Me.mnuMain
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(518, 368)
        Me.Name = "frmMain"
        Me.Text = "メイン画面"
        Me.stsMain.ResumeLayout(False)
        Me.stsMain.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.spcMain.Panel1.ResumeLayout(False)
        Me.spcMain.Panel1.PerformLayout()
        Me.spcMain.Panel2.ResumeLayout(False)
        Me.spcMain.Panel2.PerformLayout()
        CType(Me.spcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtConvSrcPath As System.Windows.Forms.TextBox
    Friend WithEvents btnConvSrcSel As System.Windows.Forms.Button
    Friend WithEvents btnConvDstSel As System.Windows.Forms.Button
    Friend WithEvents txtConvDstPath As System.Windows.Forms.TextBox
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents stsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents slbMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents fldConvSrcFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fldConvDstFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mitHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mitAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents trvCategory As System.Windows.Forms.TreeView
    Friend WithEvents lsvConvPattern As System.Windows.Forms.ListView
    Friend WithEvents clmSrc As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmDst As System.Windows.Forms.ColumnHeader
    Friend WithEvents spcMain As System.Windows.Forms.SplitContainer

End Class
