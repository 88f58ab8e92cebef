namespace ExcelDiff.Models.Project.Old
{
    /// <summary>
    /// 旧版(V3)のプロジェクトファイルの内容
    /// </summary>
    public struct structChildData
    {
    }

    /// <summary>
    /// 範囲の開始・終了（旧版プロジェクトファイル）
    /// </summary>
    public struct rangeStr
    {
        public string startStr;
        public string endStr;
    }

    /// <summary>
    /// 見出し指定の有無（旧版プロジェクトファイル）
    /// </summary>
    public struct typeTitleCheck
    {
        public bool row;
        public bool column;
    }

    /// <summary>
    /// 見出しの文字列（旧版プロジェクトファイル）
    /// </summary>
    public struct typeTitleStr
    {
        public string row;
        public string column;
    }
}
