Namespace ExcelDiff
<Global.System.Reflection.Obfuscation(Exclude:=True, ApplyToMembers:=True)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDiffInfo
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDiffInfo))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.FrmDiffInfoFile1 = New FrmDiffInfoFile
        Me.FrmDiffInfoFile2 = New FrmDiffInfoFile
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.CausesValidation = False
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.FrmDiffInfoFile1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FrmDiffInfoFile2, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'FrmDiffInfoFile1
        '
        Me.FrmDiffInfoFile1.BackColor = System.Drawing.Color.Red
        Me.FrmDiffInfoFile1.captionText = "File 1 Info."
        Me.FrmDiffInfoFile1.CausesValidation = False
        resources.ApplyResources(Me.FrmDiffInfoFile1, "FrmDiffInfoFile1")
        Me.FrmDiffInfoFile1.MaximumSize = New System.Drawing.Size(10000000, 150)
        Me.FrmDiffInfoFile1.Name = "FrmDiffInfoFile1"
        Me.FrmDiffInfoFile1.Tag = ""
        '
        'FrmDiffInfoFile2
        '
        Me.FrmDiffInfoFile2.BackColor = System.Drawing.SystemColors.Control
        Me.FrmDiffInfoFile2.captionText = "File 2 Info."
        Me.FrmDiffInfoFile2.CausesValidation = False
        resources.ApplyResources(Me.FrmDiffInfoFile2, "FrmDiffInfoFile2")
        Me.FrmDiffInfoFile2.MaximumSize = New System.Drawing.Size(10000000, 150)
        Me.FrmDiffInfoFile2.Name = "FrmDiffInfoFile2"
        '
        'FrmDiffInfo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CausesValidation = False
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "FrmDiffInfo"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrmDiffInfoFile2 As ExcelDiff.FrmDiffInfoFile
    Friend WithEvents FrmDiffInfoFile1 As ExcelDiff.FrmDiffInfoFile
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
End Namespace
