Namespace ExcelDiff
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOpen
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOpen))
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkSkipHiddenFiles = New System.Windows.Forms.CheckBox()
        Me.chkSubFolder = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbFilter = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnFileSelect2 = New System.Windows.Forms.Button()
        Me.cmbFile1 = New System.Windows.Forms.ComboBox()
        Me.btnFileSelect1 = New System.Windows.Forms.Button()
        Me.cmbFile2 = New System.Windows.Forms.ComboBox()
        Me.btnAbort = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomToolStripPanel
        '
        Me.BottomToolStripPanel.AccessibleDescription = Nothing
        Me.BottomToolStripPanel.AccessibleName = Nothing
        resources.ApplyResources(Me.BottomToolStripPanel, "BottomToolStripPanel")
        Me.BottomToolStripPanel.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.BottomToolStripPanel, resources.GetString("BottomToolStripPanel.Error"))
        Me.BottomToolStripPanel.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.BottomToolStripPanel, CType(resources.GetObject("BottomToolStripPanel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.BottomToolStripPanel, CType(resources.GetObject("BottomToolStripPanel.IconPadding"), Integer))
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'TopToolStripPanel
        '
        Me.TopToolStripPanel.AccessibleDescription = Nothing
        Me.TopToolStripPanel.AccessibleName = Nothing
        resources.ApplyResources(Me.TopToolStripPanel, "TopToolStripPanel")
        Me.TopToolStripPanel.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.TopToolStripPanel, resources.GetString("TopToolStripPanel.Error"))
        Me.TopToolStripPanel.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.TopToolStripPanel, CType(resources.GetObject("TopToolStripPanel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.TopToolStripPanel, CType(resources.GetObject("TopToolStripPanel.IconPadding"), Integer))
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'RightToolStripPanel
        '
        Me.RightToolStripPanel.AccessibleDescription = Nothing
        Me.RightToolStripPanel.AccessibleName = Nothing
        resources.ApplyResources(Me.RightToolStripPanel, "RightToolStripPanel")
        Me.RightToolStripPanel.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.RightToolStripPanel, resources.GetString("RightToolStripPanel.Error"))
        Me.RightToolStripPanel.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.RightToolStripPanel, CType(resources.GetObject("RightToolStripPanel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.RightToolStripPanel, CType(resources.GetObject("RightToolStripPanel.IconPadding"), Integer))
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'LeftToolStripPanel
        '
        Me.LeftToolStripPanel.AccessibleDescription = Nothing
        Me.LeftToolStripPanel.AccessibleName = Nothing
        resources.ApplyResources(Me.LeftToolStripPanel, "LeftToolStripPanel")
        Me.LeftToolStripPanel.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.LeftToolStripPanel, resources.GetString("LeftToolStripPanel.Error"))
        Me.LeftToolStripPanel.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.LeftToolStripPanel, CType(resources.GetObject("LeftToolStripPanel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.LeftToolStripPanel, CType(resources.GetObject("LeftToolStripPanel.IconPadding"), Integer))
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        '
        'ContentPanel
        '
        Me.ContentPanel.AccessibleDescription = Nothing
        Me.ContentPanel.AccessibleName = Nothing
        resources.ApplyResources(Me.ContentPanel, "ContentPanel")
        Me.ContentPanel.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.ContentPanel, resources.GetString("ContentPanel.Error"))
        Me.ContentPanel.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.ContentPanel, CType(resources.GetObject("ContentPanel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.ContentPanel, CType(resources.GetObject("ContentPanel.IconPadding"), Integer))
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = Nothing
        Me.btnCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackgroundImage = Nothing
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorProvider1.SetError(Me.btnCancel, resources.GetString("btnCancel.Error"))
        Me.btnCancel.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnCancel, CType(resources.GetObject("btnCancel.IconPadding"), Integer))
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.AccessibleDescription = Nothing
        Me.btnOk.AccessibleName = Nothing
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.BackgroundImage = Nothing
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorProvider1.SetError(Me.btnOk, resources.GetString("btnOk.Error"))
        Me.btnOk.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.btnOk, CType(resources.GetObject("btnOk.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnOk, CType(resources.GetObject("btnOk.IconPadding"), Integer))
        Me.btnOk.Name = "btnOk"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.chkSkipHiddenFiles)
        Me.GroupBox1.Controls.Add(Me.chkSubFolder)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbFilter)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnFileSelect2)
        Me.GroupBox1.Controls.Add(Me.cmbFile1)
        Me.GroupBox1.Controls.Add(Me.btnFileSelect1)
        Me.GroupBox1.Controls.Add(Me.cmbFile2)
        Me.ErrorProvider1.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.GroupBox1.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkSkipHiddenFiles
        '
        Me.chkSkipHiddenFiles.AccessibleDescription = Nothing
        Me.chkSkipHiddenFiles.AccessibleName = Nothing
        resources.ApplyResources(Me.chkSkipHiddenFiles, "chkSkipHiddenFiles")
        Me.chkSkipHiddenFiles.BackgroundImage = Nothing
        Me.chkSkipHiddenFiles.Checked = My.MySettings.Default.chkSkipHiddenFiles_Checked
        Me.chkSkipHiddenFiles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSkipHiddenFiles.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "chkSkipHiddenFiles_Checked", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ErrorProvider1.SetError(Me.chkSkipHiddenFiles, resources.GetString("chkSkipHiddenFiles.Error"))
        Me.chkSkipHiddenFiles.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.chkSkipHiddenFiles, CType(resources.GetObject("chkSkipHiddenFiles.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.chkSkipHiddenFiles, CType(resources.GetObject("chkSkipHiddenFiles.IconPadding"), Integer))
        Me.chkSkipHiddenFiles.Name = "chkSkipHiddenFiles"
        Me.chkSkipHiddenFiles.UseVisualStyleBackColor = True
        '
        'chkSubFolder
        '
        Me.chkSubFolder.AccessibleDescription = Nothing
        Me.chkSubFolder.AccessibleName = Nothing
        resources.ApplyResources(Me.chkSubFolder, "chkSubFolder")
        Me.chkSubFolder.BackgroundImage = Nothing
        Me.chkSubFolder.Checked = My.MySettings.Default.chkSubFolder_Checked
        Me.chkSubFolder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSubFolder.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "chkSubFolder_Checked", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ErrorProvider1.SetError(Me.chkSubFolder, resources.GetString("chkSubFolder.Error"))
        Me.chkSubFolder.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.chkSubFolder, CType(resources.GetObject("chkSubFolder.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.chkSubFolder, CType(resources.GetObject("chkSubFolder.IconPadding"), Integer))
        Me.chkSubFolder.Name = "chkSubFolder"
        Me.chkSubFolder.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = Nothing
        Me.Label4.AccessibleName = Nothing
        resources.ApplyResources(Me.Label4, "Label4")
        Me.ErrorProvider1.SetError(Me.Label4, resources.GetString("Label4.Error"))
        Me.Label4.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Label4, CType(resources.GetObject("Label4.IconPadding"), Integer))
        Me.Label4.Name = "Label4"
        '
        'cmbFilter
        '
        Me.cmbFilter.AccessibleDescription = Nothing
        Me.cmbFilter.AccessibleName = Nothing
        resources.ApplyResources(Me.cmbFilter, "cmbFilter")
        Me.cmbFilter.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.cmbFilter, resources.GetString("cmbFilter.Error"))
        Me.cmbFilter.Font = Nothing
        Me.cmbFilter.FormattingEnabled = True
        Me.ErrorProvider1.SetIconAlignment(Me.cmbFilter, CType(resources.GetObject("cmbFilter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.cmbFilter, CType(resources.GetObject("cmbFilter.IconPadding"), Integer))
        Me.cmbFilter.Name = "cmbFilter"
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.ErrorProvider1.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.Label3.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"), Integer))
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.ErrorProvider1.SetError(Me.Label2, resources.GetString("Label2.Error"))
        Me.Label2.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.Label2, CType(resources.GetObject("Label2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Label2, CType(resources.GetObject("Label2.IconPadding"), Integer))
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.ErrorProvider1.SetError(Me.Label1, resources.GetString("Label1.Error"))
        Me.Label1.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"), Integer))
        Me.Label1.Name = "Label1"
        '
        'btnFileSelect2
        '
        Me.btnFileSelect2.AccessibleDescription = Nothing
        Me.btnFileSelect2.AccessibleName = Nothing
        resources.ApplyResources(Me.btnFileSelect2, "btnFileSelect2")
        Me.btnFileSelect2.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.btnFileSelect2, resources.GetString("btnFileSelect2.Error"))
        Me.btnFileSelect2.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.btnFileSelect2, CType(resources.GetObject("btnFileSelect2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnFileSelect2, CType(resources.GetObject("btnFileSelect2.IconPadding"), Integer))
        Me.btnFileSelect2.Name = "btnFileSelect2"
        Me.btnFileSelect2.UseVisualStyleBackColor = True
        '
        'cmbFile1
        '
        Me.cmbFile1.AccessibleDescription = Nothing
        Me.cmbFile1.AccessibleName = Nothing
        Me.cmbFile1.AllowDrop = True
        resources.ApplyResources(Me.cmbFile1, "cmbFile1")
        Me.cmbFile1.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.cmbFile1, resources.GetString("cmbFile1.Error"))
        Me.cmbFile1.Font = Nothing
        Me.cmbFile1.FormattingEnabled = True
        Me.ErrorProvider1.SetIconAlignment(Me.cmbFile1, CType(resources.GetObject("cmbFile1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.cmbFile1, CType(resources.GetObject("cmbFile1.IconPadding"), Integer))
        Me.cmbFile1.Name = "cmbFile1"
        '
        'btnFileSelect1
        '
        Me.btnFileSelect1.AccessibleDescription = Nothing
        Me.btnFileSelect1.AccessibleName = Nothing
        resources.ApplyResources(Me.btnFileSelect1, "btnFileSelect1")
        Me.btnFileSelect1.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.btnFileSelect1, resources.GetString("btnFileSelect1.Error"))
        Me.btnFileSelect1.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.btnFileSelect1, CType(resources.GetObject("btnFileSelect1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnFileSelect1, CType(resources.GetObject("btnFileSelect1.IconPadding"), Integer))
        Me.btnFileSelect1.Name = "btnFileSelect1"
        Me.btnFileSelect1.UseVisualStyleBackColor = True
        '
        'cmbFile2
        '
        Me.cmbFile2.AccessibleDescription = Nothing
        Me.cmbFile2.AccessibleName = Nothing
        Me.cmbFile2.AllowDrop = True
        resources.ApplyResources(Me.cmbFile2, "cmbFile2")
        Me.cmbFile2.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.cmbFile2, resources.GetString("cmbFile2.Error"))
        Me.cmbFile2.Font = Nothing
        Me.cmbFile2.FormattingEnabled = True
        Me.ErrorProvider1.SetIconAlignment(Me.cmbFile2, CType(resources.GetObject("cmbFile2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.cmbFile2, CType(resources.GetObject("cmbFile2.IconPadding"), Integer))
        Me.cmbFile2.Name = "cmbFile2"
        '
        'btnAbort
        '
        Me.btnAbort.AccessibleDescription = Nothing
        Me.btnAbort.AccessibleName = Nothing
        resources.ApplyResources(Me.btnAbort, "btnAbort")
        Me.btnAbort.BackgroundImage = Nothing
        Me.btnAbort.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorProvider1.SetError(Me.btnAbort, resources.GetString("btnAbort.Error"))
        Me.btnAbort.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.btnAbort, CType(resources.GetObject("btnAbort.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnAbort, CType(resources.GetObject("btnAbort.IconPadding"), Integer))
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AccessibleDescription = Nothing
        Me.StatusStrip1.AccessibleName = Nothing
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.StatusStrip1, resources.GetString("StatusStrip1.Error"))
        Me.StatusStrip1.Font = Nothing
        Me.ErrorProvider1.SetIconAlignment(Me.StatusStrip1, CType(resources.GetObject("StatusStrip1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.StatusStrip1, CType(resources.GetObject("StatusStrip1.IconPadding"), Integer))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.AccessibleDescription = Nothing
        Me.ToolStripProgressBar1.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripProgressBar1, "ToolStripProgressBar1")
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'FrmOpen
        '
        Me.AcceptButton = Me.btnOk
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnAbort)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOpen"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents TopToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents RightToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents LeftToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents ContentPanel As System.Windows.Forms.ToolStripContentPanel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnFileSelect2 As System.Windows.Forms.Button
    Friend WithEvents cmbFile1 As System.Windows.Forms.ComboBox
    Friend WithEvents btnFileSelect1 As System.Windows.Forms.Button
    Friend WithEvents cmbFile2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkSubFolder As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFilter As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents chkSkipHiddenFiles As System.Windows.Forms.CheckBox

End Class
End Namespace
