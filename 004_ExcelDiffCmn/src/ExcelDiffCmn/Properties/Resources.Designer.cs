namespace ExcelDiffCmn.Properties {
    using System;
    
    
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    // Written in the form that StronglyTypedResourceBuilder gives for a public class; keep it in
    // step with Resources.resx by hand.
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        /// <summary>
        ///   Returns the cached ResourceManager instance used by this class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("ExcelDiffCmn.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   Overrides the current thread's CurrentUICulture property for all
        ///   resource lookups using this strongly typed resource class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Cell name.
        /// </summary>
        public static string enumAreaTypeCellName {
            get {
                return ResourceManager.GetString("enumAreaTypeCellName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Sheet name.
        /// </summary>
        public static string enumAreaTypeSheetName {
            get {
                return ResourceManager.GetString("enumAreaTypeSheetName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Leave blank.
        /// </summary>
        public static string enumBlankTitleCellModeBlank {
            get {
                return ResourceManager.GetString("enumBlankTitleCellModeBlank", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Fill from lower right.
        /// </summary>
        public static string enumBlankTitleCellModeDownRight {
            get {
                return ResourceManager.GetString("enumBlankTitleCellModeDownRight", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Fill from upper left.
        /// </summary>
        public static string enumBlankTitleCellModeUpLeft {
            get {
                return ResourceManager.GetString("enumBlankTitleCellModeUpLeft", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to File 1 only.
        /// </summary>
        public static string enumFileDiffTypeFile1Only {
            get {
                return ResourceManager.GetString("enumFileDiffTypeFile1Only", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to File 2 only.
        /// </summary>
        public static string enumFileDiffTypeFile2Only {
            get {
                return ResourceManager.GetString("enumFileDiffTypeFile2Only", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Different.
        /// </summary>
        public static string enumFileDiffTypeFileDiff {
            get {
                return ResourceManager.GetString("enumFileDiffTypeFileDiff", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Same.
        /// </summary>
        public static string enumFileDiffTypeFileSame {
            get {
                return ResourceManager.GetString("enumFileDiffTypeFileSame", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to A permanent licence for a company..
        /// </summary>
        public static string enumLicTypesPermanentCorporatin {
            get {
                return ResourceManager.GetString("enumLicTypesPermanentCorporatin", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to A permanent licence for a whole enterprise..
        /// </summary>
        public static string enumLicTypesPermanentEnterprise {
            get {
                return ResourceManager.GetString("enumLicTypesPermanentEnterprise", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to A permanent licence for one person..
        /// </summary>
        public static string enumLicTypesPermanentPersonal {
            get {
                return ResourceManager.GetString("enumLicTypesPermanentPersonal", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to A permanent licence for one site..
        /// </summary>
        public static string enumLicTypesPermanentSite {
            get {
                return ResourceManager.GetString("enumLicTypesPermanentSite", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Do not update links.
        /// </summary>
        public static string enumLinkUpdateTypeNoUpdate {
            get {
                return ResourceManager.GetString("enumLinkUpdateTypeNoUpdate", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Update links.
        /// </summary>
        public static string enumLinkUpdateTypeUpdate {
            get {
                return ResourceManager.GetString("enumLinkUpdateTypeUpdate", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Specified range.
        /// </summary>
        public static string enumRangeTypeAddress {
            get {
                return ResourceManager.GetString("enumRangeTypeAddress", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Whole sheet.
        /// </summary>
        public static string enumRangeTypeAll {
            get {
                return ResourceManager.GetString("enumRangeTypeAll", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Print area.
        /// </summary>
        public static string enumRangeTypePrint {
            get {
                return ResourceManager.GetString("enumRangeTypePrint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Range with values.
        /// </summary>
        public static string enumRangeTypeValue {
            get {
                return ResourceManager.GetString("enumRangeTypeValue", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Compared file name.
        /// </summary>
        public static string enumResultFileNameDepend {
            get {
                return ResourceManager.GetString("enumResultFileNameDepend", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Compared file name + result.
        /// </summary>
        public static string enumResultFileNameDependResult {
            get {
                return ResourceManager.GetString("enumResultFileNameDependResult", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Project file name.
        /// </summary>
        public static string enumResultFileNameFixed {
            get {
                return ResourceManager.GetString("enumResultFileNameFixed", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Project file name + result.
        /// </summary>
        public static string enumResultFileNameFixedResult {
            get {
                return ResourceManager.GetString("enumResultFileNameFixedResult", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Automatic.
        /// </summary>
        public static string enumResultFormatAuto {
            get {
                return ResourceManager.GetString("enumResultFormatAuto", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Excel workbook (*.xls).
        /// </summary>
        public static string enumResultFormatXls {
            get {
                return ResourceManager.GetString("enumResultFormatXls", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Excel macro-enabled workbook (*.xlsm).
        /// </summary>
        public static string enumResultFormatXlsm {
            get {
                return ResourceManager.GetString("enumResultFormatXlsm", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Automatic.
        /// </summary>
        public static string enumResultSheetLangAuto {
            get {
                return ResourceManager.GetString("enumResultSheetLangAuto", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to English.
        /// </summary>
        public static string enumResultSheetLangEng {
            get {
                return ResourceManager.GetString("enumResultSheetLangEng", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Japanese.
        /// </summary>
        public static string enumResultSheetLangJap {
            get {
                return ResourceManager.GetString("enumResultSheetLangJap", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Write sheets without differences too.
        /// </summary>
        public static string enumSameSheetAllWrite {
            get {
                return ResourceManager.GetString("enumSameSheetAllWrite", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Do not write sheets without differences.
        /// </summary>
        public static string enumSameSheetNoDiffWrite {
            get {
                return ResourceManager.GetString("enumSameSheetNoDiffWrite", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Do not write when one side lacks the sheet.
        /// </summary>
        public static string enumSameSheetNotSheet {
            get {
                return ResourceManager.GetString("enumSameSheetNotSheet", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to By sheet order.
        /// </summary>
        public static string enumSheetDetectWayIndex {
            get {
                return ResourceManager.GetString("enumSheetDetectWayIndex", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to By sheet name.
        /// </summary>
        public static string enumSheetDetectWayName {
            get {
                return ResourceManager.GetString("enumSheetDetectWayName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Permanent licence (corporate).
        /// </summary>
        public static string PermanentCorporatin {
            get {
                return ResourceManager.GetString("PermanentCorporatin", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Permanent licence (enterprise).
        /// </summary>
        public static string PermanentEnterprise {
            get {
                return ResourceManager.GetString("PermanentEnterprise", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Permanent licence (personal).
        /// </summary>
        public static string PermanentPersonal {
            get {
                return ResourceManager.GetString("PermanentPersonal", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Permanent licence (site).
        /// </summary>
        public static string PermanentSite {
            get {
                return ResourceManager.GetString("PermanentSite", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Comparison result.
        /// </summary>
        public static string result_ExcelDiffComparison {
            get {
                return ResourceManager.GetString("result_ExcelDiffComparison", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Comparison information.
        /// </summary>
        public static string result_ExcelDiffInfo {
            get {
                return ResourceManager.GetString("result_ExcelDiffInfo", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to File {0}.
        /// </summary>
        public static string result_File {
            get {
                return ResourceManager.GetString("result_File", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Ignored range.
        /// </summary>
        public static string result_IgnoreRange {
            get {
                return ResourceManager.GetString("result_IgnoreRange", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to (not specified).
        /// </summary>
        public static string result_NoSpec {
            get {
                return ResourceManager.GetString("result_NoSpec", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Title column.
        /// </summary>
        public static string result_TitleColumn {
            get {
                return ResourceManager.GetString("result_TitleColumn", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Title row.
        /// </summary>
        public static string result_TitleRow {
            get {
                return ResourceManager.GetString("result_TitleRow", resourceCulture);
            }
        }
    }
}
