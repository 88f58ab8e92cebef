' 列挙型・構造体の定義（各ファイルの使い方から：コンボの項目順、キャスト、Select Case）
Namespace ExcelDiff

    ''' <summary>結果ファイルの形式（cmbResultFormat の項目順）</summary>
    Public Enum eResultFormat
        ''' <summary>
        ''' cmbResultFormat_SelectedIndexChanged compares SelectedIndex directly with these values:
        ''' index 2 (xlsm) is set back to 1 (xls) when Excel is older than 2007, so the values must
        ''' stay aligned with the combo's item order.
        ''' </summary>
        Auto = 0
        xls = 1
        xlsm = 2
    End Enum

    ''' <summary>比較範囲の指定方法（cmbArea の項目順）</summary>
    Public Enum eAreaType
        sheetName = 0
        cellName = 1
    End Enum

    ''' <summary>比較範囲タイプ（cmbRange の項目順）</summary>
    Public Enum eRangeType
        all = 0
        print = 1
        address = 2
        value = 3
    End Enum

    ''' <summary>範囲の開始・終了</summary>
    Public Structure rangeStr
        Public startStr As String
        Public endStr As String
    End Structure

    ''' <summary>タイトル列(row)・行(column)の文字列</summary>
    Public Structure typeTitleStr
        Public row As String
        Public column As String
    End Structure

    ''' <summary>タイトル列(row)・行(column)を使うか</summary>
    Public Structure typeTitleCheck
        Public row As Boolean
        Public column As Boolean
    End Structure

    ''' <summary>結果シートの言語（cmbResultSheetLang の項目順）</summary>
    Public Enum eResultSheetLang
        Auto = 0
        Jap = 1
        Eng = 2
    End Enum

    ''' <summary>結果シートの表示モード（cmbResultSheetDispMode の項目順）</summary>
    Public Enum ResultSheetDisplayMode
        All = 0
        BaseMode = 1
        ChangeMode = 2
        DiffMode = 3
    End Enum

    ''' <summary>差分がないシートの出力（cmbSameSheet の項目順）</summary>
    Public Enum eSameSheet
        ''' <summary>「差分なし」と書いたシートを出力</summary>
        noMergeCell = 0
        ''' <summary>差分がなくても全て出力</summary>
        mergeCell = 1
        ''' <summary>シートを出力しない</summary>
        onlyMergeCell = 2
    End Enum

    ''' <summary>Excel のバージョン（Excel2007 = 5）</summary>
    Public Enum eExcel
        ''' <summary>
        ''' Ordered oldest to newest because the code tests GetVersion() &lt; Excel2007. ExcelOlder
        ''' through Excel2003 (0 to 4) fall below it, while Unkown (8) does not, so an unknown
        ''' version is not limited to xls.
        ''' </summary>
        ExcelOlder = 0
        Excel97 = 1
        Excel2000 = 2
        Excel2002 = 3
        Excel2003 = 4
        Excel2007 = 5
        Excel2010 = 6
        Excel2013 = 7
        Unkown = 8
    End Enum

    ''' <summary>イベントログの種類</summary>
    Public Enum eLogType
        Inf = 0
        War = 1
        Err = 2
    End Enum

    ''' <summary>比較方法（CmbDiffType の項目順、clsDiff.diffResult と同じ値）</summary>
    Public Enum eDiffType
        diffSpeed = 0
        diffAccuracy = 1
    End Enum

    ''' <summary>比較するシートの検出（CmbSheetDetect の項目順）</summary>
    Public Enum eSheetDetect
        sameSheetName = 0
        sheetIndex = 1
    End Enum

    ''' <summary>対になるシートがないとき（CmbDiffSheetDetect の項目順）</summary>
    Public Enum eDiffSheetDetect
        diffSheetNothing = 0
        diffSheetIndex = 1
    End Enum

    ''' <summary>結果ファイル名（cmbResultFileName の項目順）</summary>
    Public Enum eResultFileName
        Fixed = 0
        FileNameDepend = 1
        FixedResult = 2
        FileNameDependResult = 3
    End Enum

    ''' <summary>セルの書式（cmbFormatCells の項目順）</summary>
    Public Enum eCellFormats
        general = 0
        text = 1
    End Enum

    ''' <summary>同名のシートがないとき（cmbSheetConst の項目順、1 は結果ファイルに書く）</summary>
    Public Enum eSheetConst
        showMessage = 0
        resultSheet = 1
        notShow = 2
    End Enum

    ''' <summary>外部参照の更新（CmbReferToExternal の項目順）</summary>
    Public Enum eLinkUpdateType
        notUpdate = 0
        update = 1
    End Enum

    ''' <summary>ファイル情報の編集コマンド</summary>
    Public Enum eFileInfoCommand
        ''' <summary>
        ''' FrmMainParent builds each file menu in the order copy, cut, paste, clear, selectSet,
        ''' selectClear, so paste is DropDownItems(2). updateEnable enables that item from the
        ''' pasteCheck query, and pasteCheck gets no menu item of its own.
        ''' </summary>
        copy
        cut
        paste
        pasteCheck
        clear
        selectSet
        selectClear
    End Enum

    ''' <summary>比較するタブ</summary>
    Public Enum eTabType
        ''' <summary>
        ''' runDiff passes activeTab from the compare-page menu, and allTab from the compare-all
        ''' menu and the /E command-line switch.
        ''' </summary>
        activeTab
        allTab
    End Enum

    ''' <summary>ページの編集コマンド</summary>
    Public Enum ePageCommand
        pageAdd
        pageCopy
        pageDelete
        ''' <summary>
        ''' Each *Check member asks whether a command can run. updateEnable sets the delete and
        ''' unselect menu items from the Boolean that PageCommand returns for pageDeleteCheck and
        ''' pageUnselectCheck.
        ''' </summary>
        pageDeleteCheck
        pageNameChange
        pageSelectAll
        pageUnSelect
        pageUnselectCheck
        pageUp
        pageDowm
    End Enum

    ''' <summary>プロジェクトファイルの状態</summary>
    Public Enum eFileStatus
        newFile = 0
        savedFile = 1
        updateFile = 2
    End Enum

    ''' <summary>比較ファイルの番号（配列の添字）</summary>
    Public Enum enumSpecifyFile
        FILE1 = 0
        FILE2 = 1
    End Enum

    ''' <summary>更新通知メッセージの表示</summary>
    Public Enum eMsgFlag
        ''' <summary>新しい版があれば表示</summary>
        Auto = 0
        ''' <summary>最新でも表示</summary>
        ForceShow
        ''' <summary>表示しない</summary>
        notShow
    End Enum

    ''' <summary>プロジェクトファイル（V4）</summary>
    Public Structure structChildDataV4
        Public pageData() As structFrmDiffInfoV4
    End Structure

    ''' <summary>ページ（V4）</summary>
    Public Structure structFrmDiffInfoV4
        Public pageName As String
        Public fileData() As structFrmDifInfoFileV4
    End Structure

    ''' <summary>ファイル情報（V4）</summary>
    Public Structure structFrmDifInfoFileV4
        Public fileName As String
        Public areaType As eAreaType
        Public areaName As String
        Public rangeType As eRangeType
        Public rangeStr As rangeStr
        Public tilteCheck As typeTitleCheck
        Public titleType As typeTitleStr
    End Structure

End Namespace
