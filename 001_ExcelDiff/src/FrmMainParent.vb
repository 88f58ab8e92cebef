Namespace ExcelDiff
''' <summary>
''' MDI main window. It owns the Excel helper that every child shares, opens what only it can open
''' and handles the command line that the shell extension writes (see CommandLineArgs).
''' </summary>
Public Class FrmMainParent
    ''' <summary>One Excel helper for the whole program; the forms read it as FrmMainParent.objExcel.</summary>
    Public Shared objExcel As clsExcel

    Public Sub New()
        InitializeComponent()
        ' Made after InitializeComponent, so the worker that starts Excel reports back on this thread.
        If objExcel Is Nothing Then objExcel = New clsExcel
        For Each parent As ToolStripMenuItem In New ToolStripMenuItem() {mnuFile1, mnuFile2}
            For Each cmd As eFileInfoCommand In New eFileInfoCommand() {eFileInfoCommand.copy, eFileInfoCommand.cut, eFileInfoCommand.paste, eFileInfoCommand.clear, eFileInfoCommand.selectSet, eFileInfoCommand.selectClear}
                parent.DropDownItems.Add(New ToolStripMenuItem(New String() {"&Copy", "Cu&t", "&Paste", "C&lear", "&Mark", "&Unmark"}(parent.DropDownItems.Count), Nothing, AddressOf mnuFileInfoCommand_Click) With {.Tag = cmd})
            Next
        Next
        updateEnable()
    End Sub

    ''' <summary>
    ''' Closes the book in Excel unless another project window still uses it.
    ''' </summary>
    Public Sub FileClose(ByVal child As FrmMainChild, ByVal fileName As String)
        For Each frm As Form In Me.MdiChildren
            If frm IsNot child AndAlso TypeOf frm Is FrmMainChild AndAlso CType(frm, FrmMainChild).IsUseFile(fileName) Then Exit Sub
        Next
        objExcel.ExcelClose(fileName)
    End Sub

    ''' <summary>
    ''' Clears the error tips of the project windows before a comparison starts.
    ''' </summary>
    Public Sub DellToolTips()
        For Each frm As Form In Me.MdiChildren
            If TypeOf frm Is FrmMainChild Then CType(frm, FrmMainChild).ClearErrorProvider()
        Next
    End Sub

    ''' <summary>
    ''' Enables the menu items for the active child; the page and paste items ask the child's *Check commands.
    ''' </summary>
    Public Sub updateEnable()
        Dim child As FrmMainChild = TryCast(Me.ActiveMdiChild, FrmMainChild)
        For Each item As ToolStripMenuItem In New ToolStripMenuItem() {mnuSave, mnuSaveAs, mnuPage, mnuFileInfo, mnuDiffPage, mnuDiffAll}
            item.Enabled = child IsNot Nothing
        Next
        mnuFolderUpdate.Enabled = TypeOf Me.ActiveMdiChild Is FrmMainChildFolder
        mnuFolderDiff.Enabled = mnuFolderUpdate.Enabled
        If child Is Nothing Then Exit Sub
        mnuPageDelete.Enabled = child.PageCommand(ePageCommand.pageDeleteCheck)
        mnuPageUnSelect.Enabled = child.PageCommand(ePageCommand.pageUnselectCheck)
        For Each parent As ToolStripMenuItem In New ToolStripMenuItem() {mnuFile1, mnuFile2}
            parent.DropDownItems(2).Enabled = child.FileInfoCommand(CType(parent.Tag, FrmDiffInfo.enumFileNo), eFileInfoCommand.pasteCheck)
        Next
    End Sub

    Private Sub FrmMainParent_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate, MenuStrip1.MenuActivate
        updateEnable()
    End Sub

    Private Sub FrmMainParent_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        objExcel.CloseAllExcel()
    End Sub

    ''' <summary>
    ''' Command line: [/P | /E] [/C] [/O:option] [/F:result file] [/V] file1 file2 | project.edf.
    ''' Without a switch the files wait in FrmOpen; /P runs FrmOpen, /E also compares every page.
    ''' With no argument only the update check runs.
    ''' </summary>
    Private Sub FrmMainParent_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim args As ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        If args.Count = 0 Then
            clsWeb.UpdateAccess(eMsgFlag.Auto)
            Exit Sub
        End If
        ' Excel starts on a worker that reports back on this thread; its wait would block here, so let it report first.
        Do While objExcel.bgw.IsBusy
            Application.DoEvents()
        Loop
        Dim files As New List(Of String)
        Dim mode As String = ""
        Dim closeFlag As Boolean = False
        Dim prg As FrmProgress = My.Forms.FrmProgress
        For Each arg As String In args
            Select Case True
                Case arg = "/P", arg = "/E"
                    mode = arg
                Case arg = "/C"
                    closeFlag = True
                Case arg = "/V"
                    prg.notOpenFlag = True
                Case arg.StartsWith("/F:")
                    prg.outputFileName = arg.Substring(3)
                Case arg.StartsWith("/O:") AndAlso clsOptionList.GetInstance.Dic.ContainsKey(arg.Substring(3))
                    clsOptionList.GetInstance.CurrentItemName = arg.Substring(3)
                Case arg.StartsWith("/O:")
                    MsgBox(clsMsg.GetErrText(My.Resources.msg_NotExistOptionItem, New String() {arg.Substring(3)}), MsgBoxStyle.Exclamation)
                    Exit Sub
                Case files.Count = 2 OrElse (arg.StartsWith("/") AndAlso Not IO.File.Exists(arg) AndAlso Not IO.Directory.Exists(arg))
                    MsgBox(My.Resources.commandLineHelp, MsgBoxStyle.Information)
                    Exit Sub
                Case Else
                    files.Add(arg)
            End Select
        Next
        Dim child As FrmMainChild = Nothing
        If files.Count = 1 Then
            child = New FrmMainChild With {.MdiParent = Me}
            child.OpenProject(files(0))
            child.Show()
        ElseIf files.Count = 2 Then
            Dim frm As New FrmOpen With {.exeFlag = mode <> ""}
            frm.cmbFile1.Text = files(0)
            frm.cmbFile2.Text = files(1)
            ' As FrmOpen_Shown does; with exeFlag the files are read before Shown.
            frm.cmbFilter.SelectedIndex = 0
            If frm.exeFlag Then
                ' FrmOpen runs and closes itself while it loads; Mono's MDI windows do not survive that.
                frm.ShowDialog(Me)
            Else
                frm.MdiParent = Me
                frm.Show()
            End If
            child = TryCast(Me.ActiveMdiChild, FrmMainChild)
        Else
            MsgBox(My.Resources.commandLineHelp, MsgBoxStyle.Information)
        End If
        If mode = "/E" AndAlso child IsNot Nothing Then
            runDiff(child, eTabType.allTab)
            If closeFlag Then Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The comparison reports to the default FrmProgress instance, so that instance runs it.
    ''' </summary>
    Private Sub runDiff(ByVal child As FrmMainChild, ByVal tabType As eTabType)
        Using prg As FrmProgress = My.Forms.FrmProgress
            ReDim prg.diffProgressData(0)
            prg.diffProgressData(0).diffForm = child
            prg.diffProgressData(0).tabType = tabType
            prg.ShowDialog(Me)
        End Using
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        Dim frm As New FrmOpen With {.MdiParent = Me}
        frm.Show()
    End Sub

    Private Sub mnuBatchDiff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBatchDiff.Click
        Dim frm As New FrmBatchDiff With {.MdiParent = Me}
        frm.Show()
    End Sub

    Private Sub mnuOpenProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenProject.Click
        Using dlg As New OpenFileDialog With {.Filter = My.Resources.FilterEDF}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Dim child As New FrmMainChild With {.MdiParent = Me}
            Try
                child.OpenProject(dlg.FileName)
            Catch ex As ExcelDiffException
                clsMsg.showErrMsg(ex, MsgBoxStyle.Exclamation)
            End Try
            child.Show()
        End Using
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        CType(Me.ActiveMdiChild, FrmMainChild).SaveAs()
    End Sub

    Private Sub mnuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAs.Click
        CType(Me.ActiveMdiChild, FrmMainChild).SaveAsName()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuPageCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPageAdd.Click, mnuPageCopy.Click, mnuPageDelete.Click, mnuPageNameChange.Click, mnuPageSelectAll.Click, mnuPageUnSelect.Click, mnuPageUp.Click, mnuPageDowm.Click
        CType(Me.ActiveMdiChild, FrmMainChild).PageCommand(CType(CType(sender, ToolStripItem).Tag, ePageCommand))
    End Sub

    Private Sub mnuFileInfoCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim item As ToolStripItem = CType(sender, ToolStripItem)
        CType(Me.ActiveMdiChild, FrmMainChild).FileInfoCommand(CType(item.OwnerItem.Tag, FrmDiffInfo.enumFileNo), CType(item.Tag, eFileInfoCommand))
    End Sub

    Private Sub mnuDiffPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDiffPage.Click
        runDiff(CType(Me.ActiveMdiChild, FrmMainChild), eTabType.activeTab)
    End Sub

    Private Sub mnuDiffAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDiffAll.Click
        runDiff(CType(Me.ActiveMdiChild, FrmMainChild), eTabType.allTab)
    End Sub

    Private Sub mnuFolderUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderUpdate.Click
        CType(Me.ActiveMdiChild, FrmMainChildFolder).UpdateFolder(ToolStripProgressBar1)
    End Sub

    Private Sub mnuFolderDiff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderDiff.Click
        CType(Me.ActiveMdiChild, FrmMainChildFolder).ExecuteDiff()
    End Sub

    Private Sub mnuOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOption.Click
        Using frm As New FrmOption(clsOptionList.GetInstance.CurrentItemName)
            frm.ShowDialog(Me)
        End Using
    End Sub
End Class
End Namespace
