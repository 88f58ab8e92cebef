/*
 * Marks an enum field with a resource key; EnumDisplayNameConverter looks that key up in
 * Resources, and shows the field name for unmarked fields.
 */
using System;

namespace ExcelDiffCmn.Properties
{
    /// <summary>
    /// enum値の表示名をリソースキーで指定します
    /// </summary>
    [AttributeUsage(AttributeTargets.Field)]
    public sealed class EnumDisplayNameAttribute : Attribute
    {
        /// <summary>表示名のリソースキー(Resources内の名前)</summary>
        public string ResourceKey { get; }

        public EnumDisplayNameAttribute(string resourceKey)
        {
            ResourceKey = resourceKey;
        }
    }
}
