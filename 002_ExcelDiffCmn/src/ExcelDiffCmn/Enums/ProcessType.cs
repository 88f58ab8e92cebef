namespace ExcelDiffCmn.Enums
{
    /// <summary>プロセス種別</summary>
    public enum ProcessType
    {
        /// <summary>
        /// Only MakeProject and ExeDiff add a command-line switch; SetOpen adds none.
        /// </summary>
        SetOpen,        //Excelで開く
        MakeProject,    //プロジェクトファイル作成
        ExeDiff,        //Excelで差分比較実行
    }
}
