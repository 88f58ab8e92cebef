namespace ExcelDiff.Properties {
    using System;
    
    
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder というクラスが ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションを指定して ResGen を
    // 実行し直すか、または VS プロジェクトをビルドし直します。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        /// <summary>
        ///   このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("ExcelDiff.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
        ///   現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }

        internal static System.Drawing.Bitmap add {
            get {
                object obj = ResourceManager.GetObject("add", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap application_cascade {
            get {
                object obj = ResourceManager.GetObject("application_cascade", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap application_tile_horizontal {
            get {
                object obj = ResourceManager.GetObject("application_tile_horizontal", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap application_tile_vertical {
            get {
                object obj = ResourceManager.GetObject("application_tile_vertical", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap arrow_refresh {
            get {
                object obj = ResourceManager.GetObject("arrow_refresh", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap badge_icon_png_12521 {
            get {
                object obj = ResourceManager.GetObject("badge_icon_png_12521", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap banner {
            get {
                object obj = ResourceManager.GetObject("banner", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap BatchDiff {
            get {
                object obj = ResourceManager.GetObject("BatchDiff", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap ButtonOpen {
            get {
                object obj = ResourceManager.GetObject("ButtonOpen", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap cancel {
            get {
                object obj = ResourceManager.GetObject("cancel", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap cancel1 {
            get {
                object obj = ResourceManager.GetObject("cancel1", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static string CellPropertyCellColor {
            get {
                return ResourceManager.GetString("CellPropertyCellColor", resourceCulture);
            }
        }
        
        internal static string CellPropertyComment {
            get {
                return ResourceManager.GetString("CellPropertyComment", resourceCulture);
            }
        }
        
        internal static string CellPropertyFont {
            get {
                return ResourceManager.GetString("CellPropertyFont", resourceCulture);
            }
        }
        
        internal static string CellPropertyFontColor {
            get {
                return ResourceManager.GetString("CellPropertyFontColor", resourceCulture);
            }
        }
        
        internal static string CellPropertyFontSize {
            get {
                return ResourceManager.GetString("CellPropertyFontSize", resourceCulture);
            }
        }
        
        internal static string CellPropertyFormulas {
            get {
                return ResourceManager.GetString("CellPropertyFormulas", resourceCulture);
            }
        }
        
        internal static string CellPropertyHyperlink {
            get {
                return ResourceManager.GetString("CellPropertyHyperlink", resourceCulture);
            }
        }
        
        internal static string CellPropertyMergedCell {
            get {
                return ResourceManager.GetString("CellPropertyMergedCell", resourceCulture);
            }
        }
        
        internal static string CellPropertyNumberFormat {
            get {
                return ResourceManager.GetString("CellPropertyNumberFormat", resourceCulture);
            }
        }
        
        internal static string CellPropertyStrikethrough {
            get {
                return ResourceManager.GetString("CellPropertyStrikethrough", resourceCulture);
            }
        }

        internal static System.Drawing.Bitmap Congratulations_Final {
            get {
                object obj = ResourceManager.GetObject("Congratulations_Final", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static string const_ColorAdded {
            get {
                return ResourceManager.GetString("const_ColorAdded", resourceCulture);
            }
        }
        
        internal static string const_ColorChanged {
            get {
                return ResourceManager.GetString("const_ColorChanged", resourceCulture);
            }
        }
        
        internal static string const_ColorNonExist {
            get {
                return ResourceManager.GetString("const_ColorNonExist", resourceCulture);
            }
        }
        
        internal static string const_ColorSample {
            get {
                return ResourceManager.GetString("const_ColorSample", resourceCulture);
            }
        }

        internal static string constOptionStandard {
            get {
                return ResourceManager.GetString("constOptionStandard", resourceCulture);
            }
        }

        internal static System.Drawing.Bitmap cross {
            get {
                object obj = ResourceManager.GetObject("cross", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap delete {
            get {
                object obj = ResourceManager.GetObject("delete", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap Diff {
            get {
                object obj = ResourceManager.GetObject("Diff", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap DiffAll {
            get {
                object obj = ResourceManager.GetObject("DiffAll", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap DiffAllAll {
            get {
                object obj = ResourceManager.GetObject("DiffAllAll", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap DiffPage {
            get {
                object obj = ResourceManager.GetObject("DiffPage", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap DragDrop {
            get {
                object obj = ResourceManager.GetObject("DragDrop", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap edf16 {
            get {
                object obj = ResourceManager.GetObject("edf16", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static string err_AddressIsNotFound {
            get {
                return ResourceManager.GetString("err_AddressIsNotFound", resourceCulture);
            }
        }
        
        internal static string err_InvalidArg1 {
            get {
                return ResourceManager.GetString("err_InvalidArg1", resourceCulture);
            }
        }
        
        internal static string err_InvalidColumn {
            get {
                return ResourceManager.GetString("err_InvalidColumn", resourceCulture);
            }
        }
        
        internal static string err_MaxCountOverTitleColumn {
            get {
                return ResourceManager.GetString("err_MaxCountOverTitleColumn", resourceCulture);
            }
        }
        
        internal static string err_MaxCountOverTitleRow {
            get {
                return ResourceManager.GetString("err_MaxCountOverTitleRow", resourceCulture);
            }
        }
        
        internal static string err_OpenModel_AreaName {
            get {
                return ResourceManager.GetString("err_OpenModel_AreaName", resourceCulture);
            }
        }
        
        internal static string err_OpenModel_fileFolder {
            get {
                return ResourceManager.GetString("err_OpenModel_fileFolder", resourceCulture);
            }
        }
        
        internal static string err_OpenModel_InvalidPath {
            get {
                return ResourceManager.GetString("err_OpenModel_InvalidPath", resourceCulture);
            }
        }
        
        internal static string err_OpenModel_selectFolder {
            get {
                return ResourceManager.GetString("err_OpenModel_selectFolder", resourceCulture);
            }
        }
        
        internal static string err_OutOfRangeIgnoreRange {
            get {
                return ResourceManager.GetString("err_OutOfRangeIgnoreRange", resourceCulture);
            }
        }
        
        internal static string err_OutOfRangeTitleColumn {
            get {
                return ResourceManager.GetString("err_OutOfRangeTitleColumn", resourceCulture);
            }
        }
        
        internal static string err_OutOfRangeTitleRow {
            get {
                return ResourceManager.GetString("err_OutOfRangeTitleRow", resourceCulture);
            }
        }
        
        internal static string ERR_plural_range {
            get {
                return ResourceManager.GetString("ERR_plural_range", resourceCulture);
            }
        }
        
        internal static string err_selectArea {
            get {
                return ResourceManager.GetString("err_selectArea", resourceCulture);
            }
        }
        
        internal static string ERR_sheetDiffer {
            get {
                return ResourceManager.GetString("ERR_sheetDiffer", resourceCulture);
            }
        }
        
        internal static string ERR_tooBig {
            get {
                return ResourceManager.GetString("ERR_tooBig", resourceCulture);
            }
        }
        
        internal static string err_ValueIsEmpty {
            get {
                return ResourceManager.GetString("err_ValueIsEmpty", resourceCulture);
            }
        }
        
        internal static string err_ValueIsNotFound {
            get {
                return ResourceManager.GetString("err_ValueIsNotFound", resourceCulture);
            }
        }
        
        internal static string errAllSheetNothing {
            get {
                return ResourceManager.GetString("errAllSheetNothing", resourceCulture);
            }
        }
        
        internal static string errDifferentSetArg1 {
            get {
                return ResourceManager.GetString("errDifferentSetArg1", resourceCulture);
            }
        }
        
        internal static string errEmptyArg1 {
            get {
                return ResourceManager.GetString("errEmptyArg1", resourceCulture);
            }
        }
        
        internal static string errFileCountDiff {
            get {
                return ResourceManager.GetString("errFileCountDiff", resourceCulture);
            }
        }
        
        internal static string errNotAddressArg2 {
            get {
                return ResourceManager.GetString("errNotAddressArg2", resourceCulture);
            }
        }
        
        internal static string errNotFoundArg2 {
            get {
                return ResourceManager.GetString("errNotFoundArg2", resourceCulture);
            }
        }
        
        internal static string errOutOfDiffRangeArg2 {
            get {
                return ResourceManager.GetString("errOutOfDiffRangeArg2", resourceCulture);
            }
        }

        internal static System.Drawing.Bitmap Excel {
            get {
                object obj = ResourceManager.GetObject("Excel", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Icon ExcelDiff {
            get {
                object obj = ResourceManager.GetObject("ExcelDiff", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ExcelDiff256 {
            get {
                object obj = ResourceManager.GetObject("ExcelDiff256", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap ExcelDiff48 {
            get {
                object obj = ResourceManager.GetObject("ExcelDiff48", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap ExcelDiffTool {
            get {
                object obj = ResourceManager.GetObject("ExcelDiffTool", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap export {
            get {
                object obj = ResourceManager.GetObject("export", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static string exValidateException {
            get {
                return ResourceManager.GetString("exValidateException", resourceCulture);
            }
        }

        internal static System.Drawing.Bitmap file1View {
            get {
                object obj = ResourceManager.GetObject("file1View", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap file2View {
            get {
                object obj = ResourceManager.GetObject("file2View", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static System.Drawing.Bitmap fileBothView {
            get {
                object obj = ResourceManager.GetObject("fileBothView", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static string FilterAllFiles {
            get {
                return ResourceManager.GetString("FilterAllFiles", resourceCulture);
            }
        }
        
        internal static string FilterEDF {
            get {
                return ResourceManager.GetString("FilterEDF", resourceCulture);
            }
        }
        
        internal static string FilterExcelCsv {
            get {
                return ResourceManager.GetString("FilterExcelCsv", resourceCulture);
            }
        }
        
        internal static string FilterXml {
            get {
                return ResourceManager.GetString("FilterXml", resourceCulture);
            }
        }

        internal static System.Drawing.Bitmap flag_japan {
            get {
                object obj = ResourceManager.GetObject("flag_japan", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap flag_usa {
            get {
                object obj = ResourceManager.GetObject("flag_usa", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap import {
            get {
                object obj = ResourceManager.GetObject("import", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static byte[] InitData {
            get {
                object obj = ResourceManager.GetObject("InitData", resourceCulture);
                return ((byte[])(obj));
            }
        }
        
        internal static byte[] InitData_xls {
            get {
                object obj = ResourceManager.GetObject("InitData_xls", resourceCulture);
                return ((byte[])(obj));
            }
        }

        internal static System.Drawing.Bitmap installer {
            get {
                object obj = ResourceManager.GetObject("installer", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap Mode2 {
            get {
                object obj = ResourceManager.GetObject("Mode2", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap Mode3 {
            get {
                object obj = ResourceManager.GetObject("Mode3", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static string msg_AllDelSheet {
            get {
                return ResourceManager.GetString("msg_AllDelSheet", resourceCulture);
            }
        }
        
        internal static string msg_CanNotDelete {
            get {
                return ResourceManager.GetString("msg_CanNotDelete", resourceCulture);
            }
        }
        
        internal static string msg_FailedReadFileArg1 {
            get {
                return ResourceManager.GetString("msg_FailedReadFileArg1", resourceCulture);
            }
        }
        
        internal static string msg_InputOptionName {
            get {
                return ResourceManager.GetString("msg_InputOptionName", resourceCulture);
            }
        }
        
        internal static string msg_InputPageName {
            get {
                return ResourceManager.GetString("msg_InputPageName", resourceCulture);
            }
        }
        
        internal static string msg_invalidCharacter {
            get {
                return ResourceManager.GetString("msg_invalidCharacter", resourceCulture);
            }
        }
        
        internal static string msg_InvalidFIleName {
            get {
                return ResourceManager.GetString("msg_InvalidFIleName", resourceCulture);
            }
        }
        
        internal static string msg_lenOver {
            get {
                return ResourceManager.GetString("msg_lenOver", resourceCulture);
            }
        }
        
        internal static string msg_LicV4toV5 {
            get {
                return ResourceManager.GetString("msg_LicV4toV5", resourceCulture);
            }
        }
        
        internal static string msg_NotFoundDiff {
            get {
                return ResourceManager.GetString("msg_NotFoundDiff", resourceCulture);
            }
        }
        
        internal static string msg_reservedName {
            get {
                return ResourceManager.GetString("msg_reservedName", resourceCulture);
            }
        }
        
        internal static string msg_SameName {
            get {
                return ResourceManager.GetString("msg_SameName", resourceCulture);
            }
        }
        
        internal static string msg_sameName1 {
            get {
                return ResourceManager.GetString("msg_sameName1", resourceCulture);
            }
        }
        
        internal static string msg_SelectArg1 {
            get {
                return ResourceManager.GetString("msg_SelectArg1", resourceCulture);
            }
        }
        
        internal static string msg_SelectFolderForMacro {
            get {
                return ResourceManager.GetString("msg_SelectFolderForMacro", resourceCulture);
            }
        }
        
        internal static string msg_SelectIgnoreRange {
            get {
                return ResourceManager.GetString("msg_SelectIgnoreRange", resourceCulture);
            }
        }
        
        internal static string msg_SelectRangeAddress {
            get {
                return ResourceManager.GetString("msg_SelectRangeAddress", resourceCulture);
            }
        }
        
        internal static string msg_SelectRangeValueEnd {
            get {
                return ResourceManager.GetString("msg_SelectRangeValueEnd", resourceCulture);
            }
        }
        
        internal static string msg_SelectRangeValueStart {
            get {
                return ResourceManager.GetString("msg_SelectRangeValueStart", resourceCulture);
            }
        }
        
        internal static string msg_SelectTitleColumn {
            get {
                return ResourceManager.GetString("msg_SelectTitleColumn", resourceCulture);
            }
        }
        
        internal static string msg_SelectTitleRow {
            get {
                return ResourceManager.GetString("msg_SelectTitleRow", resourceCulture);
            }
        }
        
        internal static string msg_SystemBroken {
            get {
                return ResourceManager.GetString("msg_SystemBroken", resourceCulture);
            }
        }
        
        internal static string msg_TrialExpired {
            get {
                return ResourceManager.GetString("msg_TrialExpired", resourceCulture);
            }
        }
        
        internal static string msg_UnsupportExt {
            get {
                return ResourceManager.GetString("msg_UnsupportExt", resourceCulture);
            }
        }
        
        internal static string msg_UpdateCheck {
            get {
                return ResourceManager.GetString("msg_UpdateCheck", resourceCulture);
            }
        }
        
        internal static string msg_UpdateCheckLatest {
            get {
                return ResourceManager.GetString("msg_UpdateCheckLatest", resourceCulture);
            }
        }
        
        internal static string msgCancel {
            get {
                return ResourceManager.GetString("msgCancel", resourceCulture);
            }
        }
        
        internal static string msgCancelInstall {
            get {
                return ResourceManager.GetString("msgCancelInstall", resourceCulture);
            }
        }
        
        internal static string msgChangeLanguage {
            get {
                return ResourceManager.GetString("msgChangeLanguage", resourceCulture);
            }
        }
        
        internal static string msgDiffComparingArg1 {
            get {
                return ResourceManager.GetString("msgDiffComparingArg1", resourceCulture);
            }
        }
        
        internal static string msgDiffExecuting {
            get {
                return ResourceManager.GetString("msgDiffExecuting", resourceCulture);
            }
        }
        
        internal static string msgDiffSaving {
            get {
                return ResourceManager.GetString("msgDiffSaving", resourceCulture);
            }
        }
        
        internal static string msgDiffValidiateArg1 {
            get {
                return ResourceManager.GetString("msgDiffValidiateArg1", resourceCulture);
            }
        }
        
        internal static string msgDiffWritingArg1 {
            get {
                return ResourceManager.GetString("msgDiffWritingArg1", resourceCulture);
            }
        }
        
        internal static string msgInvalidKeys {
            get {
                return ResourceManager.GetString("msgInvalidKeys", resourceCulture);
            }
        }
        
        internal static string msgInvalidPid {
            get {
                return ResourceManager.GetString("msgInvalidPid", resourceCulture);
            }
        }
        
        internal static string msgLicenseAlreadyUsed {
            get {
                return ResourceManager.GetString("msgLicenseAlreadyUsed", resourceCulture);
            }
        }
        
        internal static string msgProcessExecuting {
            get {
                return ResourceManager.GetString("msgProcessExecuting", resourceCulture);
            }
        }
        
        internal static string msgReadFile {
            get {
                return ResourceManager.GetString("msgReadFile", resourceCulture);
            }
        }
        
        internal static string msgReadPage {
            get {
                return ResourceManager.GetString("msgReadPage", resourceCulture);
            }
        }
        
        internal static string noSupportExcel {
            get {
                return ResourceManager.GetString("noSupportExcel", resourceCulture);
            }
        }

        internal static System.Drawing.Bitmap nothing1 {
            get {
                object obj = ResourceManager.GetObject("nothing1", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap openEdf {
            get {
                object obj = ResourceManager.GetObject("openEdf", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap openFile {
            get {
                object obj = ResourceManager.GetObject("openFile", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap openFile1 {
            get {
                object obj = ResourceManager.GetObject("openFile1", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap openResultFile {
            get {
                object obj = ResourceManager.GetObject("openResultFile", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap optDiff {
            get {
                object obj = ResourceManager.GetObject("optDiff", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap page_copy {
            get {
                object obj = ResourceManager.GetObject("page_copy", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static string propAreaName {
            get {
                return ResourceManager.GetString("propAreaName", resourceCulture);
            }
        }
        
        internal static string propCheckTitleColumn {
            get {
                return ResourceManager.GetString("propCheckTitleColumn", resourceCulture);
            }
        }
        
        internal static string propCheckTitleRow {
            get {
                return ResourceManager.GetString("propCheckTitleRow", resourceCulture);
            }
        }
        
        internal static string propFileName {
            get {
                return ResourceManager.GetString("propFileName", resourceCulture);
            }
        }
        
        internal static string propIgnoreRange {
            get {
                return ResourceManager.GetString("propIgnoreRange", resourceCulture);
            }
        }
        
        internal static string propRangeEnd {
            get {
                return ResourceManager.GetString("propRangeEnd", resourceCulture);
            }
        }
        
        internal static string propRangeStart {
            get {
                return ResourceManager.GetString("propRangeStart", resourceCulture);
            }
        }
        
        internal static string propTitleColumn {
            get {
                return ResourceManager.GetString("propTitleColumn", resourceCulture);
            }
        }
        
        internal static string propTitleRow {
            get {
                return ResourceManager.GetString("propTitleRow", resourceCulture);
            }
        }

        internal static System.Drawing.Bitmap reverse {
            get {
                object obj = ResourceManager.GetObject("reverse", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static string SheetNameColorSetting2 {
            get {
                return ResourceManager.GetString("SheetNameColorSetting2", resourceCulture);
            }
        }
        
        internal static string SheetNameColorSetting3 {
            get {
                return ResourceManager.GetString("SheetNameColorSetting3", resourceCulture);
            }
        }
        
        internal static string SheetNameTemplate2 {
            get {
                return ResourceManager.GetString("SheetNameTemplate2", resourceCulture);
            }
        }
        
        internal static string SheetNameTemplate3 {
            get {
                return ResourceManager.GetString("SheetNameTemplate3", resourceCulture);
            }
        }

        internal static System.Drawing.Bitmap sort_ascending {
            get {
                object obj = ResourceManager.GetObject("sort_ascending", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap sort_date {
            get {
                object obj = ResourceManager.GetObject("sort_date", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap sort_descending {
            get {
                object obj = ResourceManager.GetObject("sort_descending", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap ssl_certificates {
            get {
                object obj = ResourceManager.GetObject("ssl_certificates", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static string String {
            get {
                return ResourceManager.GetString("String", resourceCulture);
            }
        }

        internal static System.Drawing.Bitmap System_Windows_icon {
            get {
                object obj = ResourceManager.GetObject("System_Windows_icon", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap tab_add {
            get {
                object obj = ResourceManager.GetObject("tab_add", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap tab_copy {
            get {
                object obj = ResourceManager.GetObject("tab_copy", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap tab_delete {
            get {
                object obj = ResourceManager.GetObject("tab_delete", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap tab_edit {
            get {
                object obj = ResourceManager.GetObject("tab_edit", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap textfield_rename {
            get {
                object obj = ResourceManager.GetObject("textfield_rename", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        
        internal static string title_executing {
            get {
                return ResourceManager.GetString("title_executing", resourceCulture);
            }
        }
        
        internal static string title_new {
            get {
                return ResourceManager.GetString("title_new", resourceCulture);
            }
        }
        
        internal static string title_updated {
            get {
                return ResourceManager.GetString("title_updated", resourceCulture);
            }
        }
        
        internal static string url_Homepage {
            get {
                return ResourceManager.GetString("url_Homepage", resourceCulture);
            }
        }
        
        internal static string url_Homepage_ExcelDiffTool {
            get {
                return ResourceManager.GetString("url_Homepage_ExcelDiffTool", resourceCulture);
            }
        }
        
        internal static string url_OnlineHelp {
            get {
                return ResourceManager.GetString("url_OnlineHelp", resourceCulture);
            }
        }
        
        internal static string url_Purchase {
            get {
                return ResourceManager.GetString("url_Purchase", resourceCulture);
            }
        }

        internal static System.Drawing.Bitmap VBA {
            get {
                object obj = ResourceManager.GetObject("VBA", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }

        internal static System.Drawing.Bitmap world {
            get {
                object obj = ResourceManager.GetObject("world", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
    }
}
