Namespace ExcelDiff
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMainChild
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            closeFileUsed()
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMainChild))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.FrmDiffInfo1 = New ExcelDiff.FrmDiffInfo
        Me.ページの追加ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ページの削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ページ名の変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.全てのページを選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.選択の解除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ページのコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.CausesValidation = False
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        '
        'TabPage1
        '
        Me.TabPage1.CausesValidation = False
        Me.TabPage1.Controls.Add(Me.FrmDiffInfo1)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'FrmDiffInfo1
        '
        resources.ApplyResources(Me.FrmDiffInfo1, "FrmDiffInfo1")
        Me.FrmDiffInfo1.BackColor = System.Drawing.SystemColors.Control
        Me.FrmDiffInfo1.CausesValidation = False
        Me.FrmDiffInfo1.MaximumSize = New System.Drawing.Size(1000000000, 1000000000)
        Me.FrmDiffInfo1.MinimumSize = New System.Drawing.Size(500, 137)
        Me.FrmDiffInfo1.Name = "FrmDiffInfo1"
        '
        'ページの追加ToolStripMenuItem
        '
        resources.ApplyResources(Me.ページの追加ToolStripMenuItem, "ページの追加ToolStripMenuItem")
        Me.ページの追加ToolStripMenuItem.Name = "ページの追加ToolStripMenuItem"
        '
        'ページの削除ToolStripMenuItem
        '
        resources.ApplyResources(Me.ページの削除ToolStripMenuItem, "ページの削除ToolStripMenuItem")
        Me.ページの削除ToolStripMenuItem.Name = "ページの削除ToolStripMenuItem"
        '
        'ページ名の変更ToolStripMenuItem
        '
        resources.ApplyResources(Me.ページ名の変更ToolStripMenuItem, "ページ名の変更ToolStripMenuItem")
        Me.ページ名の変更ToolStripMenuItem.Name = "ページ名の変更ToolStripMenuItem"
        '
        '全てのページを選択ToolStripMenuItem
        '
        Me.全てのページを選択ToolStripMenuItem.Name = "全てのページを選択ToolStripMenuItem"
        resources.ApplyResources(Me.全てのページを選択ToolStripMenuItem, "全てのページを選択ToolStripMenuItem")
        '
        '選択の解除ToolStripMenuItem
        '
        Me.選択の解除ToolStripMenuItem.Name = "選択の解除ToolStripMenuItem"
        resources.ApplyResources(Me.選択の解除ToolStripMenuItem, "選択の解除ToolStripMenuItem")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ページの追加ToolStripMenuItem, Me.ページの削除ToolStripMenuItem, Me.ページのコピーToolStripMenuItem, Me.ページ名の変更ToolStripMenuItem, Me.ToolStripMenuItem1, Me.全てのページを選択ToolStripMenuItem, Me.選択の解除ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'ページのコピーToolStripMenuItem
        '
        resources.ApplyResources(Me.ページのコピーToolStripMenuItem, "ページのコピーToolStripMenuItem")
        Me.ページのコピーToolStripMenuItem.Name = "ページのコピーToolStripMenuItem"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.CausesValidation = False
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Name = "Panel1"
        '
        'FrmMainChild
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CausesValidation = False
        Me.Controls.Add(Me.Panel1)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "FrmMainChild"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ページの追加ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ページの削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ページ名の変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全てのページを選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択の解除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ページのコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrmDiffInfo1 As ExcelDiff.FrmDiffInfo
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
End Namespace
