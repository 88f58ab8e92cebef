using System;
using System.Windows.Forms;

namespace ExcelDiffCmn.Extentions
{
    /// <summary>
    /// テキストボックスの拡張機能を提供します
    /// </summary>
    public static class TextBoxExtentions
    {
        /// <summary>
        /// Text is bound with OnPropertyChanged so the model sees each edit; Enabled is bound only
        /// when a member name is given.
        /// </summary>
        public static void AddBindings(this TextBox my, BindingSource bs, string dataMember, string enableMember = "")
        {
            my.DataBindings.Add("Text", bs, dataMember, true, DataSourceUpdateMode.OnPropertyChanged);
            if (!String.IsNullOrEmpty(enableMember))
            {
                // Enabled only follows the model: Mono raises EnabledChanged when a modal dialog disables the form.
                my.DataBindings.Add("Enabled", bs, enableMember, true, DataSourceUpdateMode.Never);
            }
        }
    }
}
