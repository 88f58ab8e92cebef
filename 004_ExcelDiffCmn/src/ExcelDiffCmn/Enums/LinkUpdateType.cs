using System.ComponentModel;
using ExcelDiffCmn.Properties;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    ///  外部リンク参照更新タイプ
    /// </summary>
    [TypeConverter(typeof(EnumDisplayNameConverter))]
    public enum LinkUpdateType
    {
        /// <summary>
        /// 参照を更新しない
        /// </summary>
        [EnumDisplayName("enumLinkUpdateTypeNoUpdate")]
        NotUpdate = 0,

        /// <summary>
        /// 参照する
        /// </summary>
        [EnumDisplayName("enumLinkUpdateTypeUpdate")]
        Update = 1,
    }
}
