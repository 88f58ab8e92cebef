namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// ステータスのプロジェクトファイルの状態
    /// </summary>
    public enum FileStatus
    {
        /// <summary>作っただけ</summary>
        New = 0,
        /// <summary>保存済</summary>
        Saved = 1,
        /// <summary>更新</summary>
        Updated = 2,
    }
}
