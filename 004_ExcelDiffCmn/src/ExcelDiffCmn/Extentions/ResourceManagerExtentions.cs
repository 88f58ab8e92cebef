using System.Resources;

namespace ExcelDiffCmn.Extentions
{
    /// <summary>
    /// リソースの拡張機能を提供します
    /// </summary>
    public static class ResourceManagerExtentions
    {
        /// <summary>
        /// プロパティの表示名を取得します(リソース名は "prop" + プロパティ名、例: propFileName)
        /// </summary>
        public static string GetPropName(this ResourceManager resourceManager, string name) => resourceManager.GetString("prop" + name);
    }
}
