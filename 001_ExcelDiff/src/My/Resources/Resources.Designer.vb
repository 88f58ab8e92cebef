Namespace My.Resources
    
    '''<summary>
    '''  Clase de recurso fuertemente tipado, para buscar cadenas traducidas, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Devuelve la instancia de ResourceManager almacenada en caché utilizada por esta clase.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ExcelDiff.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Invalida la propiedad CurrentUICulture del subproceso actual para todas las
        '''  búsquedas de recursos mediante esta clase de recurso fuertemente tipado.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property areaCell() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("areaCell", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property areaSheet() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("areaSheet", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CmntSheetNoExistFile1() As String
            Get
                Return ResourceManager.GetString("CmntSheetNoExistFile1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CmntSheetNoExistFile2() As String
            Get
                Return ResourceManager.GetString("CmntSheetNoExistFile2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property commandLineHelp() As String
            Get
                Return ResourceManager.GetString("commandLineHelp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_AddedCellOfFile1() As String
            Get
                Return ResourceManager.GetString("const_AddedCellOfFile1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_AddedCellOfFile2() As String
            Get
                Return ResourceManager.GetString("const_AddedCellOfFile2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_Address() As String
            Get
                Return ResourceManager.GetString("const_Address", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_Begining() As String
            Get
                Return ResourceManager.GetString("const_Begining", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_ChangedCellOfFile1() As String
            Get
                Return ResourceManager.GetString("const_ChangedCellOfFile1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_ChangedCellOfFile2() As String
            Get
                Return ResourceManager.GetString("const_ChangedCellOfFile2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_CheckContent() As String
            Get
                Return ResourceManager.GetString("const_CheckContent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_Column() As String
            Get
                Return ResourceManager.GetString("const_Column", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_Columns() As String
            Get
                Return ResourceManager.GetString("const_Columns", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_Copy() As String
            Get
                Return ResourceManager.GetString("const_Copy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_End() As String
            Get
                Return ResourceManager.GetString("const_End", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_File1Only() As String
            Get
                Return ResourceManager.GetString("const_File1Only", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_File2Only() As String
            Get
                Return ResourceManager.GetString("const_File2Only", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_FileDifferent() As String
            Get
                Return ResourceManager.GetString("const_FileDifferent", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_FileName() As String
            Get
                Return ResourceManager.GetString("const_FileName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_FileSame() As String
            Get
                Return ResourceManager.GetString("const_FileSame", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_NonexistentCell() As String
            Get
                Return ResourceManager.GetString("const_NonexistentCell", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_Path() As String
            Get
                Return ResourceManager.GetString("const_Path", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_Row() As String
            Get
                Return ResourceManager.GetString("const_Row", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_Rows() As String
            Get
                Return ResourceManager.GetString("const_Rows", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_Sample() As String
            Get
                Return ResourceManager.GetString("const_Sample", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_SheetName() As String
            Get
                Return ResourceManager.GetString("const_SheetName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property const_Value() As String
            Get
                Return ResourceManager.GetString("const_Value", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Icon similar a (Icono).
        '''</summary>
        Friend ReadOnly Property edf() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("edf", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_beforeVerFile() As String
            Get
                Return ResourceManager.GetString("ERR_beforeVerFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_cellNameIsEmpty() As String
            Get
                Return ResourceManager.GetString("ERR_cellNameIsEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_cellNameNotExist() As String
            Get
                Return ResourceManager.GetString("ERR_cellNameNotExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_diffAbort() As String
            Get
                Return ResourceManager.GetString("ERR_diffAbort", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_diffTarget() As String
            Get
                Return ResourceManager.GetString("ERR_diffTarget", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_diffTarget1() As String
            Get
                Return ResourceManager.GetString("ERR_diffTarget1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_excelDiff() As String
            Get
                Return ResourceManager.GetString("ERR_excelDiff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_fileNameIsEmpty() As String
            Get
                Return ResourceManager.GetString("ERR_fileNameIsEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_fileNotExist() As String
            Get
                Return ResourceManager.GetString("ERR_fileNotExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_fileOrFolderNotExist() As String
            Get
                Return ResourceManager.GetString("ERR_fileOrFolderNotExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_fileOrFolderNotExist1() As String
            Get
                Return ResourceManager.GetString("ERR_fileOrFolderNotExist1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_noRangeException() As String
            Get
                Return ResourceManager.GetString("ERR_noRangeException", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_plural_range() As String
            Get
                Return ResourceManager.GetString("ERR_plural_range", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_pulural_title() As String
            Get
                Return ResourceManager.GetString("ERR_pulural_title", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_rangeIsEmpty() As String
            Get
                Return ResourceManager.GetString("ERR_rangeIsEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_rangeIsNotExist() As String
            Get
                Return ResourceManager.GetString("ERR_rangeIsNotExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_rangeIsNotExist1() As String
            Get
                Return ResourceManager.GetString("ERR_rangeIsNotExist1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_selectRangeIllegal() As String
            Get
                Return ResourceManager.GetString("ERR_selectRangeIllegal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_sheetDiffer() As String
            Get
                Return ResourceManager.GetString("ERR_sheetDiffer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_sheetIsEmpty() As String
            Get
                Return ResourceManager.GetString("ERR_sheetIsEmpty", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_sheetIsNotExist() As String
            Get
                Return ResourceManager.GetString("ERR_sheetIsNotExist", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_StartExcel() As String
            Get
                Return ResourceManager.GetString("ERR_StartExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_title_RageOut() As String
            Get
                Return ResourceManager.GetString("ERR_title_RageOut", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_titleIllegal() As String
            Get
                Return ResourceManager.GetString("ERR_titleIllegal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERR_tooBig() As String
            Get
                Return ResourceManager.GetString("ERR_tooBig", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ERRPRO_diffTitleCol() As String
            Get
                Return ResourceManager.GetString("ERRPRO_diffTitleCol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRPRO_diffTitleColDetail() As String
            Get
                Return ResourceManager.GetString("ERRPRO_diffTitleColDetail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRPRO_diffTitleRow() As String
            Get
                Return ResourceManager.GetString("ERRPRO_diffTitleRow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRPRO_diffTitleRowDetail() As String
            Get
                Return ResourceManager.GetString("ERRPRO_diffTitleRowDetail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRPRO_specArg() As String
            Get
                Return ResourceManager.GetString("ERRPRO_specArg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRPRO_specArgEnd() As String
            Get
                Return ResourceManager.GetString("ERRPRO_specArgEnd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRPRO_specArgStart() As String
            Get
                Return ResourceManager.GetString("ERRPRO_specArgStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRPRO_specFileName() As String
            Get
                Return ResourceManager.GetString("ERRPRO_specFileName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRPRO_specTitleCol() As String
            Get
                Return ResourceManager.GetString("ERRPRO_specTitleCol", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRPRO_specTitleRow() As String
            Get
                Return ResourceManager.GetString("ERRPRO_specTitleRow", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ExcelDiff16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExcelDiff16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ExcelDiff256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExcelDiff256", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ExcelDiff32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExcelDiff32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ExcelDiff48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExcelDiff48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property file_OptionStandard() As String
            Get
                Return ResourceManager.GetString("file_OptionStandard", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property File1Info() As String
            Get
                Return ResourceManager.GetString("File1Info", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property File2Info() As String
            Get
                Return ResourceManager.GetString("File2Info", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FilterAllFiles() As String
            Get
                Return ResourceManager.GetString("FilterAllFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FilterEDF() As String
            Get
                Return ResourceManager.GetString("FilterEDF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FilterExcel() As String
            Get
                Return ResourceManager.GetString("FilterExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FilterExcelCsv() As String
            Get
                Return ResourceManager.GetString("FilterExcelCsv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FilterOption() As String
            Get
                Return ResourceManager.GetString("FilterOption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Icon similar a (Icono).
        '''</summary>
        Friend ReadOnly Property FolderDiff() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("FolderDiff", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property helpFileName() As String
            Get
                Return ResourceManager.GetString("helpFileName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Byte[].
        '''</summary>
        Friend ReadOnly Property InitData() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("InitData", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend ReadOnly Property msg_AllDelSheet() As String
            Get
                Return ResourceManager.GetString("msg_AllDelSheet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_AlreadyOpen() As String
            Get
                Return ResourceManager.GetString("msg_AlreadyOpen", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_BatchDiffExecute() As String
            Get
                Return ResourceManager.GetString("msg_BatchDiffExecute", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_CanNotDelete() As String
            Get
                Return ResourceManager.GetString("msg_CanNotDelete", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_CanNotUpdate() As String
            Get
                Return ResourceManager.GetString("msg_CanNotUpdate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_ConfirmDelete() As String
            Get
                Return ResourceManager.GetString("msg_ConfirmDelete", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_DiffFileCount() As String
            Get
                Return ResourceManager.GetString("msg_DiffFileCount", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_ExcelVerIsOld() As String
            Get
                Return ResourceManager.GetString("msg_ExcelVerIsOld", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_ExecMacroSameFile() As String
            Get
                Return ResourceManager.GetString("msg_ExecMacroSameFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_FailReadFile() As String
            Get
                Return ResourceManager.GetString("msg_FailReadFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_InputPageName() As String
            Get
                Return ResourceManager.GetString("msg_InputPageName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_invalidCharacter() As String
            Get
                Return ResourceManager.GetString("msg_invalidCharacter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_LatestVersionUsed() As String
            Get
                Return ResourceManager.GetString("msg_LatestVersionUsed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_lenOver() As String
            Get
                Return ResourceManager.GetString("msg_lenOver", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_LicenseDeleted() As String
            Get
                Return ResourceManager.GetString("msg_LicenseDeleted", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_LicenseDeleteQuestion() As String
            Get
                Return ResourceManager.GetString("msg_LicenseDeleteQuestion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_LicenseInvalid() As String
            Get
                Return ResourceManager.GetString("msg_LicenseInvalid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_LicenseV2() As String
            Get
                Return ResourceManager.GetString("msg_LicenseV2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_LisenceSuccess() As String
            Get
                Return ResourceManager.GetString("msg_LisenceSuccess", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_NoCellName() As String
            Get
                Return ResourceManager.GetString("msg_NoCellName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_NotExistOptionItem() As String
            Get
                Return ResourceManager.GetString("msg_NotExistOptionItem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_NotFoundDiff() As String
            Get
                Return ResourceManager.GetString("msg_NotFoundDiff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_NotFoundFollowingFiles() As String
            Get
                Return ResourceManager.GetString("msg_NotFoundFollowingFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_OpeningFile() As String
            Get
                Return ResourceManager.GetString("msg_OpeningFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_ProperyChecked() As String
            Get
                Return ResourceManager.GetString("msg_ProperyChecked", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_reservedName() As String
            Get
                Return ResourceManager.GetString("msg_reservedName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_sameName() As String
            Get
                Return ResourceManager.GetString("msg_sameName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_saveChanges() As String
            Get
                Return ResourceManager.GetString("msg_saveChanges", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_selectArg() As String
            Get
                Return ResourceManager.GetString("msg_selectArg", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_SelectComparisonEndValue() As String
            Get
                Return ResourceManager.GetString("msg_SelectComparisonEndValue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_SelectComparisonRange() As String
            Get
                Return ResourceManager.GetString("msg_SelectComparisonRange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_SelectComparisonStartValue() As String
            Get
                Return ResourceManager.GetString("msg_SelectComparisonStartValue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_selectExcelFile() As String
            Get
                Return ResourceManager.GetString("msg_selectExcelFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_selectExportFolder() As String
            Get
                Return ResourceManager.GetString("msg_selectExportFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_SelectFolder() As String
            Get
                Return ResourceManager.GetString("msg_SelectFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_SelectOptionName() As String
            Get
                Return ResourceManager.GetString("msg_SelectOptionName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_SelectTitle() As String
            Get
                Return ResourceManager.GetString("msg_SelectTitle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_TrialExpired() As String
            Get
                Return ResourceManager.GetString("msg_TrialExpired", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_UpdateCheck() As String
            Get
                Return ResourceManager.GetString("msg_UpdateCheck", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_UpdateCheckLatest() As String
            Get
                Return ResourceManager.GetString("msg_UpdateCheckLatest", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_UpdateV3Project() As String
            Get
                Return ResourceManager.GetString("msg_UpdateV3Project", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msg_usersuport() As String
            Get
                Return ResourceManager.GetString("msg_usersuport", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msgChangeLanguage() As String
            Get
                Return ResourceManager.GetString("msgChangeLanguage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property noSupportExcel() As String
            Get
                Return ResourceManager.GetString("noSupportExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property noSupportOS() As String
            Get
                Return ResourceManager.GetString("noSupportOS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rangeAddress() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rangeAddress", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rangeValue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rangeValue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property result_BookName() As String
            Get
                Return ResourceManager.GetString("result_BookName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_CellColor() As String
            Get
                Return ResourceManager.GetString("result_CellColor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_Comment() As String
            Get
                Return ResourceManager.GetString("result_Comment", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_ExcelDiffComparison() As String
            Get
                Return ResourceManager.GetString("result_ExcelDiffComparison", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_ExcelDiffInfo() As String
            Get
                Return ResourceManager.GetString("result_ExcelDiffInfo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_File() As String
            Get
                Return ResourceManager.GetString("result_File", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_FileName() As String
            Get
                Return ResourceManager.GetString("result_FileName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_Font() As String
            Get
                Return ResourceManager.GetString("result_Font", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_FontColor() As String
            Get
                Return ResourceManager.GetString("result_FontColor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_FontSize() As String
            Get
                Return ResourceManager.GetString("result_FontSize", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_Formulas() As String
            Get
                Return ResourceManager.GetString("result_Formulas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_Hyperlink() As String
            Get
                Return ResourceManager.GetString("result_Hyperlink", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_MsgNotFindSheet() As String
            Get
                Return ResourceManager.GetString("result_MsgNotFindSheet", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_NoExistFile1() As String
            Get
                Return ResourceManager.GetString("result_NoExistFile1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_NoExistFile2() As String
            Get
                Return ResourceManager.GetString("result_NoExistFile2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_NoSpec() As String
            Get
                Return ResourceManager.GetString("result_NoSpec", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_SheetComp() As String
            Get
                Return ResourceManager.GetString("result_SheetComp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_SheetName() As String
            Get
                Return ResourceManager.GetString("result_SheetName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_Strikethrough() As String
            Get
                Return ResourceManager.GetString("result_Strikethrough", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_TitleCol() As String
            Get
                Return ResourceManager.GetString("result_TitleCol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property result_TitleRow() As String
            Get
                Return ResourceManager.GetString("result_TitleRow", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Icon similar a (Icono).
        '''</summary>
        Friend ReadOnly Property Setting() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Setting", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property title_New() As String
            Get
                Return ResourceManager.GetString("title_New", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property title_Update() As String
            Get
                Return ResourceManager.GetString("title_Update", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property url_Homepage() As String
            Get
                Return ResourceManager.GetString("url_Homepage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property url_Purchase() As String
            Get
                Return ResourceManager.GetString("url_Purchase", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
