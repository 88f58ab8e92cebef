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
                my.DataBindings.Add("Enabled", bs, enableMember, true, DataSourceUpdateMode.OnPropertyChanged);
            }
        }
    }
}
