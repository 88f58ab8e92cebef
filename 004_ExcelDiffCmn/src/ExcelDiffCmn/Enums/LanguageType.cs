namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// 言語タイプ定義
    /// </summary>
    public enum LanguageType
    {
        ///<summary> 日本語</summary>
        Japanse = 0,

        /// <summary>英語</summary>
        English = 1
    }
}
