Namespace ExcelDiff
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMainChildFolder
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMainChildFolder))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.headファイル名 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.headディレクトリ名 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.head比較結果 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.head拡張子 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.head更新日時1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.head更新日時2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.headサイズ1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.headサイズ2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.比較プロジェクトを開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.全ページを比較ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.関連付けで開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.関連付けで開くファイル1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.関連付けで開くファイル2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.エクスプローラで開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.エクスプローラで開くファイル1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.エクスプローラで開くファイル2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.マクロ出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.マクロ出力ファイル1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.マクロ出力ファイル2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.他のパスと比較ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.パスをコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.パスをコピーファイル1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.パスをコピーファイル2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.全てを選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.選択の解除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.txtFolder2 = New System.Windows.Forms.TextBox
        Me.menuTextBox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.エクスプローラで開くXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.コピーCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.txtFolder1 = New System.Windows.Forms.TextBox
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.menuTextBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        resources.ApplyResources(Me.ToolStripContainer1.ContentPanel, "ToolStripContainer1.ContentPanel")
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ListView1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.ToolStripContainer1, "ToolStripContainer1")
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.headファイル名, Me.headディレクトリ名, Me.head比較結果, Me.head拡張子, Me.head更新日時1, Me.head更新日時2, Me.headサイズ1, Me.headサイズ2})
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'headファイル名
        '
        resources.ApplyResources(Me.headファイル名, "headファイル名")
        '
        'headディレクトリ名
        '
        resources.ApplyResources(Me.headディレクトリ名, "headディレクトリ名")
        '
        'head比較結果
        '
        resources.ApplyResources(Me.head比較結果, "head比較結果")
        '
        'head拡張子
        '
        resources.ApplyResources(Me.head拡張子, "head拡張子")
        '
        'head更新日時1
        '
        resources.ApplyResources(Me.head更新日時1, "head更新日時1")
        '
        'head更新日時2
        '
        resources.ApplyResources(Me.head更新日時2, "head更新日時2")
        '
        'headサイズ1
        '
        resources.ApplyResources(Me.headサイズ1, "headサイズ1")
        '
        'headサイズ2
        '
        resources.ApplyResources(Me.headサイズ2, "headサイズ2")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.比較プロジェクトを開くToolStripMenuItem, Me.全ページを比較ToolStripMenuItem, Me.関連付けで開くToolStripMenuItem, Me.エクスプローラで開くToolStripMenuItem, Me.マクロ出力ToolStripMenuItem, Me.他のパスと比較ToolStripMenuItem, Me.パスをコピーToolStripMenuItem, Me.ToolStripMenuItem1, Me.全てを選択ToolStripMenuItem, Me.選択の解除ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        '比較プロジェクトを開くToolStripMenuItem
        '
        resources.ApplyResources(Me.比較プロジェクトを開くToolStripMenuItem, "比較プロジェクトを開くToolStripMenuItem")
        Me.比較プロジェクトを開くToolStripMenuItem.Name = "比較プロジェクトを開くToolStripMenuItem"
        '
        '全ページを比較ToolStripMenuItem
        '
        resources.ApplyResources(Me.全ページを比較ToolStripMenuItem, "全ページを比較ToolStripMenuItem")
        Me.全ページを比較ToolStripMenuItem.Name = "全ページを比較ToolStripMenuItem"
        '
        '関連付けで開くToolStripMenuItem
        '
        Me.関連付けで開くToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.関連付けで開くファイル1ToolStripMenuItem, Me.関連付けで開くファイル2ToolStripMenuItem})
        Me.関連付けで開くToolStripMenuItem.Name = "関連付けで開くToolStripMenuItem"
        resources.ApplyResources(Me.関連付けで開くToolStripMenuItem, "関連付けで開くToolStripMenuItem")
        '
        '関連付けで開くファイル1ToolStripMenuItem
        '
        resources.ApplyResources(Me.関連付けで開くファイル1ToolStripMenuItem, "関連付けで開くファイル1ToolStripMenuItem")
        Me.関連付けで開くファイル1ToolStripMenuItem.Name = "関連付けで開くファイル1ToolStripMenuItem"
        Me.関連付けで開くファイル1ToolStripMenuItem.Tag = "1"
        '
        '関連付けで開くファイル2ToolStripMenuItem
        '
        resources.ApplyResources(Me.関連付けで開くファイル2ToolStripMenuItem, "関連付けで開くファイル2ToolStripMenuItem")
        Me.関連付けで開くファイル2ToolStripMenuItem.Name = "関連付けで開くファイル2ToolStripMenuItem"
        Me.関連付けで開くファイル2ToolStripMenuItem.Tag = "2"
        '
        'エクスプローラで開くToolStripMenuItem
        '
        Me.エクスプローラで開くToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.エクスプローラで開くファイル1ToolStripMenuItem, Me.エクスプローラで開くファイル2ToolStripMenuItem})
        resources.ApplyResources(Me.エクスプローラで開くToolStripMenuItem, "エクスプローラで開くToolStripMenuItem")
        Me.エクスプローラで開くToolStripMenuItem.Name = "エクスプローラで開くToolStripMenuItem"
        '
        'エクスプローラで開くファイル1ToolStripMenuItem
        '
        resources.ApplyResources(Me.エクスプローラで開くファイル1ToolStripMenuItem, "エクスプローラで開くファイル1ToolStripMenuItem")
        Me.エクスプローラで開くファイル1ToolStripMenuItem.Name = "エクスプローラで開くファイル1ToolStripMenuItem"
        Me.エクスプローラで開くファイル1ToolStripMenuItem.Tag = "1"
        '
        'エクスプローラで開くファイル2ToolStripMenuItem
        '
        resources.ApplyResources(Me.エクスプローラで開くファイル2ToolStripMenuItem, "エクスプローラで開くファイル2ToolStripMenuItem")
        Me.エクスプローラで開くファイル2ToolStripMenuItem.Name = "エクスプローラで開くファイル2ToolStripMenuItem"
        Me.エクスプローラで開くファイル2ToolStripMenuItem.Tag = "2"
        '
        'マクロ出力ToolStripMenuItem
        '
        Me.マクロ出力ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.マクロ出力ファイル1ToolStripMenuItem, Me.マクロ出力ファイル2ToolStripMenuItem})
        resources.ApplyResources(Me.マクロ出力ToolStripMenuItem, "マクロ出力ToolStripMenuItem")
        Me.マクロ出力ToolStripMenuItem.Name = "マクロ出力ToolStripMenuItem"
        '
        'マクロ出力ファイル1ToolStripMenuItem
        '
        resources.ApplyResources(Me.マクロ出力ファイル1ToolStripMenuItem, "マクロ出力ファイル1ToolStripMenuItem")
        Me.マクロ出力ファイル1ToolStripMenuItem.Name = "マクロ出力ファイル1ToolStripMenuItem"
        Me.マクロ出力ファイル1ToolStripMenuItem.Tag = "1"
        '
        'マクロ出力ファイル2ToolStripMenuItem
        '
        resources.ApplyResources(Me.マクロ出力ファイル2ToolStripMenuItem, "マクロ出力ファイル2ToolStripMenuItem")
        Me.マクロ出力ファイル2ToolStripMenuItem.Name = "マクロ出力ファイル2ToolStripMenuItem"
        Me.マクロ出力ファイル2ToolStripMenuItem.Tag = "2"
        '
        '他のパスと比較ToolStripMenuItem
        '
        Me.他のパスと比較ToolStripMenuItem.Name = "他のパスと比較ToolStripMenuItem"
        resources.ApplyResources(Me.他のパスと比較ToolStripMenuItem, "他のパスと比較ToolStripMenuItem")
        '
        'パスをコピーToolStripMenuItem
        '
        Me.パスをコピーToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.パスをコピーファイル1ToolStripMenuItem, Me.パスをコピーファイル2ToolStripMenuItem})
        Me.パスをコピーToolStripMenuItem.Name = "パスをコピーToolStripMenuItem"
        resources.ApplyResources(Me.パスをコピーToolStripMenuItem, "パスをコピーToolStripMenuItem")
        '
        'パスをコピーファイル1ToolStripMenuItem
        '
        resources.ApplyResources(Me.パスをコピーファイル1ToolStripMenuItem, "パスをコピーファイル1ToolStripMenuItem")
        Me.パスをコピーファイル1ToolStripMenuItem.Name = "パスをコピーファイル1ToolStripMenuItem"
        Me.パスをコピーファイル1ToolStripMenuItem.Tag = "1"
        '
        'パスをコピーファイル2ToolStripMenuItem
        '
        resources.ApplyResources(Me.パスをコピーファイル2ToolStripMenuItem, "パスをコピーファイル2ToolStripMenuItem")
        Me.パスをコピーファイル2ToolStripMenuItem.Name = "パスをコピーファイル2ToolStripMenuItem"
        Me.パスをコピーファイル2ToolStripMenuItem.Tag = "2"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        '全てを選択ToolStripMenuItem
        '
        Me.全てを選択ToolStripMenuItem.Name = "全てを選択ToolStripMenuItem"
        resources.ApplyResources(Me.全てを選択ToolStripMenuItem, "全てを選択ToolStripMenuItem")
        '
        '選択の解除ToolStripMenuItem
        '
        Me.選択の解除ToolStripMenuItem.Name = "選択の解除ToolStripMenuItem"
        resources.ApplyResources(Me.選択の解除ToolStripMenuItem, "選択の解除ToolStripMenuItem")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "file2Only")
        Me.ImageList1.Images.SetKeyName(1, "file1Only")
        Me.ImageList1.Images.SetKeyName(2, "fileDiff")
        Me.ImageList1.Images.SetKeyName(3, "fileSame")
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.txtFolder2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFolder1, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'txtFolder2
        '
        Me.txtFolder2.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolder2.ContextMenuStrip = Me.menuTextBox
        resources.ApplyResources(Me.txtFolder2, "txtFolder2")
        Me.txtFolder2.Name = "txtFolder2"
        Me.txtFolder2.ReadOnly = True
        '
        'menuTextBox
        '
        Me.menuTextBox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.エクスプローラで開くXToolStripMenuItem, Me.コピーCToolStripMenuItem})
        Me.menuTextBox.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.menuTextBox, "menuTextBox")
        '
        'エクスプローラで開くXToolStripMenuItem
        '
        resources.ApplyResources(Me.エクスプローラで開くXToolStripMenuItem, "エクスプローラで開くXToolStripMenuItem")
        Me.エクスプローラで開くXToolStripMenuItem.Name = "エクスプローラで開くXToolStripMenuItem"
        '
        'コピーCToolStripMenuItem
        '
        resources.ApplyResources(Me.コピーCToolStripMenuItem, "コピーCToolStripMenuItem")
        Me.コピーCToolStripMenuItem.Name = "コピーCToolStripMenuItem"
        '
        'txtFolder1
        '
        Me.txtFolder1.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolder1.ContextMenuStrip = Me.menuTextBox
        resources.ApplyResources(Me.txtFolder1, "txtFolder1")
        Me.txtFolder1.Name = "txtFolder1"
        Me.txtFolder1.ReadOnly = True
        '
        'BottomToolStripPanel
        '
        resources.ApplyResources(Me.BottomToolStripPanel, "BottomToolStripPanel")
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'TopToolStripPanel
        '
        resources.ApplyResources(Me.TopToolStripPanel, "TopToolStripPanel")
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'RightToolStripPanel
        '
        resources.ApplyResources(Me.RightToolStripPanel, "RightToolStripPanel")
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'LeftToolStripPanel
        '
        resources.ApplyResources(Me.LeftToolStripPanel, "LeftToolStripPanel")
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'ContentPanel
        '
        resources.ApplyResources(Me.ContentPanel, "ContentPanel")
        '
        'FrmMainChildFolder
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "FrmMainChildFolder"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.menuTextBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 比較プロジェクトを開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 関連付けで開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 関連付けで開くファイル1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 関連付けで開くファイル2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents パスをコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents パスをコピーファイル1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents パスをコピーファイル2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 全てを選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択の解除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents エクスプローラで開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents エクスプローラで開くファイル1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents エクスプローラで開くファイル2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents TopToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents RightToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents LeftToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents ContentPanel As System.Windows.Forms.ToolStripContentPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtFolder2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFolder1 As System.Windows.Forms.TextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents headファイル名 As System.Windows.Forms.ColumnHeader
    Friend WithEvents headディレクトリ名 As System.Windows.Forms.ColumnHeader
    Friend WithEvents head比較結果 As System.Windows.Forms.ColumnHeader
    Friend WithEvents head拡張子 As System.Windows.Forms.ColumnHeader
    Friend WithEvents head更新日時1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents head更新日時2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents headサイズ1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents headサイズ2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents 全ページを比較ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 他のパスと比較ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マクロ出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マクロ出力ファイル1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents マクロ出力ファイル2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuTextBox As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents エクスプローラで開くXToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents コピーCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
End Namespace
