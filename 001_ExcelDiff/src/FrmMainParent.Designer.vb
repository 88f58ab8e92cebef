Namespace ExcelDiff
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMainParent
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem("&File")
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem("&Compare files or folders...")
        Me.mnuBatchDiff = New System.Windows.Forms.ToolStripMenuItem("&Batch compare...")
        Me.mnuOpenProject = New System.Windows.Forms.ToolStripMenuItem("Open &project...")
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem("&Save project")
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem("Save project &as...")
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem("E&xit")
        Me.mnuPage = New System.Windows.Forms.ToolStripMenuItem("&Page")
        Me.mnuPageAdd = New System.Windows.Forms.ToolStripMenuItem("&Add page")
        Me.mnuPageCopy = New System.Windows.Forms.ToolStripMenuItem("&Copy page")
        Me.mnuPageDelete = New System.Windows.Forms.ToolStripMenuItem("&Delete page")
        Me.mnuPageNameChange = New System.Windows.Forms.ToolStripMenuItem("&Rename page...")
        Me.mnuPageSelectAll = New System.Windows.Forms.ToolStripMenuItem("Select a&ll pages")
        Me.mnuPageUnSelect = New System.Windows.Forms.ToolStripMenuItem("Clear &selection")
        Me.mnuPageUp = New System.Windows.Forms.ToolStripMenuItem("&Previous page")
        Me.mnuPageDowm = New System.Windows.Forms.ToolStripMenuItem("&Next page")
        Me.mnuFileInfo = New System.Windows.Forms.ToolStripMenuItem("F&ile info")
        Me.mnuFile1 = New System.Windows.Forms.ToolStripMenuItem("File &1")
        Me.mnuFile2 = New System.Windows.Forms.ToolStripMenuItem("File &2")
        Me.mnuDiff = New System.Windows.Forms.ToolStripMenuItem("&Compare")
        Me.mnuDiffPage = New System.Windows.Forms.ToolStripMenuItem("Compare &current page")
        Me.mnuDiffAll = New System.Windows.Forms.ToolStripMenuItem("Compare &all pages")
        Me.mnuFolderUpdate = New System.Windows.Forms.ToolStripMenuItem("&Refresh folder")
        Me.mnuFolderDiff = New System.Windows.Forms.ToolStripMenuItem("Compare &selected files")
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem("&Tools")
        Me.mnuOption = New System.Windows.Forms.ToolStripMenuItem("&Options...")
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem("&Window")
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuPage, Me.mnuFileInfo, Me.mnuDiff, Me.mnuTool, Me.mnuWindow})
        Me.MenuStrip1.MdiWindowListItem = Me.mnuWindow
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuBatchDiff, New System.Windows.Forms.ToolStripSeparator, Me.mnuOpenProject, Me.mnuSave, Me.mnuSaveAs, New System.Windows.Forms.ToolStripSeparator, Me.mnuExit})
        Me.mnuPage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPageAdd, Me.mnuPageCopy, Me.mnuPageDelete, Me.mnuPageNameChange, New System.Windows.Forms.ToolStripSeparator, Me.mnuPageSelectAll, Me.mnuPageUnSelect, New System.Windows.Forms.ToolStripSeparator, Me.mnuPageUp, Me.mnuPageDowm})
        Me.mnuPageAdd.Tag = ePageCommand.pageAdd
        Me.mnuPageCopy.Tag = ePageCommand.pageCopy
        Me.mnuPageDelete.Tag = ePageCommand.pageDelete
        Me.mnuPageNameChange.Tag = ePageCommand.pageNameChange
        Me.mnuPageSelectAll.Tag = ePageCommand.pageSelectAll
        Me.mnuPageUnSelect.Tag = ePageCommand.pageUnSelect
        Me.mnuPageUp.Tag = ePageCommand.pageUp
        Me.mnuPageDowm.Tag = ePageCommand.pageDowm
        Me.mnuFileInfo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile1, Me.mnuFile2})
        Me.mnuFile1.Tag = FrmDiffInfo.enumFileNo.file1
        Me.mnuFile2.Tag = FrmDiffInfo.enumFileNo.file2
        Me.mnuDiff.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDiffPage, Me.mnuDiffAll, New System.Windows.Forms.ToolStripSeparator, Me.mnuFolderUpdate, Me.mnuFolderDiff})
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOption})
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Visible = False
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(200, 16)
        Me.ToolStripProgressBar1.Visible = False
        '
        'FrmMainParent
        '
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FrmMainParent"
        Me.Text = "ExcelDiff"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBatchDiff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPageAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPageCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPageDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPageNameChange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPageSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPageUnSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPageUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPageDowm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDiff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDiffPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDiffAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFolderUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFolderDiff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
End Class
End Namespace
