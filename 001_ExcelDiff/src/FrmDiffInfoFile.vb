' Holds the inputs for one side of a spreadsheet comparison: a file path, an area type and name, a
' range type with start and end cells, and optional column and row titles. CheckCondition and
' GetDiffData read these controls and pass them to the shared FrmMainParent.objExcel, which
' validates or fetches the range. Each known exception becomes an error icon on the control at
' fault through SetErrorProvider, and any edit to a combo box clears that icon. GetData and
' SetData move the same fields to and from a structFrmDifInfoFileV4, while Copy, Paste and
' CheckPaste move them through the clipboard as five tab-separated lines. Selection and text
' changes are reported through the Changed event, and setEnableDisable keeps the range and title
' inputs enabled or disabled to match the current choices.
Imports System.ComponentModel

Namespace ExcelDiff
Public Class FrmDiffInfoFile

    ''' <summary>キャプション</summary>
    Public Property captionText() As String
        Get
            Return GrpFile.Text
        End Get
        Set(ByVal value As String)
            GrpFile.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Raised with the Name of the control that changed, and only while ChangedEventEnable is True,
    ''' because raiseEvent_Change checks that flag first.
    ''' </summary>
    Public Event Changed(ByVal sender As Object, ByVal changeObjName As String)

    ''' <summary>change時にイベントを起こす、起こさないを請求する変数</summary>
    Public ChangedEventEnable As Boolean = True

    ''' <summary>change時にイベントを起こす、起こさないを請求する変数</summary>
    Public ChageClearFlag As Boolean = True

    ''' <summary>エラーが発生しているコントロール</summary>
    Private errorObject As Object

    ''' <summary>コンストラクタ</summary>
    Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' SuggestAppend with the FileSystem source lets the file box complete paths while they are
        ' typed, in addition to the browse button and drag-and-drop.
        cmbFile.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        cmbFile.AutoCompleteSource = AutoCompleteSource.FileSystem
        GrpFile.Text = captionText
        ' When these assignments actually change an index, the SelectedIndexChanged handlers run,
        ' so the area image, the range button face and the enabled states are set during
        ' construction.
        cmbArea.SelectedIndex = 0
        cmbRange.SelectedIndex = 0

        '全てのコントロールのTextChangedイベントにイベントハンドラを登録する
        Dim ctrls() As Control = clsUtl.GetAllControls(Me)
        For Each ctrl As Control In ctrls
            ' Only combo boxes are hooked, so any typed or pasted change in one of them raises
            ' Changed and removes the current error icon; the check boxes report through
            ' chkTitle_CheckedChanged instead.
            If TypeOf ctrl Is ComboBox Then
                '要はキーが一つでも入力されたら、熱いコイルに水をかける
                AddHandler ctrl.TextChanged, AddressOf some_TextChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' [共通関数]
    ''' [機能]       Excelの条件を制限し、必要なら警告を表示する
    ''' [備考]
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function CheckCondition() As Boolean
        ' ret stays False unless the inner Try runs to its end; an empty title leaves early
        ' through Exit Try, and a thrown check becomes an icon or a message, so the caller only
        ' learns pass or fail.
        Dim ret As Boolean = False
        ' The previous cursor is saved and restored in Finally, and the wait cursor is set only if
        ' it is not already showing, so a caller that already shows the wait cursor still has it
        ' after this returns.
        Dim cash As Cursor = Cursor.Current
        If Cursor.Current Is Cursors.WaitCursor = False Then Cursor.Current = Cursors.WaitCursor
        Try
            Dim areaType As eAreaType        '拡張範囲タイプ
            Dim rangeType As eRangeType        '範囲タイプ
            Dim rangeName As rangeStr        '範囲名
            Dim titleRow As String = ""
            Dim titleColumn As String = ""

            Try
                ' The combo indexes are cast directly to the enums, so the item order in cmbArea
                ' and cmbRange must match the numeric values of eAreaType and eRangeType.
                areaType = cmbArea.SelectedIndex
                rangeType = cmbRange.SelectedIndex
                rangeName.startStr = cmbRange_S.Text
                rangeName.endStr = cmbRange_E.Text


                ' A checked title box with empty text is an input error: the icon goes on that
                ' combo box, and Exit Try skips the Excel check, so the result stays False.
                If chkTitleCol.Checked = True Then
                    '列タイトルが指定されているばあい
                    If cmbTitleCol.Text = "" Then
                        '列タイトルがないという場合は、エラー
                        SetErrorProvider(My.Resources.ERRPRO_specTitleCol, "", cmbTitleCol)
                        Exit Try
                    Else
                        '列タイトルが存在するという宣言の場合、なおかつ列タイトルが設定されている場合
                        titleColumn = cmbTitleCol.Text
                    End If
                Else
                    '列タイトルが指定されていない場合
                End If

                If chkTitleRow.Checked = True Then
                    '行タイトルが指定されているばあい
                    If cmbTitleRow.Text = "" Then
                        '行タイトルがないという場合は、エラー
                        SetErrorProvider(My.Resources.ERRPRO_specTitleRow, "", cmbTitleRow)
                        Exit Try
                    Else
                        '行タイトルが存在するという宣言の場合、なおかつ行タイトルが設定されている場合
                        titleRow = cmbTitleRow.Text
                    End If
                Else
                    '行タイトルが指定されていない場合
                End If

                'ちゃんと存在するかチェックする
                FrmMainParent.objExcel.CheckCondition(cmbFile.Text, areaType, cmbAreaName.Text, rangeType, rangeName, titleColumn, titleRow)
                ' This line is reached only when the shared check returned without throwing, so
                ' any failure it reports has to arrive as an exception.
                ret = True

            Catch ex As ExcelDiff.fileNotExistException
                ' The first matching Catch wins, so each specific exception is mapped here to the
                ' control that holds the bad input before the broader ExcelDiffException handler,
                ' which only shows a message box; other exception types go to the caller after the
                ' cursor is restored.
                SetErrorProvider(My.Resources.ERRPRO_specFileName, clsMsg.GetErrTextEx(ex), cmbFile)
            Catch ex As ExcelDiff.AreaNotExistException
                SetErrorProvider(clsMsg.GetErrText(My.Resources.ERRPRO_specArg, cmbArea.Text), clsMsg.GetErrTextEx(ex), cmbAreaName)
            Catch ex As ExcelDiff.rangeStartNotExistException
                SetErrorProvider(clsMsg.GetErrText(My.Resources.ERRPRO_specArgStart, cmbRange.Text), clsMsg.GetErrTextEx(ex), cmbRange_S)
            Catch ex As ExcelDiff.rangeEndNotExistException
                SetErrorProvider(clsMsg.GetErrText(My.Resources.ERRPRO_specArgEnd, cmbRange.Text), clsMsg.GetErrTextEx(ex), cmbRange_E)
            Catch ex As ExcelDiff.titleRowRangeOutException
                ' Exceptions named for the title row mark cmbTitleCol, and those named for the
                ' title column mark cmbTitleRow, which is the same pairing GetDiffData uses when
                ' it stores cmbTitleCol in the row slot.
                SetErrorProvider(My.Resources.ERRPRO_specTitleCol, clsMsg.GetErrTextEx(ex), cmbTitleCol)
            Catch ex As ExcelDiff.titleColumnRangeOutException
                SetErrorProvider(My.Resources.ERRPRO_specTitleRow, clsMsg.GetErrTextEx(ex), cmbTitleRow)
            Catch ex As ExcelDiff.titleRowIllegalException
                SetErrorProvider(My.Resources.ERRPRO_specTitleCol, clsMsg.GetErrTextEx(ex), cmbTitleCol)
            Catch ex As ExcelDiff.titleColumnIllegalException
                SetErrorProvider(My.Resources.ERRPRO_specTitleRow, clsMsg.GetErrTextEx(ex), cmbTitleRow)
            Catch ex As ExcelDiffException
                clsMsg.showErrMsg(ex, MsgBoxStyle.Exclamation)
            End Try
        Finally
            Cursor.Current = cash
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' 共通関数]
    ''' [機能]　差分をとるための情報を取得する関数
    ''' [備考]
    ''' </summary>
    ''' <param name="diffResult">結果格納するstructure</param>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Public Function GetDiffData(ByRef diffResult As clsDiff.typeDiffResultSub) As Boolean
        ' Fills diffResult in place in this order: raw form values, parsed titles, the range from
        ' objExcel.GetRange, the normalized address and sheet name, the title checks, and finally
        ' the cell values; on failure it returns False, and any fields already written stay in
        ' diffResult.
        Dim objExcel As clsExcel = FrmMainParent.objExcel
        Dim ret As Boolean

        Dim line As String = ""

        ret = False
        Dim cash As Cursor = Cursor.Current
        If Cursor.Current Is Cursors.WaitCursor = False Then Cursor.Current = Cursors.WaitCursor
        Try
            Try
                '値を取得
                diffResult.diffInfo.fileName = cmbFile.Text
                diffResult.diffInfo.areaType = cmbArea.SelectedIndex
                diffResult.diffInfo.areaName = cmbAreaName.Text
                diffResult.diffInfo.rangeType = cmbRange.SelectedIndex
                diffResult.diffInfo.rangeName.startStr = cmbRange_S.Text
                diffResult.diffInfo.rangeName.endStr = cmbRange_E.Text

                ' The column-title box feeds the .row members of titleStr and titleLong, and the
                ' row-title box feeds the .column members.
                If chkTitleCol.Checked = True Then
                    '列タイトルが指定されているばあい
                    If cmbTitleCol.Text = "" Then
                        '列タイトルがないという場合は、エラー
                        SetErrorProvider(My.Resources.ERRPRO_specTitleCol, "", cmbTitleCol)
                        Exit Try
                    Else
                        '列タイトルが存在するという宣言の場合、なおかつ列タイトルが設定されている場合
                        diffResult.diffInfo.titleStr.row = cmbTitleCol.Text
                        '強制的に配列にして、Long型に変換
                        line = ""
                        ' Each comma-separated column name becomes a cell on row 1 and is replaced
                        ' by the column of the range GetRanage2 returns; for "B,D" it looks up
                        ' "B1" and "D1", and if those give 2 and 4, the stored text is "2,4".
                        For Each work As String In cmbTitleCol.Text.Split(",")
                            If line = "" Then
                                line = (objExcel.GetRanage2(work & "1").column)
                            Else
                                line = line & "," & (objExcel.GetRanage2(work & "1").column)
                            End If
                        Next
                        diffResult.diffInfo.titleLong.row = line

                    End If
                Else
                    '列タイトルが指定されていない場合
                    diffResult.diffInfo.titleStr.row = ""
                    ' With the box unchecked, the title text is empty and the numeric form is 0;
                    ' the title checks below test only the text, so no check runs.
                    diffResult.diffInfo.titleLong.row = 0
                End If

                If chkTitleRow.Checked = True Then
                    '行タイトルが指定されているばあい
                    If cmbTitleRow.Text = "" Then
                        '行タイトルがないという場合は、エラー
                        SetErrorProvider(My.Resources.ERRPRO_specTitleRow, "", cmbTitleRow)
                        Exit Try
                    Else
                        '行タイトルが存在するという宣言の場合、なおかつ行タイトルが設定されている場合
                        diffResult.diffInfo.titleStr.column = cmbTitleRow.Text
                        ' Row titles are already row numbers, so the text goes straight into the
                        ' numeric slot without any lookup.
                        diffResult.diffInfo.titleLong.column = cmbTitleRow.Text
                    End If
                Else
                    '行タイトルが指定されていない場合
                    diffResult.diffInfo.titleStr.column = ""
                    diffResult.diffInfo.titleLong.column = 0
                End If

                ' The range is resolved only after both title inputs pass their empty checks, and
                ' it uses the raw form values gathered above.
                diffResult.targetObject = objExcel.GetRange(diffResult.diffInfo.fileName, diffResult.diffInfo.areaType, diffResult.diffInfo.areaName, _
                                                   diffResult.diffInfo.rangeType, diffResult.diffInfo.rangeName)

                ' ■追加 V4　Excel97〜 のオブジェクトだった場合に対処
                If diffResult.targetObject.address.IndexOf(":") = -1 Then
                    ' 指定範囲が設定されていない場合
                    diffResult.diffInfo.rangeName.startStr = "A1"
                    diffResult.diffInfo.rangeName.endStr = "A1"
                    ' Excel97〜 は シートを指定
                    diffResult.diffInfo.sheetName = diffResult.targetObject.parent.name
                Else
                    Dim defaultRange() As String = Split(diffResult.targetObject.address, ":")
                    diffResult.diffInfo.rangeName.startStr = defaultRange(0).Replace("$", "")
                    diffResult.diffInfo.rangeName.endStr = defaultRange(1).Replace("$", "")
                    diffResult.diffInfo.sheetName = diffResult.targetObject.parent.name
                End If

                ' Each column title is checked as a row-1 cell with titleIsRow, so "B,D" checks B1
                ' and D1 against the resolved range.
                If diffResult.diffInfo.titleStr.row <> "" Then
                    '行単位でカンマ付きのタイトルを貰っていたら、それは文字列型変数にはできない。（絶対配列型なので）
                    For Each work As String In diffResult.diffInfo.titleStr.row.Split(",")
                        objExcel.CheckTitle(diffResult.targetObject, objExcel.GetRanage2(work & "1"), clsExcel.titleType.titleIsRow)
                    Next
                End If

                ' Each row title is checked as a column-A cell with titleIsColumn, so "3" checks
                ' A3.
                If diffResult.diffInfo.titleStr.column <> "" Then
                    '列単位でカンマ付きのタイトルを貰っていたら、それは文字列型変数にはできない。（絶対配列型なので）
                    For Each work As String In diffResult.diffInfo.titleStr.column.Split(",")
                        objExcel.CheckTitle(diffResult.targetObject, objExcel.GetRanage2("A" & work), clsExcel.titleType.titleIsColumn)
                    Next
                End If

                ' Values are read last, so a failing title check leaves targetString untouched and
                ' ret False.
                diffResult.targetString = diffResult.targetObject.value

                ret = True
            Catch ex As fileNotExistException
                SetErrorProvider(My.Resources.ERRPRO_specFileName, clsMsg.GetErrTextEx(ex), cmbFile)
            Catch ex As AreaNotExistException
                SetErrorProvider(clsMsg.GetErrText(My.Resources.ERRPRO_specArg, cmbArea.Text), clsMsg.GetErrTextEx(ex), cmbAreaName)
            Catch ex As rangeStartNotExistException
                SetErrorProvider(clsMsg.GetErrText(My.Resources.ERRPRO_specArgStart, cmbRange.Text), clsMsg.GetErrTextEx(ex), cmbRange_S)
            Catch ex As rangeEndNotExistException
                SetErrorProvider(clsMsg.GetErrText(My.Resources.ERRPRO_specArgEnd, cmbRange.Text), clsMsg.GetErrTextEx(ex), cmbRange_E)
            Catch ex As titleRowRangeOutException
                SetErrorProvider(My.Resources.ERRPRO_specTitleCol, clsMsg.GetErrTextEx(ex), cmbTitleCol)
            Catch ex As titleColumnRangeOutException
                SetErrorProvider(My.Resources.ERRPRO_specTitleRow, clsMsg.GetErrTextEx(ex), cmbTitleRow)
            Catch ex As titleRowIllegalException
                SetErrorProvider(My.Resources.ERRPRO_specTitleCol, clsMsg.GetErrTextEx(ex), cmbTitleCol)
            Catch ex As titleColumnIllegalException
                SetErrorProvider(My.Resources.ERRPRO_specTitleRow, clsMsg.GetErrTextEx(ex), cmbTitleRow)
            Catch ex As ExcelDiffException
                clsMsg.showErrMsg(ex, MsgBoxStyle.Exclamation)
            End Try

        Finally
            Cursor.Current = cash
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' [コントロール操作関数]
    ''' [機能]       失敗したコントロールに検証エラーアイコン（！マーク）を表示する。
    ''' [引数]       myTitle     ALASTエラーのタイトル
    '''              myMessage   ビックリマークにマウスをあてたときに表示されるメッセージ
    '''              focusObject アイコン化するコントロール
    ''' [戻り値]
    ''' [機能説明]　重複禁止
    ''' </summary>
    ''' <param name="myTitle"></param>
    ''' <param name="myMessage"></param>
    ''' <param name="targetObj"></param>
    ''' <remarks></remarks>
    Public Sub SetErrorProvider(ByVal myTitle As String, ByVal myMessage As String, ByVal targetObj As Object)
        ' Only the latest control is remembered, so ClearErrorProvider removes that one icon; an
        ' icon set earlier on a different control stays until SetError is called on that control
        ' again.
        errorObject = targetObj
        ' A negative padding draws the icon over the right edge of the control instead of beside
        ' it.
        ErrorProvider1.SetIconPadding(errorObject, -35)
        ' The title and the detail are joined with a carriage return into a single tooltip text.
        ErrorProvider1.SetError(errorObject, myTitle & vbCr & myMessage)
    End Sub

    ''' <summary>
    ''' [コントロール操作関数]
    ''' [機能]       失敗したコントロールに表示されているエラーアイコン（！マーク）を消去する
    ''' [引数]
    ''' [戻り値]
    ''' [機能説明]　
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearErrorProvider()
        ' Does nothing until an error has been set; passing an empty string is how an
        ' ErrorProvider removes an icon.
        If Not errorObject Is Nothing Then
            ErrorProvider1.SetError(errorObject, "")
        End If
    End Sub

    ''' <summary>
    ''' [情報設定]
    ''' [機能]       フォームの各コントロールに情報を設定する
    ''' </summary>
    ''' <param name="data"></param>
    ''' <remarks></remarks>
    Public Sub SetData(ByRef data As structFrmDifInfoFileV4)
        ' Each assignment can fire the matching change handler, so loading data raises Changed
        ' once per field (unless ChangedEventEnable is False) and clears the error icon; an index
        ' outside a combo's item count throws.
        cmbFile.Text = data.fileName
        cmbArea.SelectedIndex = data.areaType
        cmbAreaName.Text = data.areaName
        cmbRange.SelectedIndex = data.rangeType
        cmbRange_S.Text = data.rangeStr.startStr
        cmbRange_E.Text = data.rangeStr.endStr

        '列
        chkTitleCol.Checked = data.tilteCheck.row
        cmbTitleCol.Text = data.titleType.row
        '行
        chkTitleRow.Checked = data.tilteCheck.column
        cmbTitleRow.Text = data.titleType.column

    End Sub

    ''' <summary>
    ''' [情報設定]
    ''' [機能]       フォームの情報を取得し返す
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetData() As structFrmDifInfoFileV4
        ' Builds the same fields SetData reads, with the column-title controls in the .row members
        ' and the row-title controls in the .column members, so SetData(GetData()) restores the
        ' same control state.
        Dim info As New structFrmDifInfoFileV4

        info.fileName = cmbFile.Text
        info.areaType = cmbArea.SelectedIndex
        info.areaName = cmbAreaName.Text
        info.rangeType = cmbRange.SelectedIndex
        info.rangeStr.startStr = cmbRange_S.Text
        info.rangeStr.endStr = cmbRange_E.Text
        '列
        info.tilteCheck.row = chkTitleCol.Checked
        info.titleType.row = cmbTitleCol.Text
        '行
        info.tilteCheck.column = chkTitleRow.Checked
        info.titleType.column = cmbTitleRow.Text

        Return info
    End Function

    ''' <summary>
    ''' [共通処理]
    ''' [機能]　コピー、切り取り、貼り付け、クリア、選択（色変え）
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FileInfoCommand(ByVal command As eFileInfoCommand) As Boolean
        ' flag never changes, so every command except pasteCheck reports True whatever its own
        ' outcome.
        Dim flag As Boolean = True
        Select Case command
            Case eFileInfoCommand.copy
                Call Copy()
            Case eFileInfoCommand.cut
                Call Cut()
            Case eFileInfoCommand.paste
                Call Paste()
            Case eFileInfoCommand.pasteCheck
                Return CheckPaste() '張り付け可能かどうかのチェックのために、張り付け可能な場合Trueを返す
            Case eFileInfoCommand.clear
                Call Clear()
            Case eFileInfoCommand.selectSet
                Call funcSelect(True)
            Case eFileInfoCommand.selectClear
                Call funcSelect(False)
        End Select
        Return flag
    End Function

    ''' <summary>
    ''' Compares ignoring case and surrounding spaces, so " C:\Data\a.xlsx" matches
    ''' "c:\data\A.XLSX"; it looks only at the text in the file box.
    ''' </summary>
    Public Function IsUseFile(ByVal fileName As String) As Boolean
        'メモリ上に開いているか
        If cmbFile.Text.ToLower.Trim = fileName.ToLower.Trim Then
            Return True
        Else
            Return False
        End If
    End Function

#Region "イベントハンドラ"
    Private Sub FrmDiffInfoFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sets the enabled states on load, which also covers the case where the constructor's
        ' index assignments changed nothing and so ran no handler.
        Call setEnableDisable()
    End Sub

    Private Sub cmbArea_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbArea.SelectedIndexChanged
        Call raiseEvent_Change(CType(sender, Control).Name)
        ' Index 0 shows the cell-area image, and any other index shows the sheet image.
        If cmbArea.SelectedIndex = 0 Then
            btnArea.Image = My.Resources.areaCell
        Else
            btnArea.Image = My.Resources.areaSheet
        End If

        Call Me.setEnableDisable()
    End Sub
    Private Sub cmbRange_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRange.SelectedIndexChanged
        Call raiseEvent_Change(CType(sender, Control).Name)
        ' Indexes 0 and 1 have no picker, so the button shows "-" and setEnableDisable disables
        ' it; index 2 gets the address image, and 3 or higher gets the value image.
        If cmbRange.SelectedIndex >= 2 Then
            Select Case cmbRange.SelectedIndex - 2
                Case 0
                    btnRange.Image = My.Resources.rangeAddress
                Case Else
                    btnRange.Image = My.Resources.rangeValue
            End Select
            btnRange.Text = ""
        Else
            btnRange.Image = Nothing
            btnRange.Text = "-"
        End If
        Call Me.setEnableDisable()
    End Sub

    ''' <summary>
    ''' Both title check boxes share this handler; the changed box's Name goes to Changed, and the
    ''' enabled states are recomputed so the matching text box and button follow the box.
    ''' </summary>
    Private Sub chkTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTitleCol.CheckedChanged, chkTitleRow.CheckedChanged, chkTitleCol.CheckedChanged
        Call raiseEvent_Change(CType(sender, Control).Name)
        Call Me.setEnableDisable()
    End Sub

    Private Sub btnFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFile.Click
        Dim f As New OpenFileDialog
        ' The dialog starts in the folder of the current file only when that file exists;
        ' RestoreDirectory puts the process working directory back after the dialog closes.
        If My.Computer.FileSystem.FileExists(cmbFile.Text) = True Then
            f.InitialDirectory = My.Computer.FileSystem.GetFileInfo(cmbFile.Text).DirectoryName
        End If
        f.Filter = My.Resources.FilterExcelCsv
        ' FilterIndex counts from 1, so this selects the first filter pair in the resource string.
        f.FilterIndex = 1
        f.RestoreDirectory = True

        If f.ShowDialog() = DialogResult.OK Then
            'フォルダパスを表示する
            cmbFile.Text = f.FileName
        End If

    End Sub

    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        Dim objExcel As clsExcel = FrmMainParent.objExcel

        ' Unlike CheckCondition, this handler resets the cursor to Default afterwards, not to
        ' whatever it was before.
        Cursor.Current = Cursors.WaitCursor
        Try
            ' Only a missing file is turned into an error icon; other exceptions from opening the
            ' file are not caught here.
            objExcel.OpenExcelAnother(cmbFile.Text)
        Catch ex As fileNotExistException
            SetErrorProvider(My.Resources.ERRPRO_specFileName, clsMsg.GetErrTextEx(ex), cmbFile)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub btnArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArea.Click
        Dim objExcel As clsExcel = FrmMainParent.objExcel
        Cursor.Current = Cursors.WaitCursor
        Try

            Dim strFileName As String        'ファイル名
            Dim areaType As eAreaType        '表示完全対象タイプ
            Dim frmData As FrmList

            Dim AreaName As ArrayList

            strFileName = cmbFile.Text
            areaType = cmbArea.SelectedIndex
            ' The area names come from the shared clsExcel for the current file and area type; an
            ' empty list shows an information message instead of the picker.
            AreaName = objExcel.GetAreaName(strFileName, areaType, False)

            If AreaName.Count <> 0 Then
                frmData = New FrmList(AreaName)
                ' The picker opens modally on the current name, and an empty selectArea leaves
                ' cmbAreaName unchanged, so a picker that returns nothing keeps the old value.
                frmData.InitialArea = cmbAreaName.Text
                frmData.Text = My.Resources.msg_selectArg
                frmData.ShowDialog()

                If Not frmData.selectArea = "" Then
                    cmbAreaName.Text = frmData.selectArea
                End If
                frmData = Nothing
            Else
                'エリア選択がない場合
                MsgBox(My.Resources.msg_NoCellName, MsgBoxStyle.Information)
            End If

        Catch ex As fileNotExistException
            SetErrorProvider(My.Resources.ERRPRO_specFileName, clsMsg.GetErrTextEx(ex), cmbFile)
        Catch ex As ExcelDiffException
            clsMsg.showErrMsg(ex, MsgBoxStyle.Exclamation)
        Catch ex As System.Exception
            ' Of the handlers here, this is the only one that also catches any other exception and
            ' shows its message.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub btnRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRange.Click
        Dim objExcel As clsExcel = FrmMainParent.objExcel
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim rangeName As rangeStr        '範囲名

            ' The selected index is compared with the eRangeType values, and both pickers always
            ' treat the area as a sheet name, whatever cmbArea holds; any other range type throws.
            Select Case cmbRange.SelectedIndex
                Case eRangeType.address
                    rangeName = objExcel.RangeAddressSelect(cmbFile.Text, eAreaType.sheetName, cmbAreaName.Text)
                Case eRangeType.value
                    rangeName = objExcel.RangeValueSelect(cmbFile.Text, eAreaType.sheetName, cmbAreaName.Text)
                Case Else
                    Throw New System.ApplicationException(My.Resources.ERR_excelDiff)
            End Select
            If (Not IsNothing(rangeName)) Then
                cmbRange_S.Text = rangeName.startStr
                cmbRange_E.Text = rangeName.endStr
            End If
        Catch ex As fileNotExistException
            SetErrorProvider(My.Resources.ERRPRO_specFileName, clsMsg.GetErrTextEx(ex), cmbFile)
        Catch ex As AreaNotExistException
            SetErrorProvider(clsMsg.GetErrText(My.Resources.ERRPRO_specArg, cmbArea.Text), clsMsg.GetErrTextEx(ex), cmbAreaName)
        Catch ex As ExcelDiffException
            clsMsg.showErrMsg(ex, MsgBoxStyle.Exclamation)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub btnTitleRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTitleCol.Click, btnTitleRow.Click
        Dim objExcel As clsExcel = FrmMainParent.objExcel
        Cursor.Current = Cursors.WaitCursor
        Dim objTitleType As clsExcel.titleType

        ' One handler serves both title buttons: the column-title button asks for titleIsRow and
        ' the row-title button asks for titleIsColumn, matching the .row/.column pairing used
        ' elsewhere.
        If sender Is btnTitleCol Then
            objTitleType = clsExcel.titleType.titleIsRow
        Else
            objTitleType = clsExcel.titleType.titleIsColumn
        End If

        Try
            Dim rangeType As eRangeType        '範囲タイプ
            Dim selectTitle As typeTitleStr                '選択されたタイトル名
            Dim areaType As eAreaType        '拡張範囲タイプ
            Dim rangeName As rangeStr        '範囲名

            areaType = cmbArea.SelectedIndex
            rangeType = cmbRange.SelectedIndex
            rangeName.startStr = cmbRange_S.Text
            rangeName.endStr = cmbRange_E.Text

            ' TitleSelect gets the same file, area and range inputs as CheckCondition, plus which
            ' kind of title to pick.
            selectTitle = objExcel.TitleSelect(cmbFile.Text, areaType, cmbAreaName.Text, rangeType, rangeName, objTitleType)

            ' Nothing changes when both returned parts are empty. From the column-title button,
            ' the row part fills cmbTitleCol, and a returned column part also fills cmbTitleRow,
            ' but only when that title is checked and still empty, so a row title already typed is
            ' kept.
            If selectTitle.row <> "" Or selectTitle.column <> "" Then
                If sender Is btnTitleCol Then
                    cmbTitleCol.Text = selectTitle.row
                    If selectTitle.column <> "" Then
                        If chkTitleRow.Checked = True Then
                            If cmbTitleRow.Text = "" Then
                                cmbTitleRow.Text = selectTitle.column
                            End If
                        End If
                    End If
                Else
                    cmbTitleRow.Text = selectTitle.column
                End If
            End If
        Catch ex As fileNotExistException
            SetErrorProvider(My.Resources.ERRPRO_specFileName, clsMsg.GetErrTextEx(ex), cmbFile)
        Catch ex As AreaNotExistException
            SetErrorProvider(clsMsg.GetErrText(My.Resources.ERRPRO_specArg, cmbArea.Text), clsMsg.GetErrTextEx(ex), cmbAreaName)
        Catch ex As rangeStartNotExistException
            SetErrorProvider(clsMsg.GetErrText(My.Resources.ERRPRO_specArgStart, cmbRange.Text), clsMsg.GetErrTextEx(ex), cmbRange_S)
        Catch ex As rangeEndNotExistException
            SetErrorProvider(clsMsg.GetErrText(My.Resources.ERRPRO_specArgEnd, cmbRange.Text), clsMsg.GetErrTextEx(ex), cmbRange_E)
        Catch ex As ExcelDiffException
            clsMsg.showErrMsg(ex, MsgBoxStyle.Exclamation)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub cmbFile_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cmbFile.DragDrop
        ' Only the first of the dropped paths is used.
        cmbFile.Text = e.Data.GetData(DataFormats.FileDrop)(0)
    End Sub

    Private Sub cmbFile_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cmbFile.DragEnter
        ' Only file drops are accepted, shown as a copy; any other data shows the no-drop effect.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub some_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LostFocus, Me.Move, Me.Resize
    End Sub

    Private Sub some_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '８１６　エラーValueDefineの時、何か修正したら、消す
        Call raiseEvent_Change(CType(sender, Control).Name)
        Call ClearErrorProvider()
    End Sub

#Region "コンテキストメニュー系"
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' The paste item is enabled only when the clipboard holds text in the Copy format, and the
        ' form turns red while the menu is open; the Closed handler restores the color.
        Me.貼り付けToolStripMenuItem.Enabled = CheckPaste()
        funcSelect(True)
    End Sub

    Private Sub ContextMenuStrip1_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles ContextMenuStrip1.Closed
        funcSelect(False)
    End Sub

    Private Sub コピーToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コピーToolStripMenuItem.Click
        Call Copy()
    End Sub

    Private Sub 切り取りToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 切り取りToolStripMenuItem.Click
        Call Cut()
    End Sub

    Private Sub 貼り付けToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 貼り付けToolStripMenuItem.Click
        Call Paste()
    End Sub

    Private Sub クリアToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles クリアToolStripMenuItem.Click
        Call Clear()
    End Sub
#End Region
#End Region

#Region "private関数"
    ''' <summary>
    ''' [機能]　
    ''' [備考]
    ''' 
    ''' </summary>
    ''' <param name="changeObj">変化した時に操作した対象オブジェクト</param>
    ''' <remarks></remarks>
    Private Sub raiseEvent_Change(ByVal changeObj As String)
        ' An owner can set the public ChangedEventEnable flag to False to silence Changed for
        ' every source while it changes the controls itself.
        If ChangedEventEnable = True Then RaiseEvent Changed(Me, changeObj)
    End Sub

    ''' <summary>
    ''' [コントロール操作関数]
    ''' [機能]       自身の影響力で、コントロール操作
    ''' [備考]
    ''' </summary>
    Private Sub setEnableDisable()

        '領域制限指定を非活性化
        cmbRange.Enabled = cmbArea.SelectedIndex <> 1 'デフォルト以外なら活性

        '範囲指定のテキストボックス
        Dim rangeEnable As Boolean = cmbRange.Enabled AndAlso Not (cmbRange.SelectedIndex = 0 Or cmbRange.SelectedIndex = 1)
        ' The range text boxes and picker are enabled only when cmbRange is enabled (area index
        ' other than 1) and the range index is neither 0 nor 1; area 0 with range 2 enables them,
        ' and area 1 disables them whatever the range.
        cmbRange_S.Enabled = rangeEnable
        cmbRange_E.Enabled = rangeEnable
        btnRange.Enabled = rangeEnable
        '行タイトル指定
        cmbTitleRow.Enabled = chkTitleRow.Checked
        btnTitleRow.Enabled = chkTitleRow.Checked
        '列タイトル指定
        cmbTitleCol.Enabled = chkTitleCol.Checked
        btnTitleCol.Enabled = chkTitleCol.Checked

    End Sub

    Private Sub Clear()
        ' Resets every field; each assignment can fire its change handler, so Changed may be
        ' raised several times and the error icon is cleared.
        cmbFile.Text = ""
        cmbArea.SelectedIndex = 0
        cmbAreaName.Text = ""
        cmbRange.SelectedIndex = 0
        cmbRange_S.Text = ""
        cmbRange_E.Text = ""
        chkTitleCol.Checked = False
        cmbTitleCol.Text = ""
        chkTitleRow.Checked = False
        cmbTitleRow.Text = ""
    End Sub

    Private Sub Copy()
        ' Writes five lines joined by Environment.NewLine: the file; the area text and name; the
        ' range text, start and end; the column-title flag and text; and the row-title flag and
        ' text. Fields within a line are separated by tabs, and the flags are written as True or
        ' False. Paste and CheckPaste expect exactly this shape.
        Dim line As String = cmbFile.Text & System.Environment.NewLine & _
            cmbArea.Text & vbTab & cmbAreaName.Text & System.Environment.NewLine & _
            cmbRange.Text & vbTab & cmbRange_S.Text & vbTab & cmbRange_E.Text & System.Environment.NewLine & _
            chkTitleCol.Checked & vbTab & cmbTitleCol.Text & System.Environment.NewLine & _
            chkTitleRow.Checked & vbTab & cmbTitleRow.Text

        ' Passing True keeps the text on the clipboard after the application exits.
        Clipboard.SetDataObject(line, True)
    End Sub

    Private Sub Cut()
        ' Copy runs before Clear, so the values are on the clipboard before the fields are
        ' emptied.
        Call Copy()
        Call Clear()
    End Sub

    Private Sub Paste()
        Dim text As String

        Dim iData As IDataObject
        iData = Clipboard.GetDataObject()
        Dim flag As Boolean = False

        ' Only text is read; other clipboard formats leave the form unchanged.
        If iData.GetDataPresent(DataFormats.Text) Then
            text = iData.GetData(DataFormats.Text)
            Dim line() As String = Split(text, System.Environment.NewLine)

            ' Requires exactly five lines (UBound 4) and a first line without a tab; each later
            ' line must then have its own field count. Lines are applied in order, and the sub
            ' exits at the first mismatch, so fields from earlier lines stay written.
            If UBound(line) <> 4 OrElse line(0).Contains(vbTab) = True Then
                Exit Sub
            End If

            cmbFile.Text = line(0)

            Dim words() As String = Split(line(1), vbTab)
            If UBound(words) <> 1 Then
                Exit Sub
            Else
                ' The area and range combos are set by their display text rather than by index,
                ' which is what Copy wrote for them.
                cmbArea.Text = words(0)
                cmbAreaName.Text = words(1)
            End If
            words = Split(line(2), vbTab)
            If UBound(words) <> 2 Then
                Exit Sub
            Else
                cmbRange.Text = words(0)
                cmbRange_S.Text = words(1)
                cmbRange_E.Text = words(2)
            End If
            words = Split(line(3), vbTab)
            If UBound(words) <> 1 Then
                Exit Sub
            Else
                ' The flag text Copy wrote, "True" or "False", is converted to Boolean on
                ' assignment.
                chkTitleCol.Checked = words(0)
                cmbTitleCol.Text = words(1)
            End If
            words = Split(line(4), vbTab)
            If UBound(words) <> 1 Then
                Exit Sub
            Else
                chkTitleRow.Checked = words(0)
                cmbTitleRow.Text = words(1)
            End If
        End If
    End Sub

    Private Function CheckPaste() As Boolean
        Dim text As String
        Dim iData As IDataObject
        iData = Clipboard.GetDataObject()
        Dim flag As Boolean = False
        ' An empty clipboard gives Nothing under Mono.
        If iData IsNot Nothing AndAlso iData.GetDataPresent(DataFormats.Text) Then

            text = iData.GetData(DataFormats.Text)
            Dim line() As String = Split(text, System.Environment.NewLine)

            If UBound(line) <> 4 Then
                Return False
            Else
                If line(0).Contains(vbTab) = True Then
                    Return False
                Else
                    Dim words() As String = Split(line(1), vbTab)
                    If UBound(words) <> 1 Then
                        Return False
                    End If

                    words = Split(line(2), vbTab)
                    If UBound(words) <> 2 Then
                        Return False
                    End If

                    words = Split(line(3), vbTab)
                    If UBound(words) <> 1 Then
                        Return False
                    End If

                    words = Split(line(4), vbTab)
                    If UBound(words) <> 1 Then
                        Return False
                    End If
                End If
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' [色変え関数]
    ''' [機能]       引数に基づきコントロールの背景色を変化させる
    ''' [備考]       set選択の時　Me.BackColor = Color.Red
    '''              clear選択   Me.BackColor = Control.DefaultBackColor
    ''' </summary>
    ''' <param name="flag"></param>
    ''' <remarks></remarks>
    Private Sub funcSelect(ByVal flag As Boolean)
        If flag = True Then
            ' Called with True from selectSet and the menu's Opening handler, and with False from
            ' selectClear and the Closed handler.
            Me.BackColor = Color.Red
        Else
            Me.BackColor = Control.DefaultBackColor
        End If
    End Sub
#End Region


End Class
End Namespace
