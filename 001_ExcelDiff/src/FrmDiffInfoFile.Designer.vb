Namespace ExcelDiff
<Global.System.Reflection.Obfuscation(Exclude:=True, ApplyToMembers:=True)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDiffInfoFile
    Inherits System.Windows.Forms.UserControl

    'ユーザーコントロールがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDiffInfoFile))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.切り取りToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.コピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.貼り付けToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.クリアToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnExcel = New System.Windows.Forms.Button
        Me.btnFile = New System.Windows.Forms.Button
        Me.cmbFile = New System.Windows.Forms.ComboBox
        Me.cmbArea = New System.Windows.Forms.ComboBox
        Me.btnArea = New System.Windows.Forms.Button
        Me.cmbAreaName = New System.Windows.Forms.ComboBox
        Me.btnRange = New System.Windows.Forms.Button
        Me.cmbRange_E = New System.Windows.Forms.ComboBox
        Me.cmbRange_S = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbRange = New System.Windows.Forms.ComboBox
        Me.btnTitleRow = New System.Windows.Forms.Button
        Me.cmbTitleRow = New System.Windows.Forms.ComboBox
        Me.chkTitleRow = New System.Windows.Forms.CheckBox
        Me.btnTitleCol = New System.Windows.Forms.Button
        Me.cmbTitleCol = New System.Windows.Forms.ComboBox
        Me.chkTitleCol = New System.Windows.Forms.CheckBox
        Me.GrpFile = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GrpFile.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.切り取りToolStripMenuItem, Me.コピーToolStripMenuItem, Me.貼り付けToolStripMenuItem, Me.クリアToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        '切り取りToolStripMenuItem
        '
        resources.ApplyResources(Me.切り取りToolStripMenuItem, "切り取りToolStripMenuItem")
        Me.切り取りToolStripMenuItem.Name = "切り取りToolStripMenuItem"
        '
        'コピーToolStripMenuItem
        '
        resources.ApplyResources(Me.コピーToolStripMenuItem, "コピーToolStripMenuItem")
        Me.コピーToolStripMenuItem.Name = "コピーToolStripMenuItem"
        '
        '貼り付けToolStripMenuItem
        '
        resources.ApplyResources(Me.貼り付けToolStripMenuItem, "貼り付けToolStripMenuItem")
        Me.貼り付けToolStripMenuItem.Name = "貼り付けToolStripMenuItem"
        '
        'クリアToolStripMenuItem
        '
        Me.クリアToolStripMenuItem.Name = "クリアToolStripMenuItem"
        resources.ApplyResources(Me.クリアToolStripMenuItem, "クリアToolStripMenuItem")
        '
        'btnExcel
        '
        resources.ApplyResources(Me.btnExcel, "btnExcel")
        Me.btnExcel.CausesValidation = False
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'btnFile
        '
        resources.ApplyResources(Me.btnFile, "btnFile")
        Me.btnFile.CausesValidation = False
        Me.btnFile.Name = "btnFile"
        Me.btnFile.UseVisualStyleBackColor = True
        '
        'cmbFile
        '
        Me.cmbFile.AllowDrop = True
        resources.ApplyResources(Me.cmbFile, "cmbFile")
        Me.cmbFile.FormattingEnabled = True
        Me.cmbFile.Name = "cmbFile"
        '
        'cmbArea
        '
        resources.ApplyResources(Me.cmbArea, "cmbArea")
        Me.cmbArea.CausesValidation = False
        Me.cmbArea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbArea.FormattingEnabled = True
        Me.cmbArea.Items.AddRange(New Object() {resources.GetString("cmbArea.Items"), resources.GetString("cmbArea.Items1")})
        Me.cmbArea.Name = "cmbArea"
        '
        'btnArea
        '
        resources.ApplyResources(Me.btnArea, "btnArea")
        Me.btnArea.CausesValidation = False
        Me.btnArea.Name = "btnArea"
        Me.btnArea.UseVisualStyleBackColor = True
        '
        'cmbAreaName
        '
        resources.ApplyResources(Me.cmbAreaName, "cmbAreaName")
        Me.cmbAreaName.CausesValidation = False
        Me.cmbAreaName.FormattingEnabled = True
        Me.cmbAreaName.Name = "cmbAreaName"
        '
        'btnRange
        '
        resources.ApplyResources(Me.btnRange, "btnRange")
        Me.btnRange.CausesValidation = False
        Me.btnRange.Name = "btnRange"
        Me.btnRange.UseVisualStyleBackColor = True
        '
        'cmbRange_E
        '
        Me.cmbRange_E.CausesValidation = False
        resources.ApplyResources(Me.cmbRange_E, "cmbRange_E")
        Me.cmbRange_E.FormattingEnabled = True
        Me.cmbRange_E.Name = "cmbRange_E"
        '
        'cmbRange_S
        '
        Me.cmbRange_S.CausesValidation = False
        resources.ApplyResources(Me.cmbRange_S, "cmbRange_S")
        Me.cmbRange_S.FormattingEnabled = True
        Me.cmbRange_S.Name = "cmbRange_S"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.CausesValidation = False
        Me.Label2.Name = "Label2"
        '
        'cmbRange
        '
        resources.ApplyResources(Me.cmbRange, "cmbRange")
        Me.cmbRange.CausesValidation = False
        Me.cmbRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRange.FormattingEnabled = True
        Me.cmbRange.Items.AddRange(New Object() {resources.GetString("cmbRange.Items"), resources.GetString("cmbRange.Items1"), resources.GetString("cmbRange.Items2"), resources.GetString("cmbRange.Items3")})
        Me.cmbRange.Name = "cmbRange"
        '
        'btnTitleRow
        '
        resources.ApplyResources(Me.btnTitleRow, "btnTitleRow")
        Me.btnTitleRow.CausesValidation = False
        Me.btnTitleRow.Name = "btnTitleRow"
        Me.btnTitleRow.UseVisualStyleBackColor = True
        '
        'cmbTitleRow
        '
        resources.ApplyResources(Me.cmbTitleRow, "cmbTitleRow")
        Me.cmbTitleRow.CausesValidation = False
        Me.cmbTitleRow.FormattingEnabled = True
        Me.cmbTitleRow.Name = "cmbTitleRow"
        '
        'chkTitleRow
        '
        resources.ApplyResources(Me.chkTitleRow, "chkTitleRow")
        Me.chkTitleRow.CausesValidation = False
        Me.chkTitleRow.Name = "chkTitleRow"
        Me.chkTitleRow.UseVisualStyleBackColor = True
        '
        'btnTitleCol
        '
        resources.ApplyResources(Me.btnTitleCol, "btnTitleCol")
        Me.btnTitleCol.CausesValidation = False
        Me.btnTitleCol.Name = "btnTitleCol"
        Me.btnTitleCol.UseVisualStyleBackColor = True
        '
        'cmbTitleCol
        '
        resources.ApplyResources(Me.cmbTitleCol, "cmbTitleCol")
        Me.cmbTitleCol.CausesValidation = False
        Me.cmbTitleCol.FormattingEnabled = True
        Me.cmbTitleCol.Name = "cmbTitleCol"
        '
        'chkTitleCol
        '
        resources.ApplyResources(Me.chkTitleCol, "chkTitleCol")
        Me.chkTitleCol.CausesValidation = False
        Me.chkTitleCol.Name = "chkTitleCol"
        Me.chkTitleCol.UseVisualStyleBackColor = True
        '
        'GrpFile
        '
        Me.GrpFile.BackColor = System.Drawing.SystemColors.Control
        Me.GrpFile.CausesValidation = False
        Me.GrpFile.Controls.Add(Me.TableLayoutPanel1)
        Me.GrpFile.Controls.Add(Me.btnTitleRow)
        Me.GrpFile.Controls.Add(Me.cmbFile)
        Me.GrpFile.Controls.Add(Me.cmbTitleRow)
        Me.GrpFile.Controls.Add(Me.btnRange)
        Me.GrpFile.Controls.Add(Me.chkTitleRow)
        Me.GrpFile.Controls.Add(Me.btnFile)
        Me.GrpFile.Controls.Add(Me.btnTitleCol)
        Me.GrpFile.Controls.Add(Me.btnExcel)
        Me.GrpFile.Controls.Add(Me.cmbTitleCol)
        Me.GrpFile.Controls.Add(Me.cmbArea)
        Me.GrpFile.Controls.Add(Me.chkTitleCol)
        Me.GrpFile.Controls.Add(Me.cmbAreaName)
        Me.GrpFile.Controls.Add(Me.btnArea)
        Me.GrpFile.Controls.Add(Me.cmbRange)
        resources.ApplyResources(Me.GrpFile, "GrpFile")
        Me.GrpFile.Name = "GrpFile"
        Me.GrpFile.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.CausesValidation = False
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbRange_S, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbRange_E, 2, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.BlinkRate = 500
        Me.ErrorProvider1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.ErrorProvider1.ContainerControl = Me
        '
        'FrmDiffInfoFile
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Red
        Me.CausesValidation = False
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.GrpFile)
        Me.MaximumSize = New System.Drawing.Size(10000000, 500)
        Me.Name = "FrmDiffInfoFile"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GrpFile.ResumeLayout(False)
        Me.GrpFile.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 切り取りToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents コピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 貼り付けToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents クリアToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents btnFile As System.Windows.Forms.Button
    Friend WithEvents cmbFile As System.Windows.Forms.ComboBox
    Friend WithEvents cmbArea As System.Windows.Forms.ComboBox
    Friend WithEvents btnArea As System.Windows.Forms.Button
    Friend WithEvents cmbAreaName As System.Windows.Forms.ComboBox
    Friend WithEvents btnRange As System.Windows.Forms.Button
    Friend WithEvents cmbRange_E As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRange_S As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbRange As System.Windows.Forms.ComboBox
    Friend WithEvents btnTitleRow As System.Windows.Forms.Button
    Friend WithEvents cmbTitleRow As System.Windows.Forms.ComboBox
    Friend WithEvents chkTitleRow As System.Windows.Forms.CheckBox
    Friend WithEvents btnTitleCol As System.Windows.Forms.Button
    Friend WithEvents cmbTitleCol As System.Windows.Forms.ComboBox
    Friend WithEvents chkTitleCol As System.Windows.Forms.CheckBox
    Friend WithEvents GrpFile As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
End Namespace
