using System;
using System.Reflection;
using System.Windows.Forms;

namespace ExcelDiff.Extentions
{
    /// <summary>
    /// コンボボックスの拡張機能を提供します
    /// </summary>
    public static class ComboBoxExtentions
    {
        public static void AddBindings(this ComboBox my, BindingSource bs,  string dataMember,string enableMember = "")
        {
            
            object dataSource = bs.DataSource;
            // dataMember must name a public property of the data source object; otherwise pInfo is
            // null and the next line throws.
            PropertyInfo? pInfo = dataSource.GetType().GetProperty(dataMember);
            if (pInfo!.PropertyType == typeof(string))
            {
                my.DataBindings.Add("Text", bs, dataMember,true,DataSourceUpdateMode.OnPropertyChanged);
            }
            else if (pInfo.PropertyType.IsEnum)
            {
                // Enum values fill the list before SelectedValue is bound, so the binding finds a
                // matching item.
                my.DataSource = Enum.GetValues(pInfo.PropertyType);
                // Shows each value by its enum's TypeConverter (display name), which Mono's ComboBox skips.
                my.Format += (s, e) => e.Value = System.ComponentModel.TypeDescriptor.GetConverter(e.ListItem.GetType()).ConvertToString(e.ListItem);
                my.DataBindings.Add("SelectedValue", bs, dataMember,true,DataSourceUpdateMode.OnPropertyChanged);
                // Selects the current model value explicitly in case the binding has not pushed it
                // yet.
                my.SelectedItem = pInfo.GetValue(dataSource); 
            }

            // Properties that are neither string nor enum get no value binding, but still get the
            // Enabled binding.
            if (!String.IsNullOrEmpty(enableMember))
            {
                // Enabled only follows the model: Mono raises EnabledChanged when a modal dialog disables the form.
                my.DataBindings.Add("Enabled", bs, enableMember, true, DataSourceUpdateMode.Never);
            }

        }

    }
}
