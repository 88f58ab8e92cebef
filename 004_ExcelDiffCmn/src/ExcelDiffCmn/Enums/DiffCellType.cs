namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// セル差分タイプ
    /// </summary>
    public enum DiffCellType
    {
        /// <summary>
        /// 同一
        /// </summary>
        Same = 0,
        /// <summary>
        /// 両方になし
        /// </summary>
        NoExist_NoExist = 1,
        /// <summary>
        /// ファイル1側のみ
        /// </summary>
        Add_NoExist = 2,
        /// <summary>
        /// ファイル2側のみ
        /// </summary>
        NoExist_Add = 3,
        /// <summary>
        /// 変更あり
        /// </summary>
        Change_Change = 4,
    }
}
