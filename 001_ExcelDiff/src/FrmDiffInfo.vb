' Pairs two FrmDiffInfoFile panels, one per compared file, kept in a two-slot array in file1,
' file2 order, and passes validation, settings load and save, error clearing, event enabling and
' history commands to each panel in turn. Before results are gathered, it checks that both panels
' agree on whether a title row and a title column are used, and that their comma-separated title
' lists have the same count. Any mismatch is flagged on the second panel. A change in either panel
' is raised again as this control's Changed event, carrying the panel name and the control name.
' Title checkbox changes are copied to the other panel so both stay the same.
Namespace ExcelDiff
Public Class FrmDiffInfo
    ''' <summary>
    ''' The values 0 and 1 are used directly as indexes into objDiffInfoFile, so file1 selects
    ''' FrmDiffInfoFile1 and file2 selects FrmDiffInfoFile2.
    ''' </summary>
    Public Enum enumFileNo
        file1
        file2
    End Enum

    ''' <summary>
    ''' An upper bound of 1 gives two slots, filled in the constructor; every loop below runs 0 To 1
    ''' over them.
    ''' </summary>
    Private objDiffInfoFile(1) As FrmDiffInfoFile

    ''' <summary>
    ''' objName1 receives the name of the panel that changed and objName2 the name of the control
    ''' inside that panel.
    ''' </summary>
    Delegate Sub ChangedEventHandler(ByVal sender As Object, ByVal objName1 As String, ByVal objName2 As String)
    Public Event Changed As ChangedEventHandler


    ''' <summary>
    ''' FrmDiffInfoFileの初期化設定を行う
    ''' </summary>
    Public Sub New()
        ' この呼び出しの次に初期化を追加してください。
        InitializeComponent()

        ' This must come after InitializeComponent, because the designer fields are Nothing until
        ' then.
        objDiffInfoFile(0) = FrmDiffInfoFile1
        objDiffInfoFile(1) = FrmDiffInfoFile2

        objDiffInfoFile(0).BackColor = DefaultBackColor
        objDiffInfoFile(1).BackColor = DefaultBackColor
        '  コンストラクタの処理を実施する

        setMaxSize()
    End Sub

#Region "公開メソッド"
    ''' <summary>
    ''' データが正しいかを判定する
    ''' </summary>
    ''' <returns>True=データ正常、False=データ異常</returns>
    Public Function CheckCondition() As Boolean
        ' Stays False when the two panels' title checkbox states differ: the error is shown, but
        ' neither branch sets result, so the function returns False.
        Dim result As Boolean = False

        '   各オブジェクトのCheckConditionを実行
        For ii As Integer = 0 To 1
            ' Stops at the first panel that fails, so file2 is not checked when file1 already
            ' fails.
            If objDiffInfoFile(ii).CheckCondition() = False Then
                '   NGが返された場合
                Return False
            End If
        Next

        '   タイトル行／列情報が一致しているかのチェック
        If objDiffInfoFile(0).chkTitleCol.Checked <> objDiffInfoFile(1).chkTitleCol.Checked Then
            '   列見出しチェックが不一致
            objDiffInfoFile(1).SetErrorProvider(My.Resources.ERRPRO_diffTitleCol, My.Resources.ERRPRO_diffTitleColDetail, Me.FrmDiffInfoFile2.chkTitleCol)
        ElseIf objDiffInfoFile(0).chkTitleRow.Checked <> objDiffInfoFile(1).chkTitleRow.Checked Then
            '   行見出しチェックが不一致
            objDiffInfoFile(1).SetErrorProvider(My.Resources.ERRPRO_diffTitleRow, My.Resources.ERRPRO_diffTitleRowDetail, Me.FrmDiffInfoFile2.chkTitleRow)
        Else
            '   見出し戸チェックが一致している場合
            '   列見出しがチェックされている場合
            If objDiffInfoFile(0).chkTitleCol.Checked = True Then
                '   見出し数が一致していない場合
                If objDiffInfoFile(0).cmbTitleCol.Text.Split(",").Length <> _
                   objDiffInfoFile(1).cmbTitleCol.Text.Split(",").Length Then
                    '   見出し数が不一致なので終了
                    objDiffInfoFile(1).SetErrorProvider(My.Resources.ERRPRO_diffTitleCol, My.Resources.ERRPRO_diffTitleColDetail, Me.FrmDiffInfoFile2.chkTitleCol)
                    ' Title counts come from splitting on commas: "A,B,C" gives 3 and "A,B" gives
                    ' 2, so that pair fails here. An empty text gives one element, so it counts
                    ' the same as a single title.
                    Return False
                End If
            End If

            '   行見出しがチェックされている場合
            If objDiffInfoFile(0).chkTitleRow.Checked = True Then
                '   見出し数が一致していない場合
                If objDiffInfoFile(0).cmbTitleRow.Text.Split(",").Length <> _
                  objDiffInfoFile(1).cmbTitleRow.Text.Split(",").Length Then
                    '   見出し数が不一致なので終了
                    objDiffInfoFile(1).SetErrorProvider(My.Resources.ERRPRO_diffTitleRow, My.Resources.ERRPRO_diffTitleRowDetail, Me.FrmDiffInfoFile2.chkTitleRow)
                    Return False
                End If
            End If

            '   行列見出しの出現数一致チェックが完了
            result = True
        End If

        ' True is reached only when both panels pass and, in the matching branch, the title counts
        ' agree.
        Return result
    End Function

    ''' <summary>
    ''' Excel情報を外部形式へ変換する
    ''' </summary>
    ''' <param name="diff">Excel情報格納用構造体</param>
    ''' <returns>True=変換完了、False=変換失敗</returns>
    Public Function GetDiffData(ByRef diff As clsDiff.typeDiffResult) As Boolean

        '   プログレス情報取得
        Dim prg As FrmProgress = My.Forms.FrmProgress

        ' The title checks from CheckCondition are repeated here, but each panel's own
        ' CheckCondition is not called.
        Dim result As Boolean = False


        '   見出し情報が一致していない場合、エラーを表示する
        If objDiffInfoFile(0).chkTitleCol.Checked <> objDiffInfoFile(1).chkTitleCol.Checked Then
            '   列見出しチェックが不一致
            objDiffInfoFile(1).SetErrorProvider(My.Resources.ERRPRO_diffTitleCol, My.Resources.ERRPRO_diffTitleColDetail, Me.FrmDiffInfoFile2.chkTitleCol)
        ElseIf objDiffInfoFile(0).chkTitleRow.Checked <> objDiffInfoFile(1).chkTitleRow.Checked Then
            '   行見出しチェックが不一致
            objDiffInfoFile(1).SetErrorProvider(My.Resources.ERRPRO_diffTitleRow, My.Resources.ERRPRO_diffTitleRowDetail, Me.FrmDiffInfoFile2.chkTitleRow)
        Else
            '   見出し戸チェックが一致している場合
            '   列見出しがチェックされている場合
            If objDiffInfoFile(0).chkTitleCol.Checked = True Then
                '   見出し数が一致していない場合
                If objDiffInfoFile(0).cmbTitleCol.Text.Split(",").Length <> _
                   objDiffInfoFile(1).cmbTitleCol.Text.Split(",").Length Then
                    '   見出し数が不一致なので終了
                    objDiffInfoFile(1).SetErrorProvider(My.Resources.ERRPRO_diffTitleCol, My.Resources.ERRPRO_diffTitleColDetail, Me.FrmDiffInfoFile2.chkTitleCol)
                    Return False
                End If
            End If

            '   行見出しがチェックされている場合
            If objDiffInfoFile(0).chkTitleRow.Checked = True Then
                '   見出し数が一致していない場合
                If objDiffInfoFile(0).cmbTitleRow.Text.Split(",").Length <> _
                  objDiffInfoFile(1).cmbTitleRow.Text.Split(",").Length Then
                    '   見出し数が不一致なので終了
                    objDiffInfoFile(1).SetErrorProvider(My.Resources.ERRPRO_diffTitleRow, My.Resources.ERRPRO_diffTitleRowDetail, Me.FrmDiffInfoFile2.chkTitleRow)
                    Return False
                End If
            End If

            '   行列見出しの出現数一致チェックが完了
            '   各オブジェクトのGetDiffDataを実行
            For ii As Integer = 0 To 1
                ' Each panel fills its own slot of diff.diffResult by reference, so the array must
                ' already hold at least two elements. If file2 fails after file1 succeeded, slot 0
                ' stays filled even though False is returned.
                If objDiffInfoFile(ii).GetDiffData(diff.diffResult(ii)) = False Then
                    '   NGが返された場合
                    Return False
                End If
            Next

            ' Set only after both panels have delivered their data; the mismatch branches above
            ' leave result False.
            result = True
        End If

        Return result
    End Function

    ''' <summary>
    ''' すべてのオブジェクトのErrorProviderをクリアする
    ''' </summary>
    Public Sub ClearErrorProvider()
        '   各オブジェクトのClearErrorProviderを実行
        For ii As Integer = 0 To 1
            objDiffInfoFile(ii).ClearErrorProvider()
        Next
        Return
    End Sub

    ''' <summary>
    ''' すべてのオブジェクトの項目変更イベント有効／無効
    ''' </summary>
    ''' <param name="setMode">有効／無効</param>
    Public Sub SetChangedEventEnable(ByVal setMode As Boolean)
        '   各オブジェクトのChangedEventEnableを設定
        For ii As Integer = 0 To 1
            ' Both panels get the same flag, so their Changed notifications are switched on or off
            ' together.
            objDiffInfoFile(ii).ChangedEventEnable = setMode
        Next
        Return
    End Sub

    ''' <summary>
    ''' 設定を各オブジェクトに反映する
    ''' </summary>
    ''' <param name="data">設定構造体</param>
    Public Sub SetData(ByRef data As structFrmDiffInfoV4)

        '   各オブジェクトのSetDataを実行
        For ii As Integer = 0 To 1
            ' Element 0 goes to FrmDiffInfoFile1 and element 1 to FrmDiffInfoFile2, so
            ' data.fileData needs at least two entries.
            objDiffInfoFile(ii).SetData(data.fileData(ii))
        Next

    End Sub

    ''' <summary>
    ''' 各オブジェクトから設定を取得する
    ''' </summary>
    ''' <returns>設定構造体</returns>
    Public Function GetData() As structFrmDiffInfoV4
        Dim data As structFrmDiffInfoV4 = Nothing

        ' A struct set to Nothing has no array, so the two-element fileData array is allocated
        ' here before the panels fill it.
        ReDim data.fileData(1)
        '   各オブジェクトのGetDataを実行
        For ii As Integer = 0 To 1
            data.fileData(ii) = objDiffInfoFile(ii).GetData()
        Next

        Return data
    End Function

    ''' <summary>
    ''' ファイル情報の履歴管理コマンド
    ''' </summary>
    ''' <param name="index">対象indexNo</param>
    ''' <param name="command">コマンド</param>
    Public Function FileInfoCommand(ByVal index As enumFileNo, ByVal command As eFileInfoCommand) As Boolean
        ' The enum value is used as the array index, and the panel's result is returned unchanged.
        Return objDiffInfoFile(index).FileInfoCommand(command)
    End Function

    ''' <summary>
    ''' 有効なファイル情報がある場合True
    ''' </summary>
    ''' <param name="fileName">比較対象ファイル名</param>
    ''' <returns>true有効なファイル比較設定有り、false有効なファイル比較設定は無し</returns>
    Public Function IsUseFile(ByVal fileName As String) As Boolean
        Dim chkFile As Boolean = False

        '   各オブジェクトのIsUseFileを実行
        For ii As Integer = 0 To 1
            ' Returns True as soon as either panel reports the file; file2 is asked only when
            ' file1 reports False.
            chkFile = objDiffInfoFile(ii).IsUseFile(fileName)
            If chkFile = True Then
                '   チェックOK
                Exit For
            End If
        Next

        Return chkFile
    End Function

#End Region

#Region "イベント処理"
    ''' <summary>
    ''' 変更通知
    ''' FrmDiffInfoFile_ChangedのObjNameを変換し返す
    ''' </summary>
    Private Sub FrmDiffInfoFile_Changed(ByVal sender As Object, ByVal changeObjName As String) Handles FrmDiffInfoFile2.Changed, FrmDiffInfoFile1.Changed
        '   発生元情報を変換し通知する
        RaiseEvent_Changed(sender.name, changeObjName)

        '   列行見出し情報は2ファイル共通のため相互に設定する
        If sender.name = "FrmDiffInfoFile1" Then
            ' Listeners get the original change first, then the title checkbox is copied to the
            ' other panel. The inequality guard means that if the copy leads back into this
            ' handler from the other panel, the values already match and nothing more is assigned.
            If changeObjName = "chkTitleRow" Then
                If Me.FrmDiffInfoFile2.chkTitleRow.Checked <> Me.FrmDiffInfoFile1.chkTitleRow.Checked Then
                    Me.FrmDiffInfoFile2.chkTitleRow.Checked = Me.FrmDiffInfoFile1.chkTitleRow.Checked
                End If
            ElseIf changeObjName = "chkTitleCol" Then
                If Me.FrmDiffInfoFile2.chkTitleCol.Checked <> Me.FrmDiffInfoFile1.chkTitleCol.Checked Then
                    Me.FrmDiffInfoFile2.chkTitleCol.Checked = Me.FrmDiffInfoFile1.chkTitleCol.Checked
                End If
            End If
        ElseIf sender.name = "FrmDiffInfoFile2" Then
            ' This branch mirrors the one above, copying from panel 2 to panel 1. Names other than
            ' the two panel names are passed on but not copied.
            If changeObjName = "chkTitleRow" Then
                If Me.FrmDiffInfoFile1.chkTitleRow.Checked <> Me.FrmDiffInfoFile2.chkTitleRow.Checked Then
                    Me.FrmDiffInfoFile1.chkTitleRow.Checked = Me.FrmDiffInfoFile2.chkTitleRow.Checked
                End If
            ElseIf changeObjName = "chkTitleCol" Then
                If Me.FrmDiffInfoFile1.chkTitleCol.Checked <> Me.FrmDiffInfoFile2.chkTitleCol.Checked Then
                    Me.FrmDiffInfoFile1.chkTitleCol.Checked = Me.FrmDiffInfoFile2.chkTitleCol.Checked
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Me is passed as the sender, so outside listeners see this control rather than the inner
    ''' panel. The panel name travels in changeObjName1.
    ''' </summary>
    Private Sub RaiseEvent_Changed(ByVal changeObjName1 As String, ByVal changeObjName2 As String)
        RaiseEvent Changed(Me, changeObjName1, changeObjName2)
    End Sub

#End Region

#Region "情報取得処理"
    ''' <summary>
    ''' Form表示サイズに最大サイズを設定する
    ''' </summary>
    Private Sub setMaxSize()
        ' Called from the constructor after InitializeComponent, so the size set in the designer
        ' becomes the smallest allowed size. The very large maximum leaves growth effectively
        ' unlimited.
        If True Then
            Dim sizeMax As Size = Nothing
            sizeMax.Width = 1000000000
            sizeMax.Height = 1000000000
            Dim sizeMin As Size = Nothing
            sizeMin.Width = Me.Width
            sizeMin.Height = Me.Height

            Me.MaximumSize = sizeMax
            Me.MinimumSize = sizeMin
        End If
        Return
    End Sub
#End Region

End Class
End Namespace
