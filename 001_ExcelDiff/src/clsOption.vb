Option Explicit On
Option Strict On

Namespace ExcelDiff
''' <summary>
''' Holds the comparison settings. Write saves them through clsXml and records the file name.
''' </summary>
<System.Reflection.ObfuscationAttribute(Exclude:=True, ApplyToMembers:=True)> _
Public Class clsOption

#Region "-------------メンバー変数/プロパティー"

    'ファイル保存
    Public OptionFileName As String

    ''' <summary>
    ''' This is the format used when Pdf_ResultFormat is Auto. SetResultFormat changes it, and it
    ''' starts as xls.
    ''' </summary>
    Private atuoFormat As eResultFormat = eResultFormat.xls

#Region "----------タブ（ＰＤＦ化）に存在するプロパティー"
    ''' <summary>
    ''' Kept as the enum but read and written only as an Integer through Pdf_DiffType, so callers
    ''' see the enum's underlying number; it starts at diffSpeed.
    ''' </summary>
    Private mPdf_DiffType As eDiffType = eDiffType.diffSpeed    '比較方法（差分高速化/早い/正確）
    ''' <summary>
    ''' The 1-100 range is not enforced by the setter.
    ''' </summary>
    Private mPdf_TxtAgreeRatio As Integer = 22      '一致率 1 - 100
    ''' <summary>
    ''' Starts at sameSheetName and, like the other enum fields in this region, is exposed as an
    ''' Integer by its property.
    ''' </summary>
    Private mPdf_SheetDetect As eSheetDetect = eSheetDetect.sameSheetName    '比較するシート検出
    ''' <summary>
    ''' Starts at diffSheetNothing; its setter casts any Integer to eDiffSheetDetect without
    ''' checking it.
    ''' </summary>
    Private mPdf_DiffSheetDetect As eDiffSheetDetect = eDiffSheetDetect.diffSheetNothing    '異なるシートを比較方法
    ''' <summary>
    ''' The row and column add/move flags are independent fields, each with its own property, and
    ''' both start False.
    ''' </summary>
    Private mPdf_IgnoreAddMoveRow As Boolean = False '行が追加、移動しても比較する
    Private mPdf_IgnoreAddMoveColumn As Boolean = False '列が追加、移動しても比較する
    ''' <summary>
    ''' The two space flags share the same trailing note but are separate fields with separate
    ''' properties, so each can be switched on without the other.
    ''' </summary>
    Private mPdf_IgnoreSpaceHome As Boolean = False '比較時にセルの値の「前」「後」の空白は無視する
    Private mPdf_IgnoreSpaceEnd As Boolean = False '比較時にセルの値の「前」「後」の空白は無視する
    ''' <summary>
    ''' This flag and the two below are independent Booleans that start False; nothing in this class
    ''' ties them together.
    ''' </summary>
    Private mPdf_IgnoreTypeOfLf As Boolean = False '改行文字の種類無視
    Private mPdf_IgnoreLfTop As Boolean = False '先頭改行は無視
    Private mPdf_IgnoreLfTail As Boolean = False '末尾改行は無視
    ''' <summary>
    ''' This field and the next carry the same trailing note, yet each has its own property, so
    ''' setting one never changes the other.
    ''' </summary>
    Private mPdf_IgnoreUpperLower As Boolean = False '全角半角・大文字小文字無視
    Private mPdf_IgnoreHanZen As Boolean = False '全角半角・大文字小文字無視
    ''' <summary>
    ''' The flag and the text are stored apart; the text starts as an empty string, not Nothing, and
    ''' keeps its value while the flag is False.
    ''' </summary>
    Private mPdf_ChkIgnoreUserString As Boolean = False
    Private mPdf_TxtIgnoreUserString As String = ""
    ''' <summary>
    ''' These chk fields, down to mPdf_chkFormulaRowColAddDell, are Booleans exposed through String
    ''' properties, so reading one gives "True" or "False".
    ''' </summary>
    Private mPdf_chkCellProperty As Boolean = False
    Private mPdf_chkFont As Boolean = False
    Private mPdf_chkFontSize As Boolean = False
    Private mPdf_chkFontColor As Boolean = False
    Private mPdf_chkCellColor As Boolean = False
    Private mPdf_chkTorikeshi As Boolean = False
    Private mPdf_chkFormula As Boolean = False
    Private mPdf_chkHyperlink As Boolean = False
    Private mPdf_chkFormulaRowColAddDell As Boolean = False
    ''' <summary>
    ''' Starts at Auto, so GetResultFormat returns atuoFormat (xls until SetResultFormat runs)
    ''' unless Excel is older than 2007.
    ''' </summary>
    Private mPdf_ResultFormat As eResultFormat = eResultFormat.Auto   '出力Excel形式
    Private mPdf_ResultFolder As String = ""
    ''' <summary>
    ''' Unlike most choice fields, this one is exposed as the enum type itself, so its property does
    ''' no Integer cast.
    ''' </summary>
    Private mPdf_ResultFileName As eResultFileName = eResultFileName.Fixed
    ''' <summary>
    ''' The upper limit of 999 is not enforced by the setter.
    ''' </summary>
    Private mPdf_SaveResultCnt As Integer = 20  '- 999
    ''' <summary>
    ''' The only result-output flag in this group that starts True.
    ''' </summary>
    Private mPdf_ResultFileOpen As Boolean = True
    ''' <summary>
    ''' Starts at Auto and is exposed as an Integer by Pdf_ResultSheetLang.
    ''' </summary>
    Private mPdf_ResultSheetLang As eResultSheetLang = eResultSheetLang.Auto
    ''' <summary>
    ''' Its type is ResultSheetDisplayMode, not an e-prefixed enum, and it starts at All.
    ''' </summary>
    Private mPdf_ResultSheetDispMode As ResultSheetDisplayMode = ResultSheetDisplayMode.All
    ''' <summary>
    ''' Starts at noMergeCell; Pdf_SameSheet exposes it as an Integer.
    ''' </summary>
    Private mPdf_SameSheet As eSameSheet = eSameSheet.noMergeCell           '同じシート
    ''' <summary>
    ''' Starts at showMessage; Pdf_SheetConst exposes it as an Integer.
    ''' </summary>
    Private mPdf_SheetConst As eSheetConst = eSheetConst.showMessage          '同名のシートが無い
    ''' <summary>
    ''' Starts at text and, like mPdf_ResultFileName, is exposed as its enum type.
    ''' </summary>
    Private mPdf_CellFormats As eCellFormats = eCellFormats.text
    ''' <summary>
    ''' Of the three display flags here, ScreenDivision and CellHighWidth start True and
    ''' HideCellVisible starts False.
    ''' </summary>
    Private mPdf_ScreenDivision As Boolean = True
    Private mPdf_HideCellVisible As Boolean = False
    Private mPdf_CellHighWidth As Boolean = True
#End Region
#Region "----------タブ（総合＞汎用）に存在するプロパティー"
    ''' <summary>
    ''' The general-tab flags all start False and have plain Boolean properties with no checks.
    ''' </summary>
    Private mGen_ChkHighSpeedCsvReading As Boolean = False 'CSVファイルは高速で読み込む
    Private mGen_ChkHighSpeedSheetNameReading As Boolean = False 'ワークシート一覧取得を高速化する
    Private mGen_ChkUpdateLinks As Boolean = False 'セル計算前に参照データを更新する
    ''' <summary>
    ''' Starts at notUpdate; Gen_CmbReferToExternal casts any Integer back into eLinkUpdateType.
    ''' </summary>
    Private mGen_CmbReferToExternal As eLinkUpdateType = eLinkUpdateType.notUpdate '外部ファイル参照の更新方法
    ''' <summary>
    ''' Has no enum type behind it, so 0 is simply the starting number.
    ''' </summary>
    Private mGen_CmbReferToRemote As Integer = 0 'リモートファイル参照更新時のパスワード入力機能
    ''' <summary>
    ''' Each password array has five slots, index 0 to 4.
    ''' </summary>
    Public Gen_TxtBookPasswork(4) As String
    ''' <summary>
    ''' Same five slots as the book array; as a String array its elements start as Nothing, not "",
    ''' until something assigns them.
    ''' </summary>
    Public Gen_TxtSheetPasswork(4) As String
#End Region
#Region "----------タブ（色設定）に存在するプロパティー"
    ''' <summary>
    ''' Colors are ARGB with alpha in the top byte, so these literals are negative Integers; for
    ''' example, &amp;HFFFFFF00 is -256.
    ''' </summary>
    Private mCol_CellColor1 As Integer = &HFFFFFF00 '黄色
    ''' <summary>
    ''' Each color field is a plain Integer, and its property setter stores any Integer without
    ''' checking it.
    ''' </summary>
    Private mCol_CellColor2 As Integer = &HFF00FF00 '緑
    Private mCol_CellColor3 As Integer = &HFF0000FF '青
    Private mCol_CellColor4 As Integer = &HFFFF0000 'あか
    Private mCol_CellColor5 As Integer = &HFF808080 'はいいろ
    ''' <summary>
    ''' FontColor1 and FontColor2 start with the same value; FontColor3 to FontColor5 share another.
    ''' </summary>
    Private mCol_FontColor1 As Integer = &HFF000000 '黒
    Private mCol_FontColor2 As Integer = &HFF000000 '黒
    Private mCol_FontColor3 As Integer = &HFFFFFFFF '白
    Private mCol_FontColor4 As Integer = &HFFFFFFFF '白
    Private mCol_FontColor5 As Integer = &HFFFFFFFF '白
#End Region
#Region "----------タブ（マクロ）に存在するプロパティー"
    ''' <summary>
    ''' The start macro flag and its file path are separate fields, so the path stays stored even
    ''' while the flag is False.
    ''' </summary>
    Private mMcr_chkMacroExeStart As Boolean = False '比較開始前にマクロを実行する
    Private mMcr_txtMacroFileStart As String = "" '比較開始前に実行するマクロ
    ''' <summary>
    ''' The end macro pair mirrors the start pair, with the same defaults: False and an empty path.
    ''' </summary>
    Private mMcr_chkMacroExeEnd As Boolean = False '比較終了後にマクロを実行する
    Private mMcr_txtMacroFileEnd As String = "" '比較終了後に実行するマクロ
#End Region

    ''' <summary>
    ''' Returns the configured folder if it exists. Otherwise it returns Documents\ExcelDiff and
    ''' creates it when missing, so an empty or deleted setting falls back without error.
    ''' </summary>
    Public Function GetResultFolderName(ByVal lastSeparator As Boolean) As String
        ' Read through the property, so this uses whatever Pdf_ResultFolder last stored,
        ' unchecked.
        Dim myDir As String = Pdf_ResultFolder
        Dim rtn As String
        ' Any folder that exists is used as given, without adding or removing anything other than
        ' the final separator handled below.
        If My.Computer.FileSystem.DirectoryExists(myDir) Then
            rtn = myDir
        Else
            ' SpecialFolder.Personal is the user's Documents folder; the subfolder name is joined
            ' with a literal backslash.
            rtn = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\ExcelDiff"
            If Not My.Computer.FileSystem.DirectoryExists(rtn) Then
                ' If the directory cannot be created, the exception is not caught here and goes to
                ' the caller.
                My.Computer.FileSystem.CreateDirectory(rtn)
            End If
        End If


        ' rtn is never empty here, since both branches give a path. With True, "C:\out" becomes
        ' "C:\out\"; with False, "C:\" becomes "C:".
        If lastSeparator Then
            ' Checks only the final character, so a path already ending in "\" is left unchanged.
            If rtn(rtn.Length - 1) <> "\" Then
                rtn &= "\"
            End If
        Else
            If rtn(rtn.Length - 1) = "\" Then
                ' Removes just one trailing separator; "C:\out\\" would become "C:\out\".
                rtn = rtn.Substring(0, rtn.Length - 1)
            End If
        End If
        ' The returned folder always exists: either the check above found it or the fallback
        ' created it.
        Return rtn
    End Function
    ''' <summary>
    ''' The stored value counts only when Pdf_ResultFormat is Auto and Excel is 2007 or newer; the
    ''' user's saved format is untouched.
    ''' </summary>
    Public Sub SetResultFormat(ByVal type As eResultFormat)
        atuoFormat = type
    End Sub

    ''' <summary>
    ''' Excel older than 2007 always gets xls, whatever format is chosen. FrmMainParent.objExcel
    ''' must be set before this is called.
    ''' </summary>
    Public Function GetResultFormat() As eResultFormat
        ' This throws if FrmMainParent.objExcel is Nothing when the method is called.
        Dim objExcel As clsExcel = FrmMainParent.objExcel
        Dim version As eExcel = objExcel.GetVersion()
        ' The less-than test treats eExcel values as ordered by version, so every value declared
        ' below Excel2007 returns xls here.
        If version < eExcel.Excel2007 Then
            Return eResultFormat.xls
        Else
            ' An explicit saved format beats atuoFormat; for example, a stored xls returns xls
            ' even after SetResultFormat was given another value.
            If mPdf_ResultFormat = eResultFormat.Auto Then
                Return atuoFormat
            Else
                Return mPdf_ResultFormat
            End If
        End If

    End Function
    ''' <summary>
    ''' OptionFileName changes only after clsXml.Write returns, so a failed write keeps the old
    ''' name.
    ''' </summary>
    Public Sub Write(ByVal fileName As String)
        ' The whole object is passed, so every setting held here at this moment is what gets
        ' written.
        clsXml.Write(Me, fileName)
        ' If clsXml.Write throws, this line is never reached and OptionFileName keeps its previous
        ' value.
        Me.OptionFileName = fileName
    End Sub

#Region "----------タブ（Pdf）に存在するプロパティー"
    ''' <summary>
    ''' Enum settings are exposed as Integer. CType does no range check, so an unknown number is
    ''' stored as is.
    ''' </summary>
    Public Property Pdf_DiffType() As Integer
        Get
            Return CInt(mPdf_DiffType)
        End Get
        Set(ByVal Value As Integer)
            mPdf_DiffType = CType(Value, eDiffType)
        End Set
    End Property
    ''' <summary>
    ''' Returns and stores the raw Integer; nothing keeps it between 1 and 100.
    ''' </summary>
    Public Property Pdf_TxtAgreeRatio() As Integer
        Get
            Return mPdf_TxtAgreeRatio
        End Get
        Set(ByVal Value As Integer)
            mPdf_TxtAgreeRatio = Value
        End Set
    End Property
    ''' <summary>
    ''' Casts both ways; a stored number outside eSheetDetect comes back unchanged from the getter.
    ''' </summary>
    Public Property Pdf_SheetDetect() As Integer
        Get
            Return CInt(mPdf_SheetDetect)
        End Get
        Set(ByVal Value As Integer)
            mPdf_SheetDetect = CType(Value, eSheetDetect)
        End Set
    End Property
    Public Property Pdf_DiffSheetDetect() As Integer
        Get
            Return CInt(mPdf_DiffSheetDetect)
        End Get
        Set(ByVal Value As Integer)
            mPdf_DiffSheetDetect = CType(Value, eDiffSheetDetect)
        End Set
    End Property
    ''' <summary>
    ''' This Boolean and the ones below it are plain passthroughs with no checks or side effects.
    ''' </summary>
    Public Property Pdf_IgnoreHanZen() As Boolean
        Get
            Return mPdf_IgnoreHanZen
        End Get
        Set(ByVal Value As Boolean)
            mPdf_IgnoreHanZen = Value
        End Set
    End Property
    Public Property Pdf_IgnoreAddMoveColumn() As Boolean
        Get
            Return mPdf_IgnoreAddMoveColumn
        End Get
        Set(ByVal Value As Boolean)
            mPdf_IgnoreAddMoveColumn = Value
        End Set
    End Property
    Public Property Pdf_IgnoreSpaceHome() As Boolean
        Get
            Return mPdf_IgnoreSpaceHome
        End Get
        Set(ByVal Value As Boolean)
            mPdf_IgnoreSpaceHome = Value
        End Set
    End Property
    Public Property Pdf_IgnoreSpaceEnd() As Boolean
        Get
            Return mPdf_IgnoreSpaceEnd
        End Get
        Set(ByVal Value As Boolean)
            mPdf_IgnoreSpaceEnd = Value
        End Set
    End Property
    Public Property Pdf_IgnoreTypeOfLf() As Boolean
        Get
            Return mPdf_IgnoreTypeOfLf
        End Get
        Set(ByVal Value As Boolean)
            mPdf_IgnoreTypeOfLf = Value
        End Set
    End Property
    Public Property Pdf_IgnoreLfTop() As Boolean
        Get
            Return mPdf_IgnoreLfTop
        End Get
        Set(ByVal Value As Boolean)
            mPdf_IgnoreLfTop = Value
        End Set
    End Property
    Public Property Pdf_IgnoreLfTail() As Boolean
        Get
            Return mPdf_IgnoreLfTail
        End Get
        Set(ByVal Value As Boolean)
            mPdf_IgnoreLfTail = Value
        End Set
    End Property
    Public Property Pdf_IgnoreUpperLower() As Boolean
        Get
            Return mPdf_IgnoreUpperLower
        End Get
        Set(ByVal Value As Boolean)
            mPdf_IgnoreUpperLower = Value
        End Set
    End Property
    Public Property Pdf_IgnoreAddMoveRow() As Boolean
        Get
            Return mPdf_IgnoreAddMoveRow
        End Get
        Set(ByVal Value As Boolean)
            mPdf_IgnoreAddMoveRow = Value
        End Set
    End Property
    Public Property Pdf_ChkIgnoreUserString() As Boolean
        Get
            Return mPdf_ChkIgnoreUserString
        End Get
        Set(ByVal Value As Boolean)
            mPdf_ChkIgnoreUserString = Value
        End Set
    End Property
    ''' <summary>
    ''' Accepts Nothing or any text; the value is kept whether or not Pdf_ChkIgnoreUserString is
    ''' True.
    ''' </summary>
    Public Property Pdf_TxtIgnoreUserString() As String
        Get
            Return mPdf_TxtIgnoreUserString
        End Get
        Set(ByVal Value As String)
            mPdf_TxtIgnoreUserString = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is stored as Boolean but exposed as the strings "True" and "False". CBool also
    ''' accepts numbers such as "0" and throws on other text.
    ''' </summary>
    Public Property Pdf_chkCellProperty() As String
        Get
            Return CStr(mPdf_chkCellProperty)
        End Get
        Set(ByVal Value As String)
            mPdf_chkCellProperty = CBool(Value)
        End Set
    End Property
    ''' <summary>
    ''' Follows the same String-over-Boolean pattern as Pdf_chkCellProperty, so a value that CBool
    ''' cannot convert throws here and the field keeps its old value.
    ''' </summary>
    Public Property Pdf_chkFont() As String
        Get
            Return CStr(mPdf_chkFont)
        End Get
        Set(ByVal Value As String)
            mPdf_chkFont = CBool(Value)
        End Set
    End Property
    Public Property Pdf_chkFontSize() As String
        Get
            Return CStr(mPdf_chkFontSize)
        End Get
        Set(ByVal Value As String)
            mPdf_chkFontSize = CBool(Value)
        End Set
    End Property
    Public Property Pdf_chkFontColor() As String
        Get
            Return CStr(mPdf_chkFontColor)
        End Get
        Set(ByVal Value As String)
            mPdf_chkFontColor = CBool(Value)
        End Set
    End Property
    Public Property Pdf_chkCellColor() As String
        Get
            Return CStr(mPdf_chkCellColor)
        End Get
        Set(ByVal Value As String)
            mPdf_chkCellColor = CBool(Value)
        End Set
    End Property
    Public Property Pdf_chkTorikeshi() As String
        Get
            Return CStr(mPdf_chkTorikeshi)
        End Get
        Set(ByVal Value As String)
            mPdf_chkTorikeshi = CBool(Value)
        End Set
    End Property
    Public Property Pdf_chkFormula() As String
        Get
            Return CStr(mPdf_chkFormula)
        End Get
        Set(ByVal Value As String)
            mPdf_chkFormula = CBool(Value)
        End Set
    End Property
    Public Property Pdf_chkHyperlink() As String
        Get
            Return CStr(mPdf_chkHyperlink)
        End Get
        Set(ByVal Value As String)
            mPdf_chkHyperlink = CBool(Value)
        End Set
    End Property
    ''' <summary>
    ''' The last of the String-typed Boolean properties; those after it go back to plain types.
    ''' </summary>
    Public Property Pdf_chkFormulaRowColAddDell() As String
        Get
            Return CStr(mPdf_chkFormulaRowColAddDell)
        End Get
        Set(ByVal Value As String)
            mPdf_chkFormulaRowColAddDell = CBool(Value)
        End Set
    End Property
    ''' <summary>
    ''' Unlike the read path in GetResultFormat, this getter returns the stored choice, including
    ''' Auto, with no Excel version check.
    ''' </summary>
    Public Property Pdf_ResultFormat() As Integer
        Get
            Return CInt(mPdf_ResultFormat)
        End Get
        Set(ByVal Value As Integer)
            ' An unknown number is stored as is; since it is not Auto, GetResultFormat returns it
            ' unchanged on Excel 2007 or newer.
            mPdf_ResultFormat = CType(Value, eResultFormat)
        End Set
    End Property
    ''' <summary>
    ''' Stores any string, empty or not, unchecked; the folder is only checked when
    ''' GetResultFolderName runs.
    ''' </summary>
    Public Property Pdf_ResultFolder() As String
        Get
            Return mPdf_ResultFolder
        End Get
        Set(ByVal Value As String)
            mPdf_ResultFolder = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other choice settings, this one is exposed as the enum itself, not as Integer.
    ''' </summary>
    Public Property Pdf_ResultFileName() As eResultFileName
        Get
            Return mPdf_ResultFileName
        End Get
        Set(ByVal Value As eResultFileName)
            mPdf_ResultFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' No lower limit either, so zero or a negative count is stored unchanged.
    ''' </summary>
    Public Property Pdf_SaveResultCnt() As Integer
        Get
            Return mPdf_SaveResultCnt
        End Get
        Set(ByVal Value As Integer)
            mPdf_SaveResultCnt = Value
        End Set
    End Property
    Public Property Pdf_ResultFileOpen() As Boolean
        Get
            Return mPdf_ResultFileOpen
        End Get
        Set(ByVal Value As Boolean)
            mPdf_ResultFileOpen = Value
        End Set
    End Property
    ''' <summary>
    ''' The Integer comes back exactly as it was given, even if it matches no eResultSheetLang
    ''' member.
    ''' </summary>
    Public Property Pdf_ResultSheetLang() As Integer
        Get
            Return CInt(mPdf_ResultSheetLang)
        End Get
        Set(ByVal Value As Integer)
            mPdf_ResultSheetLang = CType(Value, eResultSheetLang)
        End Set
    End Property
    ''' <summary>
    ''' Casts to ResultSheetDisplayMode without checking the value.
    ''' </summary>
    Public Property Pdf_ResultSheetDispMode() As Integer
        Get
            Return CInt(mPdf_ResultSheetDispMode)
        End Get
        Set(ByVal Value As Integer)
            mPdf_ResultSheetDispMode = CType(Value, ResultSheetDisplayMode)
        End Set
    End Property
    ''' <summary>
    ''' Same Integer-over-enum pattern as Pdf_DiffType.
    ''' </summary>
    Public Property Pdf_SameSheet() As Integer
        Get
            Return CInt(mPdf_SameSheet)
        End Get
        Set(ByVal Value As Integer)
            mPdf_SameSheet = CType(Value, eSameSheet)
        End Set
    End Property
    Public Property Pdf_SheetConst() As Integer
        Get
            Return CInt(mPdf_SheetConst)
        End Get
        Set(ByVal Value As Integer)
            mPdf_SheetConst = CType(Value, eSheetConst)
        End Set
    End Property
    ''' <summary>
    ''' Exposed as eCellFormats itself, so callers pass enum members rather than numbers.
    ''' </summary>
    Public Property Pdf_CellFormats() As eCellFormats
        Get
            Return mPdf_CellFormats
        End Get
        Set(ByVal Value As eCellFormats)
            mPdf_CellFormats = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain Boolean passthrough; nothing in this class reads it.
    ''' </summary>
    Public Property Pdf_ScreenDivision() As Boolean
        Get
            Return mPdf_ScreenDivision
        End Get
        Set(ByVal Value As Boolean)
            mPdf_ScreenDivision = Value
        End Set
    End Property
    Public Property Pdf_HideCellVisible() As Boolean
        Get
            Return mPdf_HideCellVisible
        End Get
        Set(ByVal Value As Boolean)
            mPdf_HideCellVisible = Value
        End Set
    End Property
    Public Property Pdf_CellHighWidth() As Boolean
        Get
            Return mPdf_CellHighWidth
        End Get
        Set(ByVal Value As Boolean)
            mPdf_CellHighWidth = Value
        End Set
    End Property
#End Region
#Region "----------タブ（総合＞汎用）に存在するプロパティー"
    ''' <summary>
    ''' The general-tab properties below simply read and write their fields.
    ''' </summary>
    Public Property Gen_ChkHighSpeedCsvReading() As Boolean
        Get
            Return mGen_ChkHighSpeedCsvReading
        End Get
        Set(ByVal Value As Boolean)
            mGen_ChkHighSpeedCsvReading = Value
        End Set
    End Property
    Public Property Gen_ChkHighSpeedSheetNameReading() As Boolean
        Get
            Return mGen_ChkHighSpeedSheetNameReading
        End Get
        Set(ByVal Value As Boolean)
            mGen_ChkHighSpeedSheetNameReading = Value
        End Set
    End Property
    Public Property Gen_ChkUpdateLinks() As Boolean
        Get
            Return mGen_ChkUpdateLinks
        End Get
        Set(ByVal Value As Boolean)
            mGen_ChkUpdateLinks = Value
        End Set
    End Property
    ''' <summary>
    ''' The Integer is cast into eLinkUpdateType in the setter and back to Integer in the getter.
    ''' </summary>
    Public Property Gen_CmbReferToExternal() As Integer
        Get
            Return CInt(mGen_CmbReferToExternal)
        End Get
        Set(ByVal Value As Integer)
            mGen_CmbReferToExternal = CType(Value, eLinkUpdateType)
        End Set
    End Property
    ''' <summary>
    ''' This is a plain Integer with no enum behind it.
    ''' </summary>
    Public Property Gen_CmbReferToRemote() As Integer
        Get
            Return mGen_CmbReferToRemote
        End Get
        Set(ByVal Value As Integer)
            mGen_CmbReferToRemote = Value
        End Set
    End Property
#End Region
#Region "----------タブ（色設定）に存在するプロパティー"
    ''' <summary>
    ''' Color properties return the stored Integer directly, so a default such as mCol_CellColor1
    ''' reads back as a negative number.
    ''' </summary>
    Public Property Col_CellColor1() As Integer
        Get
            Return mCol_CellColor1
        End Get
        Set(ByVal Value As Integer)
            mCol_CellColor1 = Value
        End Set
    End Property
    Public Property Col_CellColor2() As Integer
        Get
            Return mCol_CellColor2
        End Get
        Set(ByVal Value As Integer)
            mCol_CellColor2 = Value
        End Set
    End Property
    Public Property Col_CellColor3() As Integer
        Get
            Return mCol_CellColor3
        End Get
        Set(ByVal Value As Integer)
            mCol_CellColor3 = Value
        End Set
    End Property
    Public Property Col_CellColor4() As Integer
        Get
            Return mCol_CellColor4
        End Get
        Set(ByVal Value As Integer)
            mCol_CellColor4 = Value
        End Set
    End Property
    Public Property Col_CellColor5() As Integer
        Get
            Return mCol_CellColor5
        End Get
        Set(ByVal Value As Integer)
            mCol_CellColor5 = Value
        End Set
    End Property
    ''' <summary>
    ''' Font colors follow the same pattern as cell colors; each index has its own field.
    ''' </summary>
    Public Property Col_FontColor1() As Integer
        Get
            Return mCol_FontColor1
        End Get
        Set(ByVal Value As Integer)
            mCol_FontColor1 = Value
        End Set
    End Property
    Public Property Col_FontColor2() As Integer
        Get
            Return mCol_FontColor2
        End Get
        Set(ByVal Value As Integer)
            mCol_FontColor2 = Value
        End Set
    End Property
    Public Property Col_FontColor3() As Integer
        Get
            Return mCol_FontColor3
        End Get
        Set(ByVal Value As Integer)
            mCol_FontColor3 = Value
        End Set
    End Property
    Public Property Col_FontColor4() As Integer
        Get
            Return mCol_FontColor4
        End Get
        Set(ByVal Value As Integer)
            mCol_FontColor4 = Value
        End Set
    End Property
    Public Property Col_FontColor5() As Integer
        Get
            Return mCol_FontColor5
        End Get
        Set(ByVal Value As Integer)
            mCol_FontColor5 = Value
        End Set
    End Property
#End Region
#Region "----------タブ（マクロ）に存在するプロパティー"
    ''' <summary>
    ''' The flag and the path have separate properties, so turning the flag off keeps the path
    ''' stored.
    ''' </summary>
    Public Property Mcr_chkMacroExeStart() As Boolean
        Get
            Return mMcr_chkMacroExeStart
        End Get
        Set(ByVal Value As Boolean)
            mMcr_chkMacroExeStart = Value
        End Set
    End Property
    ''' <summary>
    ''' This property reads and writes mMcr_txtMacroFileStart; the end property uses
    ''' mMcr_txtMacroFileEnd.
    ''' </summary>
    Public Property Mcr_txtMacroExeStart() As String
        Get
            Return mMcr_txtMacroFileStart
        End Get
        Set(ByVal Value As String)
            mMcr_txtMacroFileStart = Value
        End Set
    End Property
    Public Property Mcr_chkMacroExeEnd() As Boolean
        Get
            Return mMcr_chkMacroExeEnd
        End Get
        Set(ByVal Value As Boolean)
            mMcr_chkMacroExeEnd = Value
        End Set
    End Property
    ''' <summary>
    ''' The name says Exe, but it reads and writes the end macro file field, matching the start
    ''' property's pairing.
    ''' </summary>
    Public Property Mcr_txtMacroExeEnd() As String
        Get
            Return mMcr_txtMacroFileEnd
        End Get
        Set(ByVal Value As String)
            mMcr_txtMacroFileEnd = Value
        End Set
    End Property
#End Region
#End Region

End Class
End Namespace
