<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.txtConvSrcPath = New System.Windows.Forms.TextBox
        Me.btnConvSrcSel = New System.Windows.Forms.Button
        Me.btnConvDstSel = New System.Windows.Forms.Button
        Me.txtConvDstPath = New System.Windows.Forms.TextBox
        Me.btnConvert = New System.Windows.Forms.Button
        Me.stsMain = New System.Windows.Forms.StatusStrip
        Me.slbMessage = New System.Windows.Forms.ToolStripStatusLabel
        Me.fldConvSrcFile = New System.Windows.Forms.OpenFileDialog
        Me.fldConvDstFile = New System.Windows.Forms.SaveFileDialog
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mitHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mitAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.cboConvPattern = New System.Windows.Forms.ComboBox
        Dim Label1 As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label = New System.Windows.Forms.Label
        Me.stsMain.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(39, 113)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(43, 15)
        Label1.TabIndex = 3
        Label1.Text = "変換元"
        '
        'Label2
        '
        Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(39, 148)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(43, 15)
        Label2.TabIndex = 6
        Label2.Text = "変換先"
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(14, 50)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(68, 15)
        Label3.TabIndex = 1
        Label3.Text = "変換パターン"
        '
        'txtConvSrcPath
        '
        Me.txtConvSrcPath.AllowDrop = True
        Me.txtConvSrcPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConvSrcPath.Location = New System.Drawing.Point(88, 109)
        Me.txtConvSrcPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtConvSrcPath.Name = "txtConvSrcPath"
        Me.txtConvSrcPath.ReadOnly = True
        Me.txtConvSrcPath.Size = New System.Drawing.Size(411, 23)
        Me.txtConvSrcPath.TabIndex = 4
        '
        'btnConvSrcSel
        '
        Me.btnConvSrcSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConvSrcSel.Location = New System.Drawing.Point(507, 109)
        Me.btnConvSrcSel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnConvSrcSel.Name = "btnConvSrcSel"
        Me.btnConvSrcSel.Size = New System.Drawing.Size(33, 23)
        Me.btnConvSrcSel.TabIndex = 5
        Me.btnConvSrcSel.Text = "..."
        Me.btnConvSrcSel.UseVisualStyleBackColor = True
        '
        'btnConvDstSel
        '
        Me.btnConvDstSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConvDstSel.Location = New System.Drawing.Point(507, 144)
        Me.btnConvDstSel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnConvDstSel.Name = "btnConvDstSel"
        Me.btnConvDstSel.Size = New System.Drawing.Size(33, 23)
        Me.btnConvDstSel.TabIndex = 8
        Me.btnConvDstSel.Text = "..."
        Me.btnConvDstSel.UseVisualStyleBackColor = True
        '
        'txtConvDstPath
        '
        Me.txtConvDstPath.AllowDrop = True
        Me.txtConvDstPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConvDstPath.Location = New System.Drawing.Point(88, 144)
        Me.txtConvDstPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtConvDstPath.Name = "txtConvDstPath"
        Me.txtConvDstPath.ReadOnly = True
        Me.txtConvDstPath.Size = New System.Drawing.Size(411, 23)
        Me.txtConvDstPath.TabIndex = 7
        '
        'btnConvert
        '
        Me.btnConvert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConvert.Location = New System.Drawing.Point(585, 113)
        Me.btnConvert.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(124, 55)
        Me.btnConvert.TabIndex = 9
        Me.btnConvert.Text = "変換実行"
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'stsMain
        '
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.slbMessage})
        Me.stsMain.Location = New System.Drawing.Point(0, 185)
        Me.stsMain.Name = "stsMain"
        Me.stsMain.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.stsMain.Size = New System.Drawing.Size(722, 23)
        Me.stsMain.TabIndex = 10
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
        Me.mnuMain.Size = New System.Drawing.Size(722, 26)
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
        'cboConvPattern
        '
        Me.cboConvPattern.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboConvPattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConvPattern.FormattingEnabled = True
        Me.cboConvPattern.Location = New System.Drawing.Point(88, 47)
        Me.cboConvPattern.Name = "cboConvPattern"
        Me.cboConvPattern.Size = New System.Drawing.Size(621, 23)
        Me.cboConvPattern.TabIndex = 2
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(722, 208)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Me.cboConvPattern)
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
        Me.MinimumSize = New System.Drawing.Size(630, 246)
        Me.Name = "frmMain"
        Me.Text = "メイン画面"
        Me.stsMain.ResumeLayout(False)
        Me.stsMain.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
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
    Friend WithEvents cboConvPattern As System.Windows.Forms.ComboBox

End Class
