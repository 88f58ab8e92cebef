Namespace ExcelDiff
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Reflection.Obfuscation(Exclude:=True, ApplyToMembers:=True)> _
Partial Class FrmProgress
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmProgress))
        Me.lblProject = New System.Windows.Forms.Label
        Me.txtProject = New System.Windows.Forms.TextBox
        Me.prgPage = New System.Windows.Forms.ProgressBar
        Me.btnAbort = New System.Windows.Forms.Button
        Me.lblTotalProgress = New System.Windows.Forms.Label
        Me.lblPageProgress = New System.Windows.Forms.Label
        Me.txtPage = New System.Windows.Forms.TextBox
        Me.lblPage = New System.Windows.Forms.Label
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.prgTotal = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'lblProject
        '
        resources.ApplyResources(Me.lblProject, "lblProject")
        Me.lblProject.Name = "lblProject"
        '
        'txtProject
        '
        resources.ApplyResources(Me.txtProject, "txtProject")
        Me.txtProject.Name = "txtProject"
        Me.txtProject.ReadOnly = True
        '
        'prgPage
        '
        resources.ApplyResources(Me.prgPage, "prgPage")
        Me.prgPage.Name = "prgPage"
        '
        'btnAbort
        '
        resources.ApplyResources(Me.btnAbort, "btnAbort")
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.UseVisualStyleBackColor = True
        '
        'lblTotalProgress
        '
        resources.ApplyResources(Me.lblTotalProgress, "lblTotalProgress")
        Me.lblTotalProgress.Name = "lblTotalProgress"
        '
        'lblPageProgress
        '
        resources.ApplyResources(Me.lblPageProgress, "lblPageProgress")
        Me.lblPageProgress.Name = "lblPageProgress"
        '
        'txtPage
        '
        resources.ApplyResources(Me.txtPage, "txtPage")
        Me.txtPage.Name = "txtPage"
        Me.txtPage.ReadOnly = True
        '
        'lblPage
        '
        resources.ApplyResources(Me.lblPage, "lblPage")
        Me.lblPage.Name = "lblPage"
        '
        'prgTotal
        '
        resources.ApplyResources(Me.prgTotal, "prgTotal")
        Me.prgTotal.Name = "prgTotal"
        '
        'FrmProgress
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.prgTotal)
        Me.Controls.Add(Me.btnAbort)
        Me.Controls.Add(Me.prgPage)
        Me.Controls.Add(Me.txtPage)
        Me.Controls.Add(Me.txtProject)
        Me.Controls.Add(Me.lblPageProgress)
        Me.Controls.Add(Me.lblTotalProgress)
        Me.Controls.Add(Me.lblPage)
        Me.Controls.Add(Me.lblProject)
        Me.Name = "FrmProgress"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProject As System.Windows.Forms.Label
    Friend WithEvents txtProject As System.Windows.Forms.TextBox
    Friend WithEvents prgPage As System.Windows.Forms.ProgressBar
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    Friend WithEvents lblTotalProgress As System.Windows.Forms.Label
    Friend WithEvents lblPageProgress As System.Windows.Forms.Label
    Friend WithEvents txtPage As System.Windows.Forms.TextBox
    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents prgTotal As System.Windows.Forms.ProgressBar

End Class
End Namespace
