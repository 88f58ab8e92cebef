using System;
using System.ComponentModel;
using System.Globalization;
using System.Reflection;

namespace ExcelDiffCmn.Properties
{
    /// <summary>
    /// enum値を EnumDisplayName 属性のリソース文字列に変換します
    /// </summary>
    public class EnumDisplayNameConverter : EnumConverter
    {
        public EnumDisplayNameConverter(Type type) : base(type)
        {
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string) && value != null && value.GetType() == EnumType)
            {
                // A value that names no single member (such as a cast 5) is left to the base
                // converter.
                FieldInfo field = EnumType.GetField(Enum.GetName(EnumType, value) ?? "", BindingFlags.Public | BindingFlags.Static);
                if (field != null)
                {
                    // The text follows the UI culture (Resources.Culture when set), not the number
                    // formatting culture passed in; a field without the attribute shows its name.
                    var attr = field.GetCustomAttribute<EnumDisplayNameAttribute>();
                    return attr == null ? field.Name : Resources.ResourceManager.GetString(attr.ResourceKey, Resources.Culture);
                }
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
