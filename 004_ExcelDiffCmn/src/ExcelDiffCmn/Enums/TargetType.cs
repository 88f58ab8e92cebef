namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// ターゲットタイプ
    /// </summary>
    public enum TargetType
    {
        /// <summary> ファイル</summary>
        File,
        /// <summary>ディレクトリ</summary>
        Directory,
        /// <summary>不明</summary>
        Unkown
    }
    /// <summary>
    /// Excelのバージョン
    /// </summary>
    public enum ExcelVersion
    {
        /// <summary>Excel2003より前のバージョン（現状は判別不能扱い）</summary>
        ExcelOlder = 0,
        /// <summary>
        /// Values are implicit from ExcelOlder = 0: Excel97 is 1, Excel2003 is 4 and Unkown is 9.
        /// Inserting a member shifts every later value.
        /// </summary>
        Excel97,
        Excel2000,
        Excel2002,
        /// <summary>Excel2003</summary>
        Excel2003,
        /// <summary>Excel2007</summary>
        Excel2007,
        /// <summary>Excel2010</summary>
        Excel2010,
        /// <summary>Excel2013</summary>
        Excel2013,
        /// <summary>Excel2016</summary>
        Excel2016,

        /// <summary>不明</summary>
        Unkown,
    }
}
