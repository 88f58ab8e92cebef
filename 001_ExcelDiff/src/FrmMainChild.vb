' Keeps one comparison project window: a tab strip whose pages each hold a FrmDiffInfo editor
' pairing an area of a left file with an area of a right file. ExecuteDiff is the run path. It
' calls MakeDiffData to pick the tabs, builds a result book, and for each tab fetches the data and
' compares it through clsDiff. It writes the cells through clsExcel and then saves or removes the
' book. It retries from the top after a COM failure. The project is persisted as structChildDataV4
' XML via GetData/SetData, and v3 files are converted on read. Tab Tag values carry multi-select
' and drag-marker state shared by the mouse handlers, DrawItem and refreshTabControl.
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports System.ComponentModel

Namespace ExcelDiff
<Global.System.Reflection.Obfuscation(Exclude:=True, ApplyToMembers:=True)> _
Public Class FrmMainChild
    ''' <summary>
    ''' Form size captured in the constructor right after InitializeComponent, before any layout
    ''' change made later.
    ''' </summary>
    Public frmMainChildSize As Drawing.Size
    ''' <summary>
    ''' Last project data read by OpenProject or written by saveProject.
    ''' </summary>
    Private FileInfoData As structChildDataV4
    ''' <summary>
    ''' Excel wrapper shared with the parent form, taken in the constructor; all workbook access in
    ''' this window goes through it.
    ''' </summary>
    Private objExcel As clsExcel
    ''' <summary>
    ''' Sheet names of one file, collected once per distinct left/right file pair during ExecuteDiff
    ''' and passed to CellSetSheetConst.
    ''' </summary>
    Public Structure structSheetConstSub
        Public fileName As String
        Public sheetArray As ArrayList
    End Structure
    ''' <summary>
    ''' One left/right file pair; file is sized to two entries, index 0 for the left file and 1 for
    ''' the right.
    ''' </summary>
    Public Structure structsheetConst
        Public file() As structSheetConstSub
    End Structure
    ''' <summary>
    ''' Which side of the target tab a new page goes on; addTabPage turns it into an insert
    ''' position.
    ''' </summary>
    Private Enum typeLeftRight
        left
        right
    End Enum
    ''' <summary>
    ''' Drag state of the tab strip: none while not dragging, insert when Shift is held during a
    ''' drag (adds a copied page), move otherwise.
    ''' </summary>
    Private Enum tabInsertMode
        none
        insert
        move
    End Enum
    ''' <summary>
    ''' Reset to none on mouse up, mouse leave and any move without the left button, so a stale drag
    ''' never carries over.
    ''' </summary>
    Private insertMode As tabInsertMode = tabInsertMode.none
    ''' <summary>
    ''' X where the current drag began; MouseMove refreshes it while insertMode is none, so it holds
    ''' the press point once a drag starts.
    ''' </summary>
    Private insertStartX As Integer
    ''' <summary>
    ''' Cursor last created for a tab drag.
    ''' </summary>
    Private dragCursor As System.Windows.Forms.Cursor
    ''' <summary>
    ''' Cached Tag of each tab, compared by refreshTabControl so the strip is repainted only when a
    ''' tag or the tab count changed.
    ''' </summary>
    Private tabTag() As String
    ''' <summary>
    ''' Values stored in each TabPage.Tag: multiSelect marks tabs chosen with Ctrl+click, and the
    ''' two insert values mark the drop target drawn with a red bar.
    ''' </summary>
    Public Enum tabMode
        none
        multiSelect
        insertLeftSelect
        insertRightSelect
    End Enum
    ''' <summary>
    ''' Setting the name also rewrites the window caption through setMainText.
    ''' </summary>
    Public Property fileName() As String
        Get
            Return mFileName
        End Get
        Set(ByVal value As String)
            mFileName = value
            setMainText()
        End Set
    End Property
    Private mFileName As String
    ''' <summary>
    ''' Setting the status also rewrites the caption, so new and modified projects show their
    ''' resource suffix.
    ''' </summary>
    Public Property fileStatus() As eFileStatus
        Get
            Return mFileStatus
        End Get
        Set(ByVal value As eFileStatus)
            mFileStatus = value
            setMainText()
        End Set
    End Property
    Private mFileStatus As eFileStatus
    ''' <summary>
    ''' While False, checkPageName returns False at once without any message box; the drag code
    ''' clears it around copyTabPage.
    ''' </summary>
    Private pageCheckEnable As Boolean = True
    ''' <summary>
    ''' Builds the window and borrows the parent's clsExcel instance, so the parent must already
    ''' have created it.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        Me.HelpProvider1.HelpNamespace = My.Resources.helpFileName
        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。
        Me.Panel1.AutoScrollMinSize = Me.FrmDiffInfo1.MinimumSize
        Me.frmMainChildSize = Me.Size
        objExcel = FrmMainParent.objExcel
    End Sub
    ''' <summary>
    ''' Fills diff with the tabs to compare, one entry per tab with its trimmed name and index, and
    ''' returns True. Each entry's diffResult is sized to two slots, index 0 for the left side and 1
    ''' for the right.
    ''' </summary>
    Public Function MakeDiffData(ByVal checkTab As eTabType, ByRef diff() As clsDiff.typeDiffResult) As Boolean

        Dim debugMode As Integer = 1
        Dim sw1 As New System.Diagnostics.Stopwatch
        Dim ret As Boolean = False

        ' Active-tab mode takes every multi-selected tab, or the selected tab alone when none is
        ' multi-selected; e.g. tabs 1 and 3 multi-selected give two entries with tabIndex 1 and 3.
        If checkTab = eTabType.activeTab Then
            ReDim diff(0)
            ReDim diff(0).diffResult(1)
            Dim checkCount As Integer = 0
            Dim multiSelectFlag As Boolean = False
            For i As Integer = 0 To TabControl1.TabPages.Count - 1
                If TabControl1.TabPages.Item(i).Tag = tabMode.multiSelect Then
                    ' diff starts with one slot, so it grows by one slot for the second and later
                    ' multi-selected tabs, and each new slot gets its own two diffResult entries.
                    If checkCount > diff.Length - 1 Then
                        ReDim Preserve diff(checkCount)
                        ReDim Preserve diff(checkCount).diffResult(1)
                    End If
                    diff(checkCount).tabName = TabControl1.TabPages.Item(i).Text.TrimEnd
                    diff(checkCount).tabIndex = i
                    checkCount += 1
                    multiSelectFlag = True
                End If
            Next
            If multiSelectFlag = False Then
                diff(0).tabName = TabControl1.SelectedTab.Text.TrimEnd
                diff(0).tabIndex = TabControl1.SelectedIndex
            End If
        Else
            ' All-tabs mode: one entry per tab, in tab order.
            ReDim diff(TabControl1.TabCount - 1)
            For i As Integer = 0 To diff.Length - 1
                ReDim diff(i).diffResult(1)
            Next
            For i As Integer = 0 To TabControl1.TabCount - 1
                diff(i).tabName = TabControl1.TabPages.Item(i).Text.TrimEnd
                diff(i).tabIndex = i
            Next
        End If
        ret = True

        Return ret
    End Function
    ''' <summary>
    ''' Validates the same tab set MakeDiffData would pick, before a run. On the first tab whose
    ''' name or settings fail, it selects that tab so the user sees the problem and returns False.
    ''' </summary>
    Public Function CheckCondition(ByVal checkTab As eTabType) As Boolean

        Dim functionReturnValue As Boolean = False
        Dim checkTabList As New ArrayList

        If checkTab = eTabType.activeTab Then
            Dim multiSelectFlag As Boolean = False
            For Each tab As TabPage In TabControl1.TabPages
                If tab.Tag = tabMode.multiSelect Then
                    multiSelectFlag = True
                    checkTabList.Add(tab)
                End If
            Next
            If multiSelectFlag = False Then
                checkTabList.Add(TabControl1.SelectedTab)
            End If
        Else
            For Each tab As TabPage In TabControl1.TabPages
                checkTabList.Add(tab)
            Next
        End If
        ' Name rules come first (checkPageName shows its own message), then the page editor's own
        ' CheckCondition.
        For Each tab As TabPage In checkTabList
            If checkPageName(tab.Text, tab) = False Then
                TabControl1.SelectedTab = tab
                Exit Function
            End If
            If Me.findFrmDiffInfo2(tab.Text.TrimEnd).CheckCondition() = False Then
                TabControl1.SelectedTab = tab
                Exit Function
            End If
        Next

        functionReturnValue = True

        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Runs the whole comparison into one result workbook and returns True once a page's results
    ''' have been written. The Do loop exists only for retries: a COMException lets the user retry
    ''' up to ten times, each time restarting Excel and restoring the progress bars.
    ''' </summary>
    Public Function ExecuteDiff(ByVal checkTab As eTabType, ByRef resultExcelApl As Object, ByVal outputFileName As String) As Boolean

        Dim functionReturnValue As Boolean = False
        Dim prg As FrmProgress
        Dim total As Integer
        Dim page As Integer
        Dim excelBook As Object = Nothing
        Dim retryCount As Integer = 0

        Do
            ' Progress values are captured at the start of each attempt so a retry can rewind the
            ' bars to where this attempt began.
            prg = FrmProgress
            total = prg.prgTotal.Value
            page = prg.prgPage.Value

            excelBook = Nothing

            Try
                Dim sw1 As New System.Diagnostics.Stopwatch
                Dim sw2 As New System.Diagnostics.Stopwatch
                Dim debugMode As Integer = 1
                Dim diff() As clsDiff.typeDiffResult = Nothing
                Dim diffObject As New clsDiff
                Dim objOption As clsOption = clsOptionList.GetInstance.CurrentObjOption

                Try

                    clsUtl.DebugPrint(debugMode, "比較データを作成する", sw1, clsUtl.enumStartStop.startMode)

                    If Not MakeDiffData(checkTab, diff) Then
                        Exit Do
                    End If

                    clsUtl.DebugPrint(debugMode, "比較データを作成する", sw1, clsUtl.enumStartStop.endMode)

                    ' The result book is named from the left file of the first tab to compare,
                    ' without its extension.
                    Dim tabString As String = findFrmDiffInfo2(diff(0).tabName).FrmDiffInfoFile1.cmbFile.Text
                    Dim baseFileName As String = IO.Path.GetFileNameWithoutExtension(tabString)
                    clsUtl.DebugPrint(debugMode, "結果ブック生成", sw1, clsUtl.enumStartStop.startMode)
                    excelBook = objExcel.MakeResultBook(resultExcelApl, outputFileName, baseFileName)
                    clsUtl.DebugPrint(debugMode, "結果ブック生成", sw1, clsUtl.enumStartStop.endMode)
                    prg.IsAbort()
                    ' One progress page per tab entry; IsAbort is checked before the per-page loop
                    ' starts.
                    prg.SetPageCount(diff.Length)

                    '全シート名
                    Dim sheetConst() As structsheetConst = Nothing
                    ' -1 means no pair collected yet, so the duplicate scan below runs zero times
                    ' on the first page.
                    Dim sheetConstCount As Integer = -1
                    ' Becomes True when any page has differences or the sheet-structure output is
                    ' written; it decides below whether the book is renamed.
                    Dim sheetConstOutputFlag As Boolean = False


                    For Cnt As Integer = 0 To diff.Length - 1
                        prg.ProgStartPage(diff(Cnt).tabName, Cnt + 1)
                        Try
                            clsUtl.DebugPrint(debugMode, "【" & diff(Cnt).tabName & "】を比較", sw1, clsUtl.enumStartStop.startMode)
                            clsUtl.DebugPrint(debugMode + 1, "オブジェクトを取得", sw2, clsUtl.enumStartStop.startMode)

                            ' Names are checked again because tabs may have been renamed after
                            ' CheckCondition. On failure, the source books opened so far are
                            ' closed before leaving.
                            If checkPageName(diff(Cnt).tabName, TabControl1.TabPages.Item(diff(Cnt).tabIndex)) = False Then
                                closeSourceBooks(diff, Cnt)
                                Exit Do
                            End If
                            ' GetDiffData fills diff(Cnt) including the two targetObject
                            ' worksheets used by the macro call and the comparison.
                            If Me.findFrmDiffInfo2(diff(Cnt).tabName).GetDiffData(diff(Cnt)) = False Then
                                closeSourceBooks(diff, Cnt)
                                Exit Do
                            End If

                            ' The optional start macro receives both worksheets; the data is then
                            ' read again so the comparison uses the sheets as the macro left them.
                            If objOption.Mcr_chkMacroExeStart = True Then
                                objExcel.extMacroExe(objOption.Mcr_txtMacroExeStart, "ExcelDiff_DiffStart", diff(Cnt).diffResult(0).targetObject.Worksheet, diff(Cnt).diffResult(1).targetObject.Worksheet)
                                If Me.findFrmDiffInfo2(diff(Cnt).tabName).GetDiffData(diff(Cnt)) = False Then
                                    closeSourceBooks(diff, Cnt)
                                    Exit Do
                                End If
                            End If

                            clsUtl.DebugPrint(debugMode + 1, "オブジェクトを取得", sw2, clsUtl.enumStartStop.endMode)

                            ' Collects the sheet names of each file pair once. E.g. three tabs all
                            ' comparing A.xlsx with B.xlsx add a single sheetConst entry.
                            Dim addFlag As Boolean = True
                            For i As Integer = 0 To sheetConstCount
                                If sheetConst(i).file(0).fileName = diff(Cnt).diffResult(0).diffInfo.fileName And _
                                   sheetConst(i).file(1).fileName = diff(Cnt).diffResult(1).diffInfo.fileName Then
                                    addFlag = False
                                    Exit For
                                End If
                            Next
                            If addFlag = True Then
                                ReDim Preserve sheetConst(sheetConstCount + 1)
                                ReDim Preserve sheetConst(sheetConstCount + 1).file(1)
                                For i As Integer = 0 To 1
                                    sheetConst(sheetConstCount + 1).file(i).fileName = diff(Cnt).diffResult(i).diffInfo.fileName
                                    sheetConst(sheetConstCount + 1).file(i).sheetArray = objExcel.GetAreaName(diff(Cnt).diffResult(i).diffInfo.fileName, eAreaType.sheetName, True)

                                Next
                                sheetConstCount += 1
                            End If
                            clsUtl.DebugPrint(debugMode + 1, "比較", sw2, clsUtl.enumStartStop.startMode)
                            ' The comparison itself; CellSet then writes diff(Cnt) into excelBook
                            ' and may return an object for the end macro.
                            diffObject.ExecuteDiff(diff(Cnt))
                            clsUtl.DebugPrint(debugMode + 1, "比較", sw2, clsUtl.enumStartStop.endMode)
                            clsUtl.DebugPrint(debugMode + 1, "結果出力", sw2, clsUtl.enumStartStop.startMode)
                            Dim result As Object = objExcel.CellSet(diff(Cnt), resultExcelApl, excelBook)
                            clsUtl.DebugPrint(debugMode + 1, "結果出力", sw2, clsUtl.enumStartStop.endMode)
                            If diff(Cnt).NoChangeFlag = False Then
                                sheetConstOutputFlag = True
                            End If
                            If objOption.Mcr_chkMacroExeEnd = True Then
                                If result IsNot Nothing Then
                                    objExcel.extMacroExe(objOption.Mcr_txtMacroExeEnd, "ExcelDiff_DiffEnd", result, , , , , , , , , )
                                End If
                            End If
                            ' The object returned by CellSet is released whether or not the end
                            ' macro ran.
                            Call objExcel.ReleaseObj(result)
                            functionReturnValue = True
                        Finally
                            ' Both worksheet references are released and cleared in this Finally,
                            ' so they are dropped even when the page exits early or throws.
                            For i As Integer = 0 To 1
                                Call objExcel.ReleaseObj(diff(Cnt).diffResult(i).targetObject)
                                diff(Cnt).diffResult(i).targetObject = Nothing
                            Next
                            clsUtl.DebugPrint(debugMode, "【" & diff(Cnt).tabName & "】を比較", sw1, clsUtl.enumStartStop.endMode)
                        End Try
                    Next ' For Cnt
                    ' All source books are closed after the last page, including files shared by
                    ' several tabs.
                    closeSourceBooks(diff, diff.Length - 1)
                    If objOption.Pdf_SheetConst = eSheetConst.resultSheet Then
                        clsUtl.DebugPrint(debugMode + 1, "シート構成の結果出力", sw2, clsUtl.enumStartStop.startMode)
                        If objExcel.CellSetSheetConst(sheetConst, resultExcelApl, excelBook, objOption.Pdf_ResultSheetLang) = True Then
                            sheetConstOutputFlag = True
                        End If
                        clsUtl.DebugPrint(debugMode + 1, "シート構成の結果出力", sw2, clsUtl.enumStartStop.endMode)
                    End If

                    ' With no differences and no sheet-structure output, the result file is saved
                    ' again under the same folder with "=_" in front of its name and the first
                    ' file is deleted. E.g. C:\out\R.xlsx becomes C:\out\=_R.xlsx, and the Finally
                    ' block then saves and closes that new file.
                    If objOption.Pdf_ResultFileName = eResultFileName.FixedResult Or objOption.Pdf_ResultFileName = eResultFileName.FileNameDependResult Then
                        If sheetConstOutputFlag = False Then
                            Dim oldFileName As String
                            Dim newFileName As String
                            Dim tempFileName As String
                            Dim dirName As String
                            Dim fileName As String
                            oldFileName = excelBook.FullName
                            dirName = IO.Path.GetDirectoryName(oldFileName)
                            fileName = IO.Path.GetFileName(oldFileName)
                            newFileName = "=_" & fileName
                            tempFileName = IO.Path.Combine(dirName, newFileName)
                            excelBook.SaveAs(tempFileName)
                            '削除
                            Kill(oldFileName)
                        End If
                    End If
                    Exit Do
                Finally
                    ' Runs on success, early exit and exception alike, so the result book is
                    ' always saved or closed and its COM reference released.
                    If excelBook IsNot Nothing Then

                        clsUtl.DebugPrint(debugMode, "終了処理 & ファイル保存", sw2, clsUtl.enumStartStop.startMode)
                        Dim workSheet As Object = excelBook.Worksheets
                        ' A result book with exactly four worksheets is saved, closed and its file
                        ' deleted; any other count runs the book's finalProcess macro with the
                        ' selected tab name and then saves it.
                        If workSheet.Count = 4 Then
                            Dim oldFileName As String = excelBook.FullName
                            excelBook.save()
                            excelBook.close()
                            Try
                                Kill(oldFileName)
                            Catch exIO As IO.IOException
                            End Try
                        Else
                            'シートが複数のときは先頭シートを最終処理に
                            resultExcelApl.run("'" & excelBook.name & "'!finalProcess", TabControl1.SelectedTab.Text.TrimEnd)
                            excelBook.save()
                            ' When the result is not to be left open, Excel is made visible only
                            ' around the close call and hidden again afterwards.
                            If objOption.Pdf_ResultFileOpen = False Then
                                resultExcelApl.visible = True
                                excelBook.close()
                                resultExcelApl.visible = False
                            End If
                        End If
                        Call objExcel.ReleaseObj(workSheet)
                        clsUtl.DebugPrint(debugMode, "終了処理 & ファイル保存", sw2, clsUtl.enumStartStop.endMode)
                    End If
                    Call objExcel.ReleaseObj(excelBook)
                End Try
            Catch ex As System.Runtime.InteropServices.COMException
                ' The retry counter is never reset inside this call, so at most ten retries
                ' happen. Answering No rethrows; after the tenth failure the loop ends without
                ' rethrowing.
                If retryCount < 10 Then
                    If MsgBox("システムエラーが発生しました。再試行しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                        Throw ex
                    End If
                    ' The half-built result book is closed and its file deleted before Excel is
                    ' restarted; a delete that fails with an IO error is ignored.
                    If excelBook IsNot Nothing Then
                        Dim errFileName As String = excelBook.FullName
                        excelBook.close()
                        Try
                            Kill(errFileName)
                        Catch exIO As IO.IOException
                        End Try
                    End If
                    retryCount += 1
                    FrmMainParent.objExcel.RestartExcelApl()
                    prg.prgTotal.Value = total
                    prg.prgPage.Value = page
                    Continue Do
                End If
                Exit Do
            End Try
        Loop


        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Closes both source files of every entry from 0 through lastIndex; on early exit lastIndex is
    ''' the failing page, so books that page opened are closed too.
    ''' </summary>
    Private Sub closeSourceBooks(ByVal diff() As clsDiff.typeDiffResult, ByVal lastIndex As Integer)
        For i As Integer = 0 To lastIndex
            For Each item As clsDiff.typeDiffResultSub In diff(i).diffResult
                objExcel.ExcelClose(item.diffInfo.fileName)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Clears the validation marks on every page's editor.
    ''' </summary>
    Public Sub ClearErrorProvider()
        For i As Integer = 0 To Me.TabControl1.TabCount - 1
            Me.findFrmDiffInfo(i).ClearErrorProvider()
        Next
    End Sub

    ''' <summary>
    ''' Loads project data into the tabs. The first page goes into the existing first tab, and each
    ''' later page is appended after the current last tab and filled. Expects one tab with an editor
    ''' to exist already; a Nothing pageData leaves the window unchanged.
    ''' </summary>
    Public Sub SetData(ByRef data As structChildDataV4)

        If Not data.pageData Is Nothing Then
            findFrmDiffInfo(0).SetData(data.pageData(0))
            For i As Integer = 1 To data.pageData.Length - 1
                addTabPage(data.pageData(i).pageName, TabControl1.TabPages.Count - 1, typeLeftRight.right)
                findFrmDiffInfo(i).SetData(data.pageData(i))
            Next
            ' Tab captions keep one trailing space; all lookups compare with TrimEnd, so the space
            ' never takes part in name matching.
            TabControl1.TabPages.Item(0).Text = data.pageData(0).pageName.TrimEnd & " "
        End If
    End Sub
    ''' <summary>
    ''' Builds a snapshot of every tab in order, taking the page name from the trimmed tab caption
    ''' rather than from the editor.
    ''' </summary>
    Public Function GetData() As structChildDataV4

        Dim data As New structChildDataV4
        ReDim data.pageData(TabControl1.TabPages.Count - 1)
        For i As Integer = 0 To TabControl1.TabPages.Count - 1
            data.pageData(i) = findFrmDiffInfo(i).GetData()
            data.pageData(i).pageName = TabControl1.TabPages(i).Text.TrimEnd
        Next

        Return data
    End Function


    ''' <summary>
    ''' Dispatches menu and toolbar page commands; the check commands and pageUp/pageDowm return
    ''' their own result, the rest return True.
    ''' </summary>
    Public Function PageCommand(ByVal command As ePageCommand) As Boolean
        Dim ret As Boolean = True
        Select Case command
            Case ePageCommand.pageAdd
                pageAdd()
            Case ePageCommand.pageCopy
                pageCopy()
            Case ePageCommand.pageDelete
                pageDelete()
            Case ePageCommand.pageDeleteCheck
                Return pageDeleteCheck()
            Case ePageCommand.pageNameChange
                pageNameChange()
            Case ePageCommand.pageSelectAll
                pageSelectAll()
            Case ePageCommand.pageUnSelect
                pageUnSelect()
            Case ePageCommand.pageUnselectCheck
                Return pageUnSelectCheck()
            Case ePageCommand.pageUp
                Return pageUp()
            Case ePageCommand.pageDowm
                Return pageDowm()
        End Select

        Return ret
    End Function

    ''' <summary>
    ''' Forwards a file command to the editor of the selected tab only.
    ''' </summary>
    Public Function FileInfoCommand(ByVal index As FrmDiffInfo.enumFileNo, ByVal command As eFileInfoCommand) As Boolean

        Return findFrmDiffInfo(TabControl1.SelectedIndex).FileInfoCommand(index, command)
    End Function
    ''' <summary>
    ''' True as soon as any tab's editor reports using the file; tabs without an editor are skipped.
    ''' </summary>
    Public Function IsUseFile(ByVal fileName As String) As Boolean
        Dim ret As Boolean = False
        For i As Integer = 0 To TabControl1.TabPages.Count - 1
            If Not findFrmDiffInfo(i) Is Nothing Then

                ret = findFrmDiffInfo(i).IsUseFile(fileName)
                If ret = True Then
                    Exit For
                End If
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' A read error is shown and leaves the window as it was. Data with no pages marks the window
    ''' as a new unnamed project and throws beforeVerFileException for the caller to handle.
    ''' </summary>
    Public Sub OpenProject(ByVal targetName As String)
        Try
            FileInfoData = readProject(targetName)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        If FileInfoData.pageData Is Nothing Then
            Me.fileName = ""
            Me.fileStatus = eFileStatus.newFile
            Throw New beforeVerFileException(My.Resources.ERR_beforeVerFile, Nothing)
        End If
        SetData(FileInfoData)
    End Sub
    ''' <summary>
    ''' Tries the v3 layout first. If that read succeeds the user is told, each page and file entry
    ''' is copied across, and the status is set to updated so closing asks to save in the new
    ''' format. Any exception falls back to reading the file directly as structChildDataV4, marked
    ''' as saved.
    ''' </summary>
    Private Function readProject(ByVal targetName As String) As structChildDataV4

        Dim ret As New structChildDataV4

        Dim serializeClass As New clsFileInfo
        Try
            'v3との後方互換のためのコード
            clsXml.Read(serializeClass, targetName)
            MsgBox(My.Resources.msg_UpdateV3Project, MsgBoxStyle.Information)
            ReDim ret.pageData(UBound(serializeClass.FileInfoData.pageData))
            For i As Integer = 0 To UBound(serializeClass.FileInfoData.pageData)
                ret.pageData(i).pageName = serializeClass.FileInfoData.pageData(i).pageName
                ReDim ret.pageData(i).fileData(UBound(serializeClass.FileInfoData.pageData(i).fileData))
                For k As Integer = 0 To UBound(serializeClass.FileInfoData.pageData(i).fileData)
                    ret.pageData(i).fileData(k).fileName = serializeClass.FileInfoData.pageData(i).fileData(k).fileName
                    ret.pageData(i).fileData(k).areaName = serializeClass.FileInfoData.pageData(i).fileData(k).areaName
                    ret.pageData(i).fileData(k).rangeStr = serializeClass.FileInfoData.pageData(i).fileData(k).rangeStr
                    ret.pageData(i).fileData(k).tilteCheck = serializeClass.FileInfoData.pageData(i).fileData(k).tilteCheck
                    ret.pageData(i).fileData(k).titleType = serializeClass.FileInfoData.pageData(i).fileData(k).titleType

                    ' The v3 file stores area and range types as text labels. Labels not listed
                    ' here leave the field at its enum default.
                    Select Case serializeClass.FileInfoData.pageData(i).fileData(k).areaType
                        Case "シート名"
                            ret.pageData(i).fileData(k).areaType = eAreaType.sheetName
                        Case "セル名前"
                            ret.pageData(i).fileData(k).areaType = eAreaType.cellName
                    End Select

                    Select Case serializeClass.FileInfoData.pageData(i).fileData(k).rangeType
                        Case "全範囲"
                            ret.pageData(i).fileData(k).rangeType = eRangeType.all
                        Case "印刷範囲"
                            ret.pageData(i).fileData(k).rangeType = eRangeType.print
                        Case "アドレス"
                            ret.pageData(i).fileData(k).rangeType = eRangeType.address
                        Case "値"
                            ret.pageData(i).fileData(k).rangeType = eRangeType.value
                    End Select
                Next
            Next
            Me.fileName = targetName
            Me.fileStatus = eFileStatus.updateFile

            Return ret
        Catch ex As Exception
            Call clsXml.Read(ret, targetName)
            Me.fileName = targetName
            Me.fileStatus = eFileStatus.savedFile
            Return ret
        End Try
    End Function
    ''' <summary>
    ''' Overwrites in place only when the name is an existing file and contains a backslash. Windows
    ''' named by SetDiffData hold a bare name such as "Book2", so they go to the Save As dialog.
    ''' </summary>
    Public Sub SaveAs()
        '保存されている場合のその名前で保存

        If My.Computer.FileSystem.FileExists(Me.fileName) And InStr(Me.fileName, "\", CompareMethod.Binary) >= 1 Then

            saveProject(Me.fileName)
        Else
            SaveAsName()
        End If
    End Sub
    Public Sub SaveAsName()
        ' Opens in My Documents with the current name given the .edf extension; cancelling leaves
        ' the name and status unchanged.
        Dim Dlg As New SaveFileDialog
        '初期表示するディレクトリ
        Dlg.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        Dlg.FileName = IO.Path.GetFileNameWithoutExtension(Me.fileName) & ".edf"
        '表示するファイルの種類を指定できる（ExcelDiffファイル|*.edf|すべてのファイル|*.*）
        Dlg.Filter = My.Resources.FilterEDF

        If Dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            'OKボタンがクリックされたとき、選択された文字列を読み込む
            saveProject(Dlg.FileName)
        End If
    End Sub
    ''' <summary>
    ''' Writes GetData to XML, then adopts the new name and saved status, which also updates the
    ''' caption.
    ''' </summary>
    Private Sub saveProject(ByVal targetFileName As String)

        FileInfoData = Me.GetData
        Call clsXml.Write(FileInfoData, targetFileName)
        Me.fileName = targetFileName
        Me.fileStatus = eFileStatus.savedFile
    End Sub

    ''' <summary>
    ''' Gathers the distinct left and right file names of every tab and asks the MDI parent to close
    ''' each one for this window; nothing is closed if the form has no MDI parent.
    ''' </summary>
    Private Sub closeFileUsed()
        Dim fileList As New ArrayList

        For i As Integer = 0 To Me.TabControl1.TabPages.Count - 1
            If Not Me.findFrmDiffInfo(i) Is Nothing Then
                Dim fn(1) As String
                fn(0) = Me.findFrmDiffInfo(i).FrmDiffInfoFile1.cmbFile.Text
                fn(1) = Me.findFrmDiffInfo(i).FrmDiffInfoFile2.cmbFile.Text
                For k As Integer = 0 To fn.Length - 1
                    If fileList.IndexOf(fn(k)) = -1 Then
                        fileList.Add(fn(k))
                    End If
                Next
            End If
        Next
        If Not Me.MdiParent Is Nothing Then
            For Each fn As String In fileList
                CType(Me.MdiParent, FrmMainParent).FileClose(Me, fn)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds a new project from two files by pairing their sheets into pages, and returns the
    ''' number of pages made. Sheets that find no partner are appended to wizardInfo.infoData.
    ''' infoCount is advanced by reference so errors from several calls accumulate in one list.
    ''' </summary>
    Public Function SetDiffData(ByRef prgBar As ToolStripProgressBar, ByRef wizardInfo As FrmErrorList, ByRef infoCount As Integer, ByVal fileName1 As String, ByVal fileName2 As String) As Integer
        '新しいウィンドウの作成
        Dim wCount As Integer = 0
        Dim windowName As String = IO.Path.GetFileNameWithoutExtension(fileName2)
        ' Picks a window name not used by another open project window: the right file's base name,
        ' then "name 1", "name 2" and so on, rescanning all forms after each clash. E.g. with
        ' "Book" open, the name becomes "Book 1".
        Do
            For Each fr As Form In Application.OpenForms
                If fr.GetType Is GetType(FrmMainChild) Then
                    If wCount = 0 Then
                        windowName = IO.Path.GetFileNameWithoutExtension(fileName2)
                    Else
                        windowName = IO.Path.GetFileNameWithoutExtension(fileName2) & " " & wCount.ToString
                    End If
                    If windowName = CType(fr, FrmMainChild).fileName Then
                        wCount += 1
                        Continue Do
                    End If
                End If
            Next
            Exit Do
        Loop

        Me.MdiParent = FrmMainParent
        Me.fileName = windowName

        Dim openFileName(1) As String
        openFileName(0) = fileName1
        openFileName(1) = fileName2

        ' Files that are neither Excel nor CSV go through openFileExceptExcel, and the returned
        ' name is used from here on.
        For i As Integer = 0 To 1
            If Not clsExt.IsExcel(openFileName(i)) And Not clsExt.IsCsv(openFileName(i)) Then
                openFileName(i) = objExcel.openFileExceptExcel(openFileName(i))
            End If
        Next

        '全シート名
        Dim areaName() As ArrayList = Nothing
        ReDim areaName(1)
        For i As Integer = 0 To 1
            areaName(i) = objExcel.GetAreaName(openFileName(i), eAreaType.sheetName, True)
        Next
        ' The bar maximum is both sheet counts plus two steps of ten for the two name fetches
        ' below, plus one step per sheet in each pairing loop. E.g. 3 and 4 sheets give 27.
        If prgBar IsNot Nothing Then
            prgBar.Step = 1
            prgBar.Minimum = 0
            prgBar.Maximum = areaName(0).Count + areaName(1).Count + 10 + 10
        End If

        '一致するシート名
        Dim sameAreaName() As ArrayList = Nothing
        ReDim sameAreaName(1)

        For i As Integer = 0 To 1
            If prgBar IsNot Nothing Then prgBar.Value += 10
            sameAreaName(i) = objExcel.GetAreaName(openFileName(i), eAreaType.sheetName, False)

        Next
        Dim childData As New structChildDataV4

        Dim pageCount As Integer = 0

        ' When each file has exactly one sheet, the two are paired whatever their names.
        If sameAreaName(0).Count = 1 And sameAreaName(1).Count = 1 Then
            SetDiffDataSub(childData, pageCount, openFileName, New String() {sameAreaName(0).Item(0), sameAreaName(1).Item(0)})
        Else

            Dim sheetDetect As eSheetDetect = clsOptionList.GetInstance.CurrentObjOption.Pdf_SheetDetect
            For i1 As Integer = 0 To sameAreaName(0).Count - 1
                If prgBar IsNot Nothing Then prgBar.PerformStep()

                Dim i2 As Integer
                ' Right-hand partner of the left sheet: by equal name or by the same position, per
                ' the sheet-detect option. -1 means no partner.
                If sheetDetect = eSheetDetect.sameSheetName Then
                    i2 = sameAreaName(1).IndexOf(sameAreaName(0).Item(i1))
                Else
                    '順番に
                    If i1 > sameAreaName(1).Count - 1 Then
                        i2 = -1
                    Else
                        i2 = i1
                    End If
                End If
                If i2 = -1 Then
                    ' With the index fallback option, an unmatched name still pairs with the sheet
                    ' at the same position if the right file has one.
                    Dim diffSheetDetect As eDiffSheetDetect = clsOptionList.GetInstance.CurrentObjOption.Pdf_DiffSheetDetect
                    Select Case diffSheetDetect
                        Case eDiffSheetDetect.diffSheetIndex
                            If i1 > sameAreaName(1).Count - 1 Then
                                i2 = -1
                            Else
                                i2 = i1
                            End If

                        Case Else
                            '初期値
                    End Select
                End If
                If i2 <> -1 Then
                    SetDiffDataSub(childData, pageCount, openFileName, New String() {sameAreaName(0).Item(i1), sameAreaName(1).Item(i2)})
                Else
                    'エラーリストへ
                    ReDim Preserve wizardInfo.infoData(infoCount)
                    With wizardInfo.infoData(infoCount)
                        .fileName = IO.Path.GetFileName(openFileName(0))
                        .fileNameFull = openFileName(0)
                        .areaName = CStr(sameAreaName(0).Item(i1))
                        .comment = clsMsg.GetErrText(My.Resources.CmntSheetNoExistFile2, .areaName)
                    End With

                    infoCount += 1
                End If
            Next
        End If

        '問題（Ｙのシート反応が不正）のため上記処理を修正
        For i1 As Integer = 0 To sameAreaName(1).Count - 1
            If prgBar IsNot Nothing Then prgBar.PerformStep()

            Dim exist As Boolean = False
            For i2 As Integer = 0 To pageCount - 1
                If childData.pageData(i2).fileData(1).areaName = sameAreaName(1).Item(i1) Then
                    exist = True
                End If
            Next
            If exist = False Then
                'エラーリストへ
                ReDim Preserve wizardInfo.infoData(infoCount)
                With wizardInfo.infoData(infoCount)
                    .fileName = IO.Path.GetFileName(openFileName(1))
                    .fileNameFull = openFileName(1)
                    .areaName = CStr(sameAreaName(1).Item(i1))
                    .comment = clsMsg.GetErrText(My.Resources.CmntSheetNoExistFile1, .areaName)
                End With
                infoCount += 1
            End If
        Next

        ' SetData runs only when at least one page was built; the window is marked updated either
        ' way.
        If pageCount <> 0 Then
            'エラーシートを除く
            SetData(childData)
        End If
        Me.fileStatus = eFileStatus.updateFile

        Return pageCount
    End Function

    ''' <summary>
    ''' Appends one page to childData named after the left sheet. For each side it asks Excel for
    ''' the range type, start and end and the title row and column settings, then advances
    ''' pageCount.
    ''' </summary>
    Private Sub SetDiffDataSub(ByRef childData As structChildDataV4, ByRef pageCount As Integer, ByVal fileName() As String, ByVal sheetName() As String)
        ReDim Preserve childData.pageData(pageCount)
        ReDim Preserve childData.pageData(pageCount).fileData(1)

        With childData.pageData(pageCount)
            .pageName = sheetName(0)
            For k As Integer = 0 To 1
                .fileData(k).fileName = fileName(k)
                .fileData(k).areaType = eAreaType.sheetName
                .fileData(k).areaName = sheetName(k)
                objExcel.ExcelDiffGetRange(fileName(k), sheetName(k), .fileData(k).rangeType, .fileData(k).rangeStr.startStr, .fileData(k).rangeStr.endStr)
                objExcel.ExcelDiffGetTitleRow(fileName(k), sheetName(k), .fileData(k).tilteCheck.row, .fileData(k).titleType.row)
                objExcel.ExcelDiffGetTitleColumn(fileName(k), sheetName(k), .fileData(k).tilteCheck.column, .fileData(k).titleType.column)
            Next
        End With
        pageCount += 1
    End Sub

    ''' <summary>
    ''' Only a user close of a modified project asks, and only when the ignore-updates setting is
    ''' off.
    ''' </summary>
    Private Sub FrmMainChild_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If e.CloseReason = CloseReason.UserClosing Then
                If Me.fileStatus = eFileStatus.updateFile Then
                    If My.Settings.chkIgnoreUpdateProject_Checked = False Then
                        Dim ret As MsgBoxResult = MsgBox(clsMsg.GetErrText(My.Resources.msg_saveChanges, IO.Path.GetFileName(Me.fileName)), MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question)
                        ' A Yes saves; if the save did not end in saved status (e.g. the dialog
                        ' was cancelled), closing is stopped. Cancel stops closing, and other
                        ' answers close without saving.
                        If ret = MsgBoxResult.Yes Then
                            '上書きモードなし
                            Me.SaveAs()
                            If Me.fileStatus <> eFileStatus.savedFile Then
                                e.Cancel = True
                            End If
                        ElseIf ret = MsgBoxResult.Cancel Then
                            e.Cancel = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            e.Cancel = True
        End Try

    End Sub


    ''' <summary>
    ''' Releases the files this window used, then lets the parent refresh its enabled commands.
    ''' </summary>
    Private Sub FrmMainChild_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.closeFileUsed()
        CType(Me.MdiParent, FrmMainParent).updateEnable()
    End Sub


    ''' <summary>
    ''' Validation marks are drawn at fixed screen positions, so they are cleared whenever the
    ''' window moves.
    ''' </summary>
    Private Sub FrmMainChild_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move

        'エラープロバイダをクリアする
        Me.ClearErrorProvider()
    End Sub

    ''' <summary>
    ''' Runs for any page editor's Changed event, both the designer one and those added by
    ''' addTabPage. objName1 names the left or right file panel and objName2 the control changed.
    ''' </summary>
    Private Sub FrmDiffInfo_Changed(ByVal sender As Object, ByVal objName1 As String, ByVal objName2 As String) Handles FrmDiffInfo1.Changed
        Me.fileStatus = eFileStatus.updateFile

        Dim diffInfo As FrmDiffInfo = CType(sender, FrmDiffInfo)
        Dim controlList() As Control
        If objName1 = "FrmDiffInfoFile1" Then
            controlList = clsUtl.GetAllControls(Me.findFrmDiffInfo(Me.TabControl1.SelectedIndex).FrmDiffInfoFile1)
        Else
            controlList = clsUtl.GetAllControls(Me.findFrmDiffInfo(Me.TabControl1.SelectedIndex).FrmDiffInfoFile2)
        End If
        ' With sheet-page linking on, choosing a sheet renames the selected tab to that sheet, but
        ' only if the name passes checkPageName and is not empty.
        If objName2 = "cmbAreaName" And My.Settings.chkLinkSheetPage_Checked = True Then
            For Each ctl As Control In controlList
                If ctl.Name = objName2 Then
                    If checkPageName(CType(ctl, ComboBox).Text, Me.TabControl1.SelectedTab) Then
                        If String.IsNullOrEmpty(CType(ctl, ComboBox).Text) = False Then
                            Me.TabControl1.SelectedTab.Text = CType(ctl, ComboBox).Text & " "
                        End If
                    End If
                End If
            Next
        End If


        '同じコンポーネントに書き込み
        For i As Integer = 0 To Me.TabControl1.TabPages.Count - 1
            If Me.TabControl1.TabPages.Item(i).Tag = tabMode.multiSelect And i <> Me.TabControl1.SelectedIndex Then
                Dim controlList2() As Control
                If objName1 = "FrmDiffInfoFile1" Then
                    controlList2 = clsUtl.GetAllControls(Me.findFrmDiffInfo(i).FrmDiffInfoFile1)
                Else
                    controlList2 = clsUtl.GetAllControls(Me.findFrmDiffInfo(i).FrmDiffInfoFile2)
                End If

                Dim find As Boolean = False
                For Each ctlFrom As Control In controlList
                    For Each ctlTo As Control In controlList2
                        If ctlFrom.Name = objName2 And ctlFrom.Name = ctlTo.Name Then
                            If TypeOf ctlFrom Is ComboBox Then
                                If CType(ctlTo, ComboBox).Text <> CType(ctlFrom, ComboBox).Text Then
                                    Me.findFrmDiffInfo(i).SetChangedEventEnable(False)
                                    CType(ctlTo, ComboBox).Text = CType(ctlFrom, ComboBox).Text
                                    Me.findFrmDiffInfo(i).SetChangedEventEnable(True)
                                End If
                                find = True
                                Exit For
                            ElseIf TypeOf ctlFrom Is CheckBox Then
                                If CType(ctlTo, CheckBox).Checked <> CType(ctlFrom, CheckBox).Checked Then
                                    Me.findFrmDiffInfo(i).SetChangedEventEnable(False)
                                    CType(ctlTo, CheckBox).Checked = CType(ctlFrom, CheckBox).Checked
                                    Me.findFrmDiffInfo(i).SetChangedEventEnable(True)
                                End If
                                find = True
                                Exit For
                            End If
                        End If
                    Next
                    If find = True Then
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enables "unselect" only when some tab is multi-selected, and "delete" only when more than
    ''' one tab exists.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        Me.選択の解除ToolStripMenuItem.Enabled = pageUnSelectCheck()
        Me.ページの削除ToolStripMenuItem.Enabled = pageDeleteCheck()

    End Sub

    Private Sub ページの追加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ページの追加ToolStripMenuItem.Click
        pageAdd()
    End Sub
    Private Sub ページのコピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ページのコピーToolStripMenuItem.Click
        pageCopy()
    End Sub

    Private Sub ページの削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ページの削除ToolStripMenuItem.Click
        pageDelete()
    End Sub
    Private Sub ページ名の変更ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ページ名の変更ToolStripMenuItem.Click
        pageNameChange()
    End Sub
    Private Sub 全てのページを選択ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全てのページを選択ToolStripMenuItem.Click
        pageSelectAll()
    End Sub
    Private Sub 選択の解除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択の解除ToolStripMenuItem.Click
        pageUnSelect()
    End Sub

#Region "tabControl関連"
    ''' <summary>
    ''' Owner draws each tab: multi-selected tabs are blue with white text, the selected tab uses
    ''' normal colours, and other tabs have grey text lowered by two pixels.
    ''' </summary>
    Private Sub TabControl1_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem

        Dim tabCtl As TabControl = CType(sender, TabControl)
        Dim tab As TabPage = tabCtl.TabPages.Item(e.Index)

        '色を決定する
        Dim brushBack As Brush
        Dim brushTextFore As Brush
        Dim rectTab As RectangleF
        If tab.Tag = CStr(tabMode.multiSelect) Then
            rectTab = New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
            brushBack = Brushes.Blue
            brushTextFore = Brushes.White
        Else
            brushBack = SystemBrushes.Control
            If e.State = DrawItemState.Selected Then
                'アクティブなので表示を変える
                rectTab = New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
                brushTextFore = SystemBrushes.ControlText
            Else
                rectTab = New RectangleF(e.Bounds.X, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height)
                brushTextFore = Brushes.Gray
            End If
        End If
        '文字列の中央寄せのフォーマットを作成
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        '背景を塗りつぶす
        e.Graphics.FillRectangle(brushBack, e.Bounds)
        '文字を描く
        e.Graphics.DrawString(tab.Text, e.Font, brushTextFore, rectTab, sf)
        sf.Dispose()
        ' Drop markers are a two-pixel red line just inside the left or right edge of the target
        ' tab.
        If tab.Tag = CStr(tabMode.insertRightSelect) Or tab.Tag = CStr(tabMode.insertLeftSelect) Then
            Dim pn As New Pen(Color.Red)
            pn.Width = 2
            Dim r As Rectangle = TabControl1.GetTabRect(e.Index)

            If tab.Tag = tabMode.insertLeftSelect Then
                e.Graphics.DrawLine(pn, r.Left + 3, r.Top, r.Left + 3, r.Bottom)
            Else
                e.Graphics.DrawLine(pn, r.Right - 4, r.Top, r.Right - 4, r.Bottom)
            End If
            pn.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' A left click with Ctrl toggles multi-select on the tab the control has just selected. Any
    ''' other button clears every tab's state, selects the tab under the pointer by X alone, and
    ''' opens the page menu there.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Dim me1 As MouseEventArgs = CType(e, MouseEventArgs)
        If me1.Button = MouseButtons.Left Then
            If (Me.ModifierKeys And Keys.Control) = Keys.Control Then
                insertMode = tabInsertMode.none
                If TabControl1.SelectedTab.Tag = tabMode.multiSelect Then
                    Me.TabControl1.SelectedTab.Tag = tabMode.none
                Else
                    Me.TabControl1.SelectedTab.Tag = tabMode.multiSelect
                End If
            End If
        Else
            For i As Integer = 0 To TabControl1.TabPages.Count - 1
                Dim tab As TabPage = Me.TabControl1.TabPages.Item(i)
                tab.Tag = tabMode.none
                Dim r As Rectangle = TabControl1.GetTabRect(i)
                If r.Left <= me1.X And me1.X <= r.Right Then
                    Me.TabControl1.SelectedTab = Me.TabControl1.TabPages.Item(i)
                End If
            Next
            Dim pnt As New Point
            pnt.X = me1.X
            pnt.Y = me1.Y
            Me.ContextMenuStrip1.Show(Me.TabControl1, pnt)
        End If

        refreshTabControl()
    End Sub

    ''' <summary>
    ''' Tracks a tab drag. A press-and-move of more than 20 pixels from insertStartX starts insert
    ''' (Shift) or move mode. It marks the tab under the pointer as the drop target and shows the
    ''' matching cursor. E.g. pressed at X 100, a move to 125 looks for targets right of the
    ''' selected tab.
    ''' </summary>
    Private Sub TabControl1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseMove
        If insertMode = tabInsertMode.none Then
            insertStartX = e.X
        End If

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim diff As Integer = 20
            If insertStartX + diff < e.X Or insertStartX - diff > e.X Then
                Dim cursorFile As String
                If (Me.ModifierKeys And Keys.Shift) = Keys.Shift Then
                    insertMode = tabInsertMode.insert
                    cursorFile = "addPage"
                Else
                    insertMode = tabInsertMode.move
                    cursorFile = "movePage1"
                End If
                For Each tab As TabPage In Me.TabControl1.TabPages
                    tab.Tag = tabMode.none
                Next
                Dim cursorInFlag As Boolean = False
                Dim startFor As Integer
                Dim endFor As Integer
                Dim tagMode As tabMode
                ' Insert mode may target the selected tab itself; move mode starts one tab past it
                ' (or stops one before it when dragging left), since moving a tab next to itself
                ' changes nothing.
                If insertStartX + diff < e.X Then
                    If insertMode = tabInsertMode.insert Then
                        startFor = Me.TabControl1.SelectedIndex
                    Else
                        startFor = Me.TabControl1.SelectedIndex + 1
                    End If
                    endFor = TabControl1.TabPages.Count - 1
                    tagMode = tabMode.insertRightSelect
                Else
                    startFor = 0
                    If insertMode = tabInsertMode.insert Then
                        endFor = Me.TabControl1.SelectedIndex
                    Else
                        endFor = Me.TabControl1.SelectedIndex - 1
                    End If
                    tagMode = tabMode.insertLeftSelect
                End If

                For i As Integer = startFor To endFor
                    Dim r As Rectangle = TabControl1.GetTabRect(i)
                    If r.Left <= e.X And e.X < r.Right Then
                        cursorInFlag = True
                        Me.TabControl1.TabPages.Item(i).Tag = tagMode
                    Else
                        Me.TabControl1.TabPages.Item(i).Tag = tabMode.none
                    End If
                Next


                ' The cursor is loaded from an embedded icon named after the assembly, and the
                ' previous drag cursor is disposed only after the new one is in place.
                If cursorInFlag Then
                    Dim asm As System.Reflection.Assembly
                    'リソースを読み込むアセンブリの取得
                    asm = System.Reflection.Assembly.GetExecutingAssembly()
                    Dim oldCursor As System.Windows.Forms.Cursor = dragCursor
                    Using cursorStream As IO.Stream = asm.GetManifestResourceStream( _
                                               asm.GetName().Name + "." + cursorFile + ".ico")
                        dragCursor = New System.Windows.Forms.Cursor(cursorStream)
                    End Using
                    Me.TabControl1.Cursor = dragCursor
                    If oldCursor IsNot Nothing Then oldCursor.Dispose()
                Else
                    Me.TabControl1.Cursor = Cursors.Default
                End If
            Else
                Me.TabControl1.Cursor = Cursors.Default
                For Each tab As TabPage In Me.TabControl1.TabPages
                    If tab.Tag = tabMode.insertLeftSelect Or tab.Tag = tabMode.insertRightSelect Then
                        tab.Tag = tabMode.none
                    End If
                Next
            End If

        Else
            insertMode = tabInsertMode.none
            Me.TabControl1.Cursor = Cursors.Default
            For Each tab As TabPage In Me.TabControl1.TabPages
                If tab.Tag = tabMode.insertLeftSelect Then
                    tab.Tag = tabMode.none
                ElseIf tab.Tag = tabMode.insertRightSelect Then
                    tab.Tag = tabMode.none
                End If
            Next
        End If

        refreshTabControl()
    End Sub
    ''' <summary>
    ''' Leaving the strip cancels any drag and clears only the drop markers, keeping
    ''' multi-selection.
    ''' </summary>
    Private Sub TabControl1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.MouseLeave
        insertMode = tabInsertMode.none
        Me.TabControl1.Cursor = Cursors.Default
        For Each tab As TabPage In Me.TabControl1.TabPages
            If tab.Tag = tabMode.insertLeftSelect Then
                tab.Tag = tabMode.none
            ElseIf tab.Tag = tabMode.insertRightSelect Then
                tab.Tag = tabMode.none
            End If
        Next
        refreshTabControl()
    End Sub

    ''' <summary>
    ''' Completes a drag. The default cursor means no target, so the drag is cancelled. Otherwise a
    ''' page is added beside the marked tab, the selected page's settings are copied into it, and
    ''' for a move the original is deleted.
    ''' </summary>
    Private Sub TabControl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseUp
        If insertMode = tabInsertMode.insert Or insertMode = tabInsertMode.move Then
            If Me.TabControl1.Cursor = Cursors.Default Then
                Me.TabControl1.Cursor = Cursors.Default
                insertMode = tabInsertMode.none
                For Each tab As TabPage In TabControl1.TabPages
                    tab.Tag = tabMode.none
                Next
                refreshTabControl()
                Exit Sub
            End If
            Me.TabControl1.Cursor = Cursors.Default
            Dim cursorInTabPageIndex As Integer
            For i As Integer = 0 To TabControl1.TabPages.Count - 1
                ' MouseMove cleared every tag when the drag began, so the first non-none tag is
                ' the drop marker.
                If TabControl1.TabPages.Item(i).Tag <> tabMode.none Then
                    cursorInTabPageIndex = i
                    Exit For
                End If
            Next
            Dim leftRight As typeLeftRight
            If TabControl1.TabPages.Item(cursorInTabPageIndex).Tag = tabMode.insertLeftSelect Then
                leftRight = typeLeftRight.left
            Else
                leftRight = typeLeftRight.right
            End If
            Dim text As String = ""
            Dim copySelectPage As Integer = -1
            Dim copyToPage As Integer = -1
            Dim deleteSelectPage As Integer = -1
            Dim selectPage As Integer = -1
            ' Inserting left of the marker pushes the selected tab one place right, hence the +1.
            ' E.g. tabs A B C D with C selected and dropped left of A: the new page lands at 0, C
            ' is copied from index 3 and, in move mode, index 3 is deleted, giving C A B D.
            If insertMode = tabInsertMode.insert Then
                text = getCopyPageName()
                If leftRight = typeLeftRight.right Then
                    copySelectPage = Me.TabControl1.SelectedIndex
                    copyToPage = cursorInTabPageIndex + 1
                    selectPage = cursorInTabPageIndex + 1
                Else
                    copySelectPage = Me.TabControl1.SelectedIndex + 1
                    copyToPage = cursorInTabPageIndex
                    selectPage = cursorInTabPageIndex
                End If
            Else
                text = TabControl1.SelectedTab.Text
                ' Moving right does not shift the selected tab. E.g. A selected in A B C D,
                ' dropped right of C: the new page goes to 3, A is copied from 0 into it, index 0
                ' is deleted, and index 2 is selected, giving B C A D.
                If leftRight = typeLeftRight.right Then
                    copySelectPage = Me.TabControl1.SelectedIndex
                    copyToPage = cursorInTabPageIndex + 1
                    deleteSelectPage = TabControl1.SelectedIndex
                Else
                    copySelectPage = Me.TabControl1.SelectedIndex + 1
                    copyToPage = cursorInTabPageIndex
                    deleteSelectPage = TabControl1.SelectedIndex + 1
                End If
                selectPage = cursorInTabPageIndex
            End If
            insertMode = tabInsertMode.none
            For Each tab As TabPage In TabControl1.TabPages
                tab.Tag = tabMode.none
            Next
            refreshTabControl()

            Me.addTabPage(text, cursorInTabPageIndex, leftRight)
            ' Name checks are suspended during the copy so setting the sheet combo does not rename
            ' the new tab or show a duplicate-name message.
            Me.pageCheckEnable = False

            Me.copyTabPage(copySelectPage, copyToPage)
            Me.pageCheckEnable = True
            If deleteSelectPage <> -1 Then
                Me.deletePageSub(deleteSelectPage)
            End If
            If selectPage <> -1 Then
                TabControl1.SelectedTab = TabControl1.TabPages.Item(selectPage)
            End If
            refreshTabControl()
        End If

    End Sub

    ''' <summary>
    ''' Empty handler.
    ''' </summary>
    Private Sub TabControl1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseDoubleClick
    End Sub

    ''' <summary>
    ''' Caption is the project name followed by the new or updated suffix from resources; a saved
    ''' project gets no suffix.
    ''' </summary>
    Private Sub setMainText()

        Dim fileStatusString As String

        Select Case mFileStatus
            Case eFileStatus.newFile
                fileStatusString = My.Resources.title_New
            Case eFileStatus.updateFile
                fileStatusString = My.Resources.title_Update
            Case Else
                fileStatusString = ""
        End Select
        Me.Text = mFileName & " " & fileStatusString

    End Sub
    ''' <summary>
    ''' Makes a copy name from the selected tab. A numeric "(n)" suffix is kept as the starting
    ''' number, otherwise counting starts at 1 on the whole name. The number then goes up until
    ''' unused. E.g. "Sheet(2)" with "Sheet(2)" and "Sheet(3)" present gives "Sheet(4) ".
    ''' </summary>
    Private Function getCopyPageName() As String

        Dim srcPageName As String = Me.TabControl1.SelectedTab.Text
        Dim count1 As Integer = srcPageName.LastIndexOf("(")
        Dim count2 As Integer = srcPageName.LastIndexOf(")")
        Dim start As Long = 1
        Dim targetName As String = ""
        If count1 <> -1 And count2 > count1 Then
            Dim startString As String = srcPageName.Substring(count1 + 1, count2 - count1 - 1)
            targetName = srcPageName.Substring(0, count1)
            ' A failed parse leaves start at 0, as does "(0)", so both are handled as a name
            ' without a counter.
            Long.TryParse(startString, start)
            If start = 0 Then
                targetName = srcPageName.TrimEnd
                start = 1
            End If
        Else
            targetName = srcPageName.TrimEnd
            start = 1
        End If
        Do While True
            Dim findFlg As Boolean = False
            For Each tab As TabPage In TabControl1.TabPages
                If tab.Text.TrimEnd() = targetName & "(" & start & ")" Then
                    findFlg = True
                    start += 1
                    Exit For
                End If
            Next
            If findFlg = False Then
                Exit Do
            End If
        Loop

        Dim functionReturnValue As String = targetName & "(" & start & ") "
        Return functionReturnValue
    End Function

    ''' <summary>
    ''' MouseMove calls this on every move, so the strip is repainted only when a tab tag changed
    ''' since the last call or the tab count changed.
    ''' </summary>
    Private Sub refreshTabControl()
        '更新を強制
        Dim refresh As Boolean = False
        If tabTag Is Nothing Then
            ReDim tabTag(Me.TabControl1.TabPages.Count - 1)
            For i As Integer = 0 To TabControl1.TabPages.Count - 1
                tabTag(i) = Me.TabControl1.TabPages(i).Tag
            Next
            refresh = True
        ElseIf tabTag.Length <> TabControl1.TabPages.Count Then
            ReDim tabTag(Me.TabControl1.TabPages.Count - 1)
            For i As Integer = 0 To TabControl1.TabPages.Count - 1
                If tabTag(i) <> Me.TabControl1.TabPages(i).Tag Then
                    tabTag(i) = Me.TabControl1.TabPages(i).Tag
                End If
            Next
            refresh = True
        End If
        If refresh = False Then
            For i As Integer = 0 To Me.TabControl1.TabPages.Count - 1
                If tabTag(i) <> Me.TabControl1.TabPages(i).Tag Then
                    tabTag(i) = Me.TabControl1.TabPages(i).Tag
                    refresh = True
                End If
            Next
        End If
        If refresh = True Then
            Me.TabControl1.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Returns the FrmDiffInfo hosted in the tab at that index, matched by type name, or Nothing if
    ''' the tab holds none.
    ''' </summary>
    Private Function findFrmDiffInfo(ByVal tabIndex As Integer) As FrmDiffInfo
        Dim ret As FrmDiffInfo = Nothing
        For Each obj As Object In Me.TabControl1.TabPages.Item(tabIndex).Controls
            If obj.GetType().Name = "FrmDiffInfo" Then
                ret = CType(obj, FrmDiffInfo)
                Exit For
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' Returns the editor of the first tab whose trimmed caption equals the name, or Nothing; names
    ''' are kept unique by checkPageName, so the first match is the page meant.
    ''' </summary>
    Private Function findFrmDiffInfo2(ByVal tabName As String) As FrmDiffInfo
        Dim ret As FrmDiffInfo = Nothing
        For Each page As TabPage In Me.TabControl1.TabPages
            If page.Text.TrimEnd = tabName Then
                For Each obj As Object In page.Controls
                    If obj.GetType().Name = "FrmDiffInfo" Then
                        ret = CType(obj, FrmDiffInfo)
                        Return ret
                    End If
                Next
            End If
        Next

        Return ret
    End Function


    ''' <summary>
    ''' Validates a tab name and shows a message for the first rule broken. Reserved names are
    ''' rejected ignoring case. A name equal to another tab's, ignoring case, is rejected. Names
    ''' longer than 31 characters, or containing : \ ? [ ] / or *, are rejected: these are the
    ''' limits Excel places on worksheet names.
    ''' </summary>
    Private Function checkPageName(ByVal targetString As String, ByVal curTab As TabPage) As Boolean
        Dim ret As Boolean = False
        If pageCheckEnable = False Then Return ret
        If targetString.ToUpper = "PAGENAME" Or targetString.ToUpper = "TEMPSHEET" Then
            'ページ名指定の場合に、シート名を大文字小文字無視して”PAGENAME”とするとエラーになるため
            MsgBox(clsMsg.GetErrText(My.Resources.msg_reservedName, targetString.TrimEnd), MsgBoxStyle.Exclamation)
            Return ret
        End If
        '重複チェック
        For Each tab As TabPage In Me.TabControl1.TabPages
            If tab IsNot curTab Then
                If tab.Text.TrimEnd.ToUpper = targetString.ToUpper Then

                    MsgBox(My.Resources.msg_sameName, MsgBoxStyle.Exclamation)
                    Exit Function
                End If
            End If
        Next
        If targetString.TrimEnd.Length > 31 Then
            MsgBox(My.Resources.msg_lenOver, MsgBoxStyle.Exclamation)
            Exit Function
        End If
        Dim strCheck1 As String = ": \ ? [ ] / *"
        Dim strCheck2() As String = Split(strCheck1, " ")
        For i As Integer = 0 To UBound(strCheck2)
            If InStr(1, targetString.TrimEnd, strCheck2(i)) Then
                MsgBox(clsMsg.GetErrText(My.Resources.msg_invalidCharacter, strCheck2(i)), MsgBoxStyle.Exclamation)
                Exit Function
            End If
        Next
        ret = True

        Return ret
    End Function

    ''' <summary>
    ''' Adds a page beside insertIndex: the new TabPage is appended at the end, then captions and
    ''' editors from the target onward are shifted one tab right. The free tab gets a new editor
    ''' wired to FrmDiffInfo_Changed. E.g. A B C with insertIndex 1: right gives A B new C, left
    ''' gives A new B C.
    ''' </summary>
    Private Sub addTabPage(ByVal pageName As String, ByVal insertIndex As Integer, ByVal leftRight As typeLeftRight)
        Dim page As New TabPage
        With page
            .Size = TabControl1.TabPages.Item(insertIndex).Size
            .Padding = TabControl1.TabPages.Item(insertIndex).Padding
        End With
        TabControl1.TabPages.Add(page)

        Dim lastIndex As Integer = TabControl1.TabPages.Count - 1
        Dim insertTarget As Integer
        If leftRight = typeLeftRight.right Then
            insertTarget = insertIndex + 2
        Else
            insertTarget = insertIndex + 1
        End If
        For k As Integer = lastIndex To insertTarget Step -1
            TabControl1.TabPages.Item(k).Text = TabControl1.TabPages.Item(k - 1).Text
            Me.findFrmDiffInfo(k - 1).Parent = TabControl1.TabPages.Item(k)
        Next
        Dim addObject As New FrmDiffInfo
        addObject.Dock = DockStyle.Fill
        addObject.BackColor = Control.DefaultBackColor
        AddHandler addObject.Changed, AddressOf FrmDiffInfo_Changed
        TabControl1.TabPages.Item(insertTarget - 1).Controls.Add(addObject)
        TabControl1.TabPages.Item(insertTarget - 1).Text = pageName.TrimEnd & " "
    End Sub

    ''' <summary>
    ''' Copies every ComboBox text and CheckBox state from one page's left and right panels to the
    ''' other's, matching controls by name. The target's ChageClearFlag is off during the copy and
    ''' restored after it.
    ''' </summary>
    Private Sub copyTabPage(ByVal fromIndex As Integer, ByVal toIndex As Integer)

        '全オブジェクトのコピー 

        Me.findFrmDiffInfo(toIndex).FrmDiffInfoFile1.ChageClearFlag = False
        Me.findFrmDiffInfo(toIndex).FrmDiffInfoFile2.ChageClearFlag = False

        Dim controlFrom(1)() As Control
        Dim controlTo(1)() As Control

        controlFrom(0) = clsUtl.GetAllControls(Me.findFrmDiffInfo(fromIndex).FrmDiffInfoFile1)
        controlFrom(1) = clsUtl.GetAllControls(Me.findFrmDiffInfo(fromIndex).FrmDiffInfoFile2)
        controlTo(0) = clsUtl.GetAllControls(Me.findFrmDiffInfo(toIndex).FrmDiffInfoFile1)
        controlTo(1) = clsUtl.GetAllControls(Me.findFrmDiffInfo(toIndex).FrmDiffInfoFile2)

        For k As Integer = 0 To 1
            For Each ctlFrom As Control In controlFrom(k)
                For Each ctlTo As Control In controlTo(k)
                    If ctlFrom.Name = ctlTo.Name Then
                        If TypeOf ctlFrom Is ComboBox Then
                            CType(ctlTo, ComboBox).Text = CType(ctlFrom, ComboBox).Text
                        ElseIf TypeOf ctlFrom Is CheckBox Then
                            CType(ctlTo, CheckBox).Checked = CType(ctlFrom, CheckBox).Checked
                        End If
                    End If
                Next
            Next
        Next
        Me.findFrmDiffInfo(toIndex).FrmDiffInfoFile1.ChageClearFlag = True
        Me.findFrmDiffInfo(toIndex).FrmDiffInfoFile2.ChageClearFlag = True

    End Sub
    ''' <summary>
    ''' Names the new page "Page" plus a number, starting at the tab count and counting up past
    ''' names in use. E.g. three tabs with "Page3" present give "Page4". The page is inserted right
    ''' of the selected tab.
    ''' </summary>
    Private Sub pageAdd()
        ' リストに新要素追加
        Dim pageName As Integer = TabControl1.TabPages.Count
        Do While True
            Dim findFlg As Boolean = False
            For i As Integer = 0 To TabControl1.TabPages.Count - 1
                If TabControl1.TabPages.Item(i).Text.TrimEnd() = "Page" & Format(pageName, "") Then
                    findFlg = True
                    pageName += 1
                    Exit For
                End If
            Next
            If findFlg = False Then
                Exit Do
            End If

        Loop
        addTabPage("Page" & Format(pageName, ""), TabControl1.SelectedIndex, typeLeftRight.right)
    End Sub
    ''' <summary>
    ''' The copy goes right of the selected tab, so the selected index is unchanged and the new page
    ''' is at SelectedIndex + 1.
    ''' </summary>
    Private Sub pageCopy()
        Dim newPageName As String = getCopyPageName()
        addTabPage(newPageName, TabControl1.SelectedIndex, typeLeftRight.right)
        copyTabPage(TabControl1.SelectedIndex, TabControl1.SelectedIndex + 1)
    End Sub

    ''' <summary>
    ''' The last remaining tab cannot be deleted. Otherwise the tab at the same index is selected
    ''' next, or the new last tab when the deleted one was last.
    ''' </summary>
    Private Sub pageDelete()

        If TabControl1.TabPages.Count = 1 Then
            MsgBox(My.Resources.msg_AllDelSheet, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        TabControl1.Visible = False
        Dim i As Integer = TabControl1.SelectedIndex
        deletePageSub(i)
        If i <= TabControl1.TabPages.Count - 1 Then
            TabControl1.SelectedTab = TabControl1.TabPages.Item(i)
        Else
            TabControl1.SelectedTab = TabControl1.TabPages.Item(TabControl1.TabPages.Count - 1)
        End If
        TabControl1.Visible = True
    End Sub
    ''' <summary>
    ''' Disposing the TabPage removes it from the strip together with its editor.
    ''' </summary>
    Private Sub deletePageSub(ByVal i As Integer)

        TabControl1.TabPages.Item(i).Dispose()
    End Sub
    ''' <summary>
    ''' False only when one tab is left, matching the refusal in pageDelete.
    ''' </summary>
    Private Function pageDeleteCheck() As Boolean

        If TabControl1.TabPages.Count = 1 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' An empty or cancelled entry changes nothing; an accepted name is stored trimmed with the
    ''' usual trailing space.
    ''' </summary>
    Private Sub pageNameChange()
        Dim ret As String = InputBox(My.Resources.msg_InputPageName, "", Me.TabControl1.SelectedTab.Text.TrimEnd)
        If String.IsNullOrEmpty(ret) Then
            Exit Sub
        End If
        If checkPageName(ret.TrimEnd, Me.TabControl1.SelectedTab) = False Then
            Exit Sub
        End If
        Me.TabControl1.SelectedTab.Text = ret.TrimEnd & " "
    End Sub

    ''' <summary>
    ''' Marks every tab multi-selected, so active-tab runs then cover all pages.
    ''' </summary>
    Private Sub pageSelectAll()
        For Each tab As TabPage In TabControl1.TabPages
            tab.Tag = tabMode.multiSelect
        Next
        refreshTabControl()
    End Sub
    ''' <summary>
    ''' Clears multi-selection and any drop markers on every tab.
    ''' </summary>
    Private Sub pageUnSelect()
        For Each tab As TabPage In TabControl1.TabPages
            tab.Tag = tabMode.none
        Next
        refreshTabControl()
    End Sub
    Private Function pageUnSelectCheck() As Boolean
        Dim ret As Boolean = False
        For Each tab As TabPage In TabControl1.TabPages
            If tab.Tag = tabMode.multiSelect Then
                ret = True
                Exit For
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Moves the selection one tab left, wrapping from the first tab to the last.
    ''' </summary>
    Private Function pageUp() As Boolean
        If Me.TabControl1.SelectedIndex = 0 Then
            Me.TabControl1.SelectedTab = Me.TabControl1.TabPages.Item(Me.TabControl1.TabPages.Count - 1)
        Else
            TabControl1.SelectedTab = Me.TabControl1.TabPages.Item(Me.TabControl1.SelectedIndex - 1)
        End If
    End Function
    ''' <summary>
    ''' Moves the selection one tab right, wrapping from the last tab to the first.
    ''' </summary>
    Private Function pageDowm() As Boolean
        If Me.TabControl1.SelectedIndex = Me.TabControl1.TabPages.Count - 1 Then
            Me.TabControl1.SelectedTab = Me.TabControl1.TabPages.Item(0)
        Else
            Me.TabControl1.SelectedTab = Me.TabControl1.TabPages.Item(Me.TabControl1.SelectedIndex + 1)
        End If
    End Function


#End Region

End Class
End Namespace
