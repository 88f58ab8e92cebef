using System;
using System.Windows.Forms;

namespace ExcelDiffCmn.Extentions
{
    /// <summary>
    /// 数値入力の拡張機能を提供します
    /// </summary>
    public static class NumericUpDownExtentions
    {
        /// <summary>
        /// Value is bound with OnPropertyChanged; Enabled is bound only when a member name is given.
        /// </summary>
        public static void AddBindings(this NumericUpDown my, BindingSource bs, string dataMember, string enableMember = "")
        {
            my.DataBindings.Add("Value", bs, dataMember, true, DataSourceUpdateMode.OnPropertyChanged);
            if (!String.IsNullOrEmpty(enableMember))
            {
                // Enabled only follows the model: Mono raises EnabledChanged when a modal dialog disables the form.
                my.DataBindings.Add("Enabled", bs, enableMember, true, DataSourceUpdateMode.Never);
            }
        }
    }
}
