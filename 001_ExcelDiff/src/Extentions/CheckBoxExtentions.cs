using System;
using System.Windows.Forms;

namespace ExcelDiff.Extentions
{
    /// <summary>
    /// チェックボックスの拡張機能を提供します
    /// </summary>
    public static class CheckBoxExtentions
    {
        /// <summary>
        /// Checked is bound with OnPropertyChanged so the model updates on each click, not only
        /// when focus leaves the control.
        /// </summary>
        public static void AddBindings(this CheckBox my, BindingSource bs, string dataMember, string enableMember = "")
        {
            my.DataBindings.Add("Checked", bs, dataMember, true, DataSourceUpdateMode.OnPropertyChanged);
            // Enabled is bound only when a member name is given; an empty name leaves it unbound.
            if (!String.IsNullOrEmpty(enableMember))
            {
                // Enabled only follows the model: Mono raises EnabledChanged when a modal dialog disables the form.
                my.DataBindings.Add("Enabled", bs, enableMember, true, DataSourceUpdateMode.Never);
            }
        }
    }
}
