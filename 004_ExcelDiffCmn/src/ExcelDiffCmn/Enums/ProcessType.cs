namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// Excelのプロセス処理タイプ
    /// </summary>
    public enum ProcessType
    {
        /// <summary>
        /// ブックオープン
        /// </summary>
        SetOpen = 0,
        /// <summary>
        /// プロジェクトファイル作成
        /// </summary>
        MakeProject,
        /// <summary>
        /// 比較実行
        /// </summary>
        ExeDiff,
    }
}
