using System;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// Excelプロダクトのタイプ
    /// </summary>
    [Flags]
    public enum ProductTypes
    {
        /// <summary>
        /// ExcelDiff Ver5（無印）
        /// </summary>
        /// <remarks>単独機能</remarks>
        ExcelDiff_V5 = 0,

        /// <summary>
        /// ExcelDiffMerge
        /// </summary>
        /// <remarks>ExcelDiff Ver5組み込みと組合機能</remarks>
        ExcelDiffMerge = 1,

        /// <summary>
        /// 不明（どの製品のキーとも読めない）
        /// </summary>
        Unknown = -1,
    }
}
