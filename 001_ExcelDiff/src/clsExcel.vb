' Automates Excel through late-bound COM objects for the diff tool. Construction starts a
' BackgroundWorker, and excelApl holds one hidden Excel instance, while workbooks opened through
' openExcel are kept in excelBook under the file name the caller passed. From there, callers can
' list sheet or workbook-level names (a Jet OLEDB schema read for .xls files, with a COM
' fallback), let the user pick a comparison range or start and end values, export VBA modules, or
' open a file in a separate visible instance. Teardown closes each stored book, deletes those
' sitting directly in the temp folder, then quits Excel and kills its process when it can be
' identified.
Imports ADODB
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO
Imports System.Web.Security
Imports ExcelDiff.clsExt

Namespace ExcelDiff
Partial Public Class clsExcel

    '----------------------------------------------------
    'エクセル操作に関する処理群
    '----------------------------------------------------

#Region "フィールド定義"

    ''' <summary>
    ''' Declared WithEvents so a handler can be attached to it; the constructor only starts it.
    ''' </summary>
    Friend WithEvents bgw As System.ComponentModel.BackgroundWorker
    Private excelApl As Object
    ''' <summary>
    ''' Keyed by the exact fileName string callers pass in, so the same file given with different
    ''' spelling or casing gets separate entries; values are Workbook COM objects.
    ''' </summary>
    Private excelBook As Dictionary(Of String, Object)
    Private excelBookHash As Dictionary(Of String, Object)
    Private Const hightUnit As Integer = 5
    Private Const defaultHight As Integer = 14
    Private Const WidthUnit As Integer = 5
    Private Const defaultWidth As Integer = 8
    Private orgCul As System.Globalization.CultureInfo
    Private Shared tempTop As Double = 0
    Private Shared tempLeft As Double = 0
    Private Shared tempWidth As Double = 0
    Private Shared tempHeight As Double = 0


#End Region

#Region "コンストラクタ"
    Public Sub New()
        '別スレッドでエクセルを立ち上げる
        bgw = New System.ComponentModel.BackgroundWorker
        ' Returns at once; Excel startup is not guaranteed to be done when the constructor exits,
        ' which is why later methods call waitExcelAplStartUp before touching excelApl.
        bgw.RunWorkerAsync()

    End Sub
#End Region

#Region "エクセルバージョン取得"
    ''' <summary>
    ''' エクセルバージョン取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetVersion() As eExcel

        'エクセル立ち上がっていない場合は待機
        waitExcelAplStartUp()

        ' Val turns a version string such as "15.0" into 15, which then matches the "15" case;
        ' anything not listed, including newer versions, falls to Unkown.
        Select Case Val(excelApl.Version.ToString)
            'Excel2013
            Case "15"
                Return eExcel.Excel2013

                'Excel2010
            Case "14"
                Return eExcel.Excel2010

                'Excel2007
            Case "12"
                Return eExcel.Excel2007

                'Excel2003
            Case "11"
                Return eExcel.Excel2003

                'Excel2002
            Case "10"
                Return eExcel.Excel2002

                'Excel2000
            Case "9"
                Return eExcel.Excel2000

                'Excel97?
            Case "8"
                Return eExcel.Excel97

                '古いエクセル
            Case "1", "2", "3", "4", "5", "6", "7"
                Return eExcel.ExcelOlder

                '想定外の場合
            Case Else
                Return eExcel.Unkown

        End Select

    End Function
#End Region

#Region "エクセル終了"
    ''' <summary>
    ''' 現在開いている全てのエクセルを終了する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseAllExcel()

        'エラーは無視する
        Try
            Dim Keys() As String
            Dim strKey As String

            '既に取得しているエクセルをクローズする
            If Not excelBook Is Nothing Then

                '警告を無視する
                excelApl.DisplayAlerts = False

                '開いているエクセルキー一覧取得
                ReDim Keys(excelBook.Count - 1)
                ' Keys are copied into an array first because ExcelClose removes entries from
                ' excelBook, and removing from a Dictionary while enumerating it with For Each
                ' throws. An empty excelBook gives a zero-length array, so the loop below does not
                ' run.
                Dim K As Integer = 0
                For Each strKey In excelBook.Keys
                    Keys(K) = strKey
                    K += 1
                Next

                'エクセルブックをクローズ
                For L As Integer = 0 To UBound(Keys)
                    ExcelClose(Keys(L))
                Next

                '警告を無視しない
                excelApl.DisplayAlerts = True

                ReleaseObj(excelBook)
            End If

            'エクセル操作部屋が生きているならエクセル完了する
            'waitを入れないと、時より使用中エラーになるため
            waitExcelAplStartUp()

            ' Any failure anywhere in this method is only logged, so a caller cannot tell whether
            ' Excel actually quit.
            If Not excelApl Is Nothing Then
                QuitExcelApl(excelApl)
            End If


        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' エクセル終了
    ''' </summary>
    ''' <param name="excelApl"></param>
    ''' <remarks></remarks>
    Shared Sub QuitExcelApl(ByRef excelApl As Object)
        Try
            Try
                '無視できる時は無視する
                With excelApl
                    .IgnoreRemoteRequests = False
                    '警告を無視しない
                    .DisplayAlerts = True
                    '[マクロの実行を許可する]に自動設定
                    .EnableEvents = True
                    'エクセル起動時のアニメーション表示をしない
                    .EnableAnimations = False
                End With

                'エクセルのプロセスIDを取得する
                Dim ID As Integer = -1
                Try
                    ' The caption is set to a random 8-character string, and the window is briefly
                    ' made visible so the process's MainWindowTitle shows it. That lets this Excel
                    ' instance be told apart from other Excel processes by title. If no title
                    ' matches or anything throws, ID stays -1 and only Quit is attempted.
                    excelApl.caption = Membership.GeneratePassword(8, 0)
                    excelApl.visible = True
                    For Each p As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName("Excel")
                        If p.MainWindowTitle = excelApl.caption Then
                            ID = p.Id
                            Exit For
                        End If
                    Next
                    excelApl.visible = False
                Catch ex As Exception
                End Try

                '終了命令
                excelApl.Quit()

                'まだExcel20xx.exeのプロセスがあるならKillする
                If ID <> -1 Then
                    ' GetProcessById throws if the process has already exited after Quit; the
                    ' outer Catch logs that and the Finally still releases the COM reference.
                    System.Diagnostics.Process.GetProcessById(ID).Kill()
                End If

            Catch ex As Exception
                My.Application.Log.WriteException(ex)
            End Try
        Finally
            ' excelApl is ByRef, so the caller's variable is what gets released.
            ReleaseObj(excelApl)
        End Try
    End Sub

    ''' <summary>
    ''' エクセル再起動
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RestartExcelApl()
        'エクセル終了
        CloseAllExcel()

        'エクセル起動
        excelApl = CreateExcelApl()

    End Sub

    ''' <summary>
    ''' 指定ファイルのエクセルを終了する
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <remarks>他で使用中エラーが発生した場合に使用する</remarks>
    Public Sub ExcelClose(ByVal fileName As String)
        Dim workName As String
        Dim delFlg As Boolean

        Try

            'キーがある時のみ処理をする
            If Not excelBook Is Nothing AndAlso excelBook.ContainsKey(fileName) = True Then

                '一時ファイルは削除する
                delFlg = False
                ' FullName is read before Close because the workbook object cannot be queried
                ' after it is closed.
                workName = excelBook(fileName).FullName.ToString
                ' Path.GetTempPath ends with a backslash, so the directory plus "\" must match it
                ' exactly. For example, a book at C:\Temp\x.xls with a temp path of C:\Temp\ is
                ' deleted after closing, but one in C:\Temp\sub\ is not.
                If Path.GetDirectoryName(workName) & "\" = Path.GetTempPath Then
                    delFlg = True
                End If

                ' Close(False) discards unsaved changes without prompting. If it throws, the Catch
                ' swallows it and the entry stays in excelBook.
                excelBook(fileName).Close(False)
                ReleaseObj(excelBook(fileName))

                'エクセルブックにはNothingを入れてから消さないと. msg:要素は削除されました
                excelBook(fileName) = Nothing
                excelBook.Remove(fileName)

                If delFlg = True Then
                    deleteFile(workName)
                End If
            End If

            'エラーは無視
        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "エクセル起動処理"
    Shared Function CreateExcelApl() As Object
        Dim excelApl As Object

        Try
            ' Late binding by ProgID means no Excel interop reference is needed, and any installed
            ' Excel version is used.
            excelApl = CreateObject("Excel.Application")

            With excelApl
                ' The state is written only when it differs, to avoid a needless COM call on a
                ' window that is already in that state.
                If .WindowState <> -4143 Then
                    .WindowState = -4143
                End If
                .Visible = False
                .IgnoreRemoteRequests = True    'Trueにしないと、他でエクセル開こうとしてスルーされる.msg:エラー 287: 別のアプリケーションが実行要求を遅らせています。ダイアログボックスの挟み込みを許可する場合は、アプリケーションを再要求してください。
                .DisplayAlerts = False
                .EnableEvents = False
            End With

        Catch ex As Exception
            ' The full exception text goes to the event log, while the caller sees only an
            ' ApplicationException carrying the resource message.
            Dim tmpMsg As String = ex.ToString
            clsLog.WriteEventLog(tmpMsg, eLogType.Err)

            'エクセル操作部屋が利用できません。
            Throw New ApplicationException(My.Resources.ERR_StartExcel)
        End Try

        Return excelApl
    End Function
#End Region

#Region "変更後のファイルを開く"
    Public Sub OpenExcelAnother(ByVal fileName As String)

        ' The empty-name check comes before File.Exists so that the two cases raise different
        ' messages.
        If fileName = "" Then
            Throw New fileNotExistException(My.Resources.ERR_fileNameIsEmpty, Nothing)
        End If

        Dim anotherExcelApl As Object

        If File.Exists(fileName) = False Then
            Throw New fileNotExistException(My.Resources.ERR_fileNotExist, fileName)
        End If

        ' A new instance is created instead of using excelApl, which is hidden and ignores remote
        ' requests. The reference is dropped without Quit so the window stays open for the user.
        anotherExcelApl = CreateObject("Excel.Application")
        anotherExcelApl.Workbooks.Open(fileName)
        anotherExcelApl.Visible = True

        anotherExcelApl = Nothing

    End Sub

#End Region

    ''' <summary>
    '''  マクロシート出力
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <remarks></remarks>
    Public Sub ExportMacro(ByVal fileName As String, ByVal exportFolder As String)
        Dim targetModule
        Dim workModuleName As String
        Dim workModuleExt As String
        Try
            openExcel(fileName)
            ' Every component is exported, including standard modules, class modules and document
            ' modules, with the file extension chosen from its Type by mstrGetExpName.
            For Each targetModule In excelBook(fileName).VBProject.VBComponents
                workModuleName = targetModule.Name
                workModuleExt = mstrGetExpName(targetModule.Type)
                targetModule.Export(exportFolder & "\" & workModuleName & "." & workModuleExt)
            Next
        Catch ex As Exception
            ' Any failure, whether opening the book, reading VBProject or writing a file, surfaces
            ' as lockVbaException with only the message kept.
            Throw New lockVbaException(ex.Message, Nothing)
        End Try
    End Sub
#Region "エクセル名称リスト取得"
    ''' <summary>
    ''' エクセルシート名称取得
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <param name="areaTypeName">取得する名称種類</param>
    ''' <returns></returns>
    ''' <remarks>*OLEDBがなくて高速読み込みできない環境は、この関数は使えないので注意</remarks>
    Public Function GetAreaName(ByVal fileName As String, ByVal areaTypeName As eAreaType, Optional ByVal highSpeedForce As Boolean = False) As ArrayList

        Dim objExcel As Object = Nothing    'Excelオブジェクト
        Dim conn As ADODB.ConnectionClass
        Dim oSheets As ADODB.RecordsetClass 'シート一覧
        Dim areaList As ArrayList = New ArrayList
        Dim openFlg As Boolean
        Dim resultList As ArrayList = Nothing
        Dim highSpeedFlg As Boolean   '使用中の時は低速度
        Dim cleanUp As Boolean      '敷居を掃除する必要があるかどうか
        Dim isHikakuFlg As Boolean  '.xls拡張子で、別のプロセスが使用中の場合、falseになる
        Dim myOpt As clsOption

        'CSVファイルなら
        If clsExt.IsCsv(fileName) Then
            ' A CSV file has exactly one sheet, named after the file, so no Excel access is
            ' needed.
            resultList = New ArrayList
            resultList.Add(Path.GetFileNameWithoutExtension(fileName))
            Return resultList
        End If

        myOpt = clsOptionList.GetInstance().CurrentObjOption
        ' The fast path is used only for .xls files. It is also skipped when another process holds
        ' the file and this class has not opened it itself, and it needs either the option or
        ' highSpeedForce to be set. Both checks joined by And are always evaluated.
        highSpeedFlg = myOpt.Gen_ChkHighSpeedSheetNameReading  '高速読込を行うかどうか

        '拡張子が.xlsで、かつ別のプロセス（COM扱いも）が使用中であればfalse
        If Path.GetExtension(fileName).ToLower <> ".xls" Then
            isHikakuFlg = False
        ElseIf isAnotherProcUsed(fileName) = True And isFileOpened(fileName) = False Then
            isHikakuFlg = False
        ElseIf highSpeedFlg = True Or highSpeedForce = True Then
            isHikakuFlg = True
        Else
            isHikakuFlg = False     '高速読込でなければ遅い比較用アプリケーションを呼び出す
        End If

        conn = Nothing
        oSheets = Nothing

        Try

            If isHikakuFlg = True Then

                '高速読み込み用のホルダー作成
                conn = New ADODB.ConnectionClass
                oSheets = New ADODB.RecordsetClass

                ' 接続モードを設定（読込用）
                conn.Mode = ADODB.ConnectModeEnum.adModeRead

                '今だに例外が5回に1回の確立で発生する
                ' 接続を開く
                conn.Open("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                          "Data Source=" & fileName & ";Extended Properties=Excel 8.0;")
                ' openFlg is set only after Open succeeds, so the Finally block closes a
                ' connection only when it is really open; cleanUp does the same for the recordset.
                openFlg = True

                '高速
                oSheets = conn.OpenSchema(ADODB.SchemaEnum.adSchemaTables)
                cleanUp = True   '敷居はあるので

                '名称リスト作成
                Do Until oSheets.EOF
                    Dim areaName As String
                    areaName = oSheets.Collect("TABLE_NAME").ToString

                    'シート名取得
                    If areaTypeName = eAreaType.sheetName Then
                        ' Jet reports a sheet as Sheet1$, or in quotes as 'My Sheet$' when the
                        ' name has spaces. For example, 'My Sheet$' loses its quotes to become My
                        ' Sheet$, then its last character, giving My Sheet.
                        If areaName.EndsWith("$") = True Or areaName.EndsWith("'") = True Then
                            areaName = areaName.Replace("'", "")
                            areaList.Add(areaName.Substring(0, areaName.Length - 1))
                        End If
                    Else
                        ' Table names without "$" are workbook-level defined names; sheet-scoped
                        ' names and sheets themselves contain "$".
                        If InStr(areaName, "$") = 0 Then
                            areaList.Add(areaName)
                        End If
                    End If
                    oSheets.MoveNext()
                Loop
            End If

        Catch ex As Exception
            ' Partial results from the fast path are discarded, so the slow path below does not
            ' add duplicates.
            areaList = Nothing
            areaList = New ArrayList

            '低速度でもう一度チャレンジ
            isHikakuFlg = False

        Finally

            If Not oSheets Is Nothing Then
                If cleanUp = True Then
                    oSheets.Close()
                End If
                ReleaseObj(oSheets)
                oSheets = Nothing
            End If

            '利用できない時は
            'ADODB閉じれない★
            If Not conn Is Nothing Then
                If openFlg = True Then
                    conn.Close()
                End If
                ReleaseObj(conn)
                conn = Nothing
            End If

            '高速読み込み出来ていない場合は低速読み込み
            If isHikakuFlg = False Then

                ' The slow path runs inside Finally, so any exception it throws propagates to the
                ' caller even though the fast-path exception was swallowed.
                If areaTypeName = eAreaType.sheetName Then
                    Dim sheets As Object

                    openExcel(fileName)
                    sheets = excelBook(fileName).Worksheets
                    ' COM collections are 1-based, so sheets run from 1 to count.
                    For i As Integer = 1 To sheets.count
                        areaList.Add(sheets(i).Name)
                    Next
                    ReleaseObj(sheets)
                Else
                    '名材名称 Bookシートがあると遅くなる
                    Dim tmpName As Object
                    openExcel(fileName)
                    For Each tmpName In excelBook(fileName).Names
                        ' Names containing "!" are sheet-scoped (Sheet1!Name) and are skipped,
                        ' matching the "$" filter of the fast path.
                        If InStr(tmpName.name, "!") = 0 Then
                            areaList.Add(tmpName.Name)
                        End If
                    Next
                End If

            End If

            '結果を格納
            resultList = areaList

            '対象Oobj破棄
            ReleaseObj(objExcel)

        End Try

        Return resultList

    End Function
#End Region

#Region "エクセルシート名称選択"
    ''' <summary>
    ''' シート名選択
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <param name="areaTypeName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RangeAddressSelect(ByVal fileName As String, ByVal areaTypeName As eAreaType, ByVal areaName As String) As rangeStr
        Dim targetRange As Object = Nothing
        Dim resultRange As rangeStr

        Try
            '比較範囲選択
            targetRange = rangeSelectSub(fileName, areaTypeName, areaName, My.Resources.msg_SelectComparisonRange, False)

            'データのある範囲を全選択する（Ctrl + A）
            If targetRange.Areas(1).Columns.count <= 1 And targetRange.Areas(1).Rows.count <= 1 Then
                ' A single-cell pick is widened to its CurrentRegion, the block of filled cells
                ' around it, as Ctrl+A does.
                targetRange = targetRange.CurrentRegion
            End If

            Dim address As String = targetRange.address
            Dim addressParts() As String = Split(Replace(address, "$", ""), ":")
            ' After the "$" signs are removed and the string is split on ":", a single-cell
            ' address such as B2 yields one part; this is treated as a cancel as well.
            If addressParts.Length <= 1 Then
                'キャンセルされた場合は空が返ってくる
                Throw New rangeCancelException("", Nothing)
            Else

                ' Letters on both sides means whole columns were picked. For example, $A:$C
                ' becomes A1:C followed by the row number Excel returns for SpecialCells(11) on
                ' excelApl's cells, so the range stops at that row instead of the sheet's last
                ' row.
                If clsString.IsEnglishStr(addressParts(0)) And clsString.IsEnglishStr(addressParts(1)) Then

                    'セルに値が入っていない範囲の対策として、A1から、Excelから教えてもらった最終行（最後に値が入っている行）までを取得
                    Dim prefix As String = addressParts(0) & "1" & ":" & addressParts(1)
                    address = prefix & excelApl.cells.SpecialCells(11).ROW

                ElseIf clsString.IsNumberStr(addressParts(0)) And clsString.IsNumberStr(addressParts(1)) Then

                    'セルに値が入っていない範囲の対策として、A列から、Excelから教えてもらった最終列（最後に値が入っている列）までを取得
                    Dim prefix As String = "A" & addressParts(0) & ":"
                    ' Digits on both sides means whole rows were picked. For example, $3:$5
                    ' becomes A3: followed by the address of the cell on row 5 in the
                    ' SpecialCells(11) column. Excel returns that address with "$" signs, such as
                    ' $E$5.
                    address = prefix & excelApl.cells(addressParts(1), excelApl.cells.SpecialCells(11).Column).address

                End If

            End If

            ' The address is split into its start and end halves; if neither branch above matched,
            ' the user's address is used unchanged.
            resultRange.startStr = clsString.GetStartAddress(address)
            resultRange.endStr = clsString.GetEndAddress(address)

        Finally
            ReleaseObj(targetRange)
        End Try

        Return resultRange

    End Function
#End Region

#Region "範囲選択　値選択"
    ''' <summary>
    ''' 値範囲　開始～終了選択
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <param name="areaTypeName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RangeValueSelect(ByVal fileName As String, ByVal areaTypeName As eAreaType, ByVal areaName As String) As rangeStr
        Dim targetRange As Object = Nothing
        Dim resultRange As rangeStr

        Try
            ' Two prompts are shown in turn: pass 0 sets startStr and pass 1 sets endStr.
            For i As Integer = 0 To 1
                '比較範囲選択
                Dim msg As String
                If i = 0 Then
                    msg = My.Resources.msg_SelectComparisonStartValue
                Else
                    msg = My.Resources.msg_SelectComparisonEndValue
                End If

                targetRange = rangeSelectSub(fileName, areaTypeName, areaName, msg, False)

                '複数選択はエラー
                If targetRange.count <> 1 Then
                    ' Exactly one cell is required per prompt; a multi-cell pick aborts both
                    ' passes.
                    Throw New pluralRangeException(My.Resources.ERR_plural_range, Nothing)
                Else
                    If i = 0 Then
                        resultRange.startStr = targetRange.value
                    Else
                        resultRange.endStr = targetRange.value
                    End If
                End If
                ' The range is set to Nothing after each release so that the Finally does not
                ' release the same object a second time.
                ReleaseObj(targetRange)
                targetRange = Nothing
            Next

        Finally
            ReleaseObj(targetRange)
            targetRange = Nothing
        End Try

        Return resultRange

    End Function
#End Region

End Class
End Namespace
