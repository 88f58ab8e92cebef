/*
 * Edits the named option sets held in the shared OptionListModel instance. The list box shows that
 * list, and its selection is bound two-way to the list's CurrentItem. Each change of CurrentItem
 * goes through optionList_PropertyChanged into Model, which is the DataSource of the single
 * BindingSource bs. Every editing control is bound through bs, and NestedBindingSource resolves
 * dotted member paths. Change notices from the model and its sub-objects enable Apply and refresh
 * all bindings. Apply and OK save the whole list, while Cancel reloads it. Dispose detaches the
 * handlers from the shared list and from the model.
 */
using ExcelDiff.Extentions;
using ExcelDiff.Models;
using ExcelDiffCmn.Extentions;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace ExcelDiff.Views
{
    public partial class OptionDialog : Form
    {
        /// <summary>
        /// Setting this swaps bs's DataSource and moves one handler from the old model to the new
        /// one. The handler is attached to the model itself and to each sub-object whose changes
        /// the dialog must see: OptionString, OptionCellProperty and the seven colour pairs. A null
        /// value is allowed, and Dispose uses it to detach everything.
        /// </summary>
        public OptionModel Model
        {
            set
            {
                // The reference check stops the same model from being subscribed twice, which
                // would run the handler twice per change.
                if (this.bs.DataSource != value)
                {
                    // Handlers are removed from the outgoing model before the swap. The model and
                    // its sub-objects belong to the shared list and outlive this dialog.
                    if (this.bs.DataSource != null)
                    {
                        (this.bs.DataSource as OptionModel).PropertyChanged -= this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionString.PropertyChanged -= this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Change1.PropertyChanged -= this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Change2.PropertyChanged -= this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Change3.PropertyChanged -= this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Add1.PropertyChanged -= this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Add2.PropertyChanged -= this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Add3.PropertyChanged -= this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.NoExist.PropertyChanged -= this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionCellProperty.PropertyChanged -= this.OptionDialog_PropertyChanged;
                    }

                    // The swap happens between detach and attach, so every model that was ever
                    // assigned ends with no handlers left from this dialog.
                    this.bs.DataSource = value;

                    if (this.bs.DataSource != null)
                    {
                        (this.bs.DataSource as OptionModel).PropertyChanged += this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionString.PropertyChanged += this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Change1.PropertyChanged += this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Change2.PropertyChanged += this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Change3.PropertyChanged += this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Add1.PropertyChanged += this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Add2.PropertyChanged += this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.Add3.PropertyChanged += this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionColor.NoExist.PropertyChanged += this.OptionDialog_PropertyChanged;
                        (this.bs.DataSource as OptionModel).OptionCellProperty.PropertyChanged += this.OptionDialog_PropertyChanged;
                    }
                }
            }
            get { return this.bs.DataSource as OptionModel; }
        }

        /// <summary>
        /// Any change to any subscribed object, including the whole-model notice raised after
        /// colour edits, marks the set as unsaved until cmdApply_Click runs.
        /// </summary>
        private void OptionDialog_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            this.cmdApply.Enabled = true;
            // Mono's bindings do not follow the model's change notices: read every value back.
            this.bs.ResetBindings(true);
        }

        /// <summary>
        /// This is null when the list box has no selection. Every button handler that dereferences
        /// it depends on a selection existing.
        /// </summary>
        private OptionModel SelectedItem { get { return this.listBox1.SelectedItem as OptionModel; } }

        /// <summary>
        /// Every bound control shares this one source, so changing its DataSource in Model
        /// retargets all bindings at once.
        /// </summary>
        private BindingSource bs = new NestedBindingSource();

        /// <summary>
        /// Mono's BindingSource gives no manager for a member path with a dot ("OptionColor.Change1")
        /// and its related sources do not follow a new DataSource; this one builds each level as a
        /// BindingSource over the level above, which follows it.
        /// </summary>
        private class NestedBindingSource : BindingSource
        {
            /// <summary>
            /// Caches one CurrencyManager per full member path. Repeated bindings to the same path,
            /// such as the text box and the two buttons on "OptionColor.Change1", therefore share
            /// one BindingSource chain.
            /// </summary>
            private readonly Dictionary<string, CurrencyManager> related = new Dictionary<string, CurrencyManager>();

            /// <summary>
            /// Resolves a path level by level. For "OptionColor.Change1.Cell", the code first
            /// requests "OptionColor.Change1", which in turn requests "OptionColor" with parent set
            /// to this source. Each level becomes a BindingSource whose DataSource is the level
            /// above and whose DataMember is the last segment.
            /// </summary>
            public override CurrencyManager GetRelatedCurrencyManager(string dataMember)
            {
                // An empty member refers to this source itself, so the base class handles it.
                if (string.IsNullOrEmpty(dataMember)) return base.GetRelatedCurrencyManager(dataMember);
                if (!this.related.TryGetValue(dataMember, out var manager))
                {
                    var dot = dataMember.LastIndexOf('.');
                    // The List of a BindingSource's CurrencyManager is that BindingSource, and the
                    // cast relies on this. For a dotted path, the parent is the BindingSource
                    // built for the prefix, so it follows any new DataSource up the chain.
                    var parent = dot < 0 ? this : (BindingSource)this.GetRelatedCurrencyManager(dataMember.Substring(0, dot)).List;
                    // The result is stored before returning. Later requests for the same path
                    // return the cached manager and build nothing.
                    manager = this.related[dataMember] = new BindingSource { DataSource = parent, DataMember = dataMember.Substring(dot + 1) }.CurrencyManager;
                }
                return manager;
            }
        }
        /// <summary>
        /// The list is a single shared instance. Changes made here, such as the current item or
        /// edits to its sets, are seen by everything else that uses it.
        /// </summary>
        private OptionListModel optionList = OptionListModel.GetInstance();

        public OptionDialog()
        {
            InitializeComponent();
            // The bindings need the controls that InitializeComponent creates, so this call must
            // come after it.
            this.initializeBindings();
        }

        /// <summary>
        /// Keeps the edited set in step with the list's current item. Assigning Model retargets
        /// every binding via bs.
        /// </summary>
        private void optionList_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // A null CurrentItem is ignored, so the dialog keeps showing the previous set rather
            // than unbinding.
            if (e.PropertyName == "CurrentItem" && this.optionList.CurrentItem != null)
            {
                this.Model = this.optionList.CurrentItem;
                // Mono's binding does not follow CurrentItem's change notice: select it here, once
                // the list has finished a removal that may have caused the change.
                if (this.IsHandleCreated) this.BeginInvoke((Action)(() => this.listBox1.SelectedItem = this.optionList.CurrentItem));
            }
        }

        private void initializeBindings()
        {
            // ☆リストボックスとの設定
            this.listBox1.DataSource = this.optionList.List;
            // Items are shown by their Name. Delete, Copy, Rename and Export also pass that Name
            // to the list.
            this.listBox1.DisplayMember = "Name";
            this.listBox1.ValueMember = "Value";
            // The list box's SelectedValue is bound to CurrentItem with OnPropertyChanged, so
            // picking a row writes CurrentItem straight away. That write raises the notice handled
            // by optionList_PropertyChanged.
            this.listBox1.DataBindings.Add("SelectedValue", this.optionList, "CurrentItem", true, DataSourceUpdateMode.OnPropertyChanged);

            // The handler is removed before it is added, so this method never leaves a duplicate
            // handler on the shared list.
            this.optionList.PropertyChanged -= this.optionList_PropertyChanged;
            this.optionList.PropertyChanged += this.optionList_PropertyChanged;

            // ☆表示内容
            this.Model = this.optionList.CurrentItem;

            // The Model assignment above has already given bs its DataSource before these bindings
            // are added. Paths without a dot bind to OptionModel properties directly.
            this.cmbSheetDetect.AddBindings(this.bs, "SheetDetectWay");
            this.chkSkipHideSheet.AddBindings(this.bs, "SkipHideSheet");
            this.chkExpandMergedCell.AddBindings(this.bs, "ExpandMergedCell");
            this.cmbBlankTitleCell.AddBindings(this.bs, "BlankTitleCell");
            this.chkIgnoreAddMoveRow.AddBindings(this.bs, "IgnoreAddMoveRow");
            this.chkIgnoreAddMoveColumn.AddBindings(this.bs, "IgnoreAddMoveColumn");
            this.chkIgnoreSpaceHome.AddBindings(this.bs, "OptionString.IgnoreSpaceHome");
            this.chkIgnoreSpaceEnd.AddBindings(this.bs, "OptionString.IgnoreSpaceEnd");
            this.chkIgnoreTypeOfLf.AddBindings(this.bs, "OptionString.IgnoreTypeOfLf");
            this.chkIgnoreLfTop.AddBindings(this.bs, "OptionString.IgnoreLfTop");
            this.chkIgnoreLfTail.AddBindings(this.bs, "OptionString.IgnoreLfTail");

            this.chkIgnoreUpLow.AddBindings(this.bs, "OptionString.IgnoreUpperLower");
            this.chkIgnoreHanZen.AddBindings(this.bs, "OptionString.IgnoreHanZen");
            this.chkIgnoreUserString.AddBindings(this.bs, "OptionString.IgnoreUserString");
            // The extra path is the second member passed to AddBindings. Here it is the same
            // IgnoreUserString flag that chkIgnoreUserString edits.
            this.txtIgnoreUserString.AddBindings(this.bs, "OptionString.IgnoreUserStringData", "OptionString.IgnoreUserString");
            this.chkCellProperty.AddBindings(this.bs, "OptionCellProperty.Enabled");
            // The ten property checkboxes all pass "OptionCellProperty.Enabled" as their second
            // member, the flag bound to chkCellProperty.
            this.chkFont.AddBindings(this.bs, "OptionCellProperty.Font", "OptionCellProperty.Enabled");
            this.chkFontSize.AddBindings(this.bs, "OptionCellProperty.FontSize", "OptionCellProperty.Enabled");
            this.chkFontColor.AddBindings(this.bs, "OptionCellProperty.FontColor", "OptionCellProperty.Enabled");
            this.chkCellColor.AddBindings(this.bs, "OptionCellProperty.CellColor", "OptionCellProperty.Enabled");
            this.chkMerged.AddBindings(this.bs, "OptionCellProperty.MergedCell", "OptionCellProperty.Enabled");
            this.chkTorikeshi.AddBindings(this.bs, "OptionCellProperty.Strikethrough", "OptionCellProperty.Enabled");
            this.chkFormula.AddBindings(this.bs, "OptionCellProperty.Formula", "OptionCellProperty.Enabled");
            this.chkComment.AddBindings(this.bs, "OptionCellProperty.Comment", "OptionCellProperty.Enabled");
            this.chkHyperlink.AddBindings(this.bs, "OptionCellProperty.Hyperlink", "OptionCellProperty.Enabled");
            this.chkNumber.AddBindings(this.bs, "OptionCellProperty.NumberFormat", "OptionCellProperty.Enabled");

            this.cmbResultFormat.AddBindings(this.bs, "ResultFormat");
            this.txtResultFolder.AddBindings(this.bs, "ResultFolder");
            this.cmbResultFileName.AddBindings(this.bs, "ResultFileNameType");
            this.numSaveResultCnt.AddBindings(this.bs, "SaveResultCnt");
            this.chkResultFileOpen.AddBindings(this.bs, "ResultFileOpen");
            this.cmbResultSheetLang.AddBindings(this.bs, "ResultSheetLang");
            this.cmbSameSheet.AddBindings(this.bs, "SameSheetWriteWay");
            this.cmbFormatCells.AddBindings(this.bs, "CellFormats");
            this.chkHideCellVisible.AddBindings(this.bs, "VisibleHideCell");

            this.chkReflectWidth.AddBindings(this.bs, "ReflectWidth");
            this.chkReflectHeight.AddBindings(this.bs, "ReflectHigh");

            // The read-only text boxes preview each colour pair, using the cell colour as
            // BackColor and the font colour as ForeColor. The dotted paths resolve through
            // NestedBindingSource.
            this.txtChanged1.DataBindings.Add("BackColor", this.bs, "OptionColor.Change1.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.txtChanged1.DataBindings.Add("ForeColor", this.bs, "OptionColor.Change1.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.txtChanged2.DataBindings.Add("BackColor", this.bs, "OptionColor.Change2.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.txtChanged2.DataBindings.Add("ForeColor", this.bs, "OptionColor.Change2.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.txtChanged3.DataBindings.Add("BackColor", this.bs, "OptionColor.Change3.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.txtChanged3.DataBindings.Add("ForeColor", this.bs, "OptionColor.Change3.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.txtAdded1.DataBindings.Add("BackColor", this.bs, "OptionColor.Add1.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.txtAdded1.DataBindings.Add("ForeColor", this.bs, "OptionColor.Add1.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.txtAdded2.DataBindings.Add("BackColor", this.bs, "OptionColor.Add2.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.txtAdded2.DataBindings.Add("ForeColor", this.bs, "OptionColor.Add2.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.txtAdded3.DataBindings.Add("BackColor", this.bs, "OptionColor.Add3.Cell", false, DataSourceUpdateMode.OnPropertyChanged);
            this.txtAdded3.DataBindings.Add("ForeColor", this.bs, "OptionColor.Add3.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.txtNoExist.DataBindings.Add("BackColor", this.bs, "OptionColor.NoExist.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.txtNoExist.DataBindings.Add("ForeColor", this.bs, "OptionColor.NoExist.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            // colorButton_Click reads DataBindings[0] of the clicked button to find which
            // colour to edit. Each colour button must therefore keep this BackColor binding as its
            // first binding.
            this.btnCellChanged1.DataBindings.Add("BackColor", this.bs, "OptionColor.Change1.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.btnFontChanged1.DataBindings.Add("BackColor", this.bs, "OptionColor.Change1.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.btnCellChanged2.DataBindings.Add("BackColor", this.bs, "OptionColor.Change2.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.btnFontChanged2.DataBindings.Add("BackColor", this.bs, "OptionColor.Change2.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.btnCellChanged3.DataBindings.Add("BackColor", this.bs, "OptionColor.Change3.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.btnFontChanged3.DataBindings.Add("BackColor", this.bs, "OptionColor.Change3.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.btnCellAdded1.DataBindings.Add("BackColor", this.bs, "OptionColor.Add1.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.btnFontAdded1.DataBindings.Add("BackColor", this.bs, "OptionColor.Add1.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.btnCellAdded2.DataBindings.Add("BackColor", this.bs, "OptionColor.Add2.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.btnFontAdded2.DataBindings.Add("BackColor", this.bs, "OptionColor.Add2.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.btnCellAdded3.DataBindings.Add("BackColor", this.bs, "OptionColor.Add3.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.btnFontAdded3.DataBindings.Add("BackColor", this.bs, "OptionColor.Add3.Font", true, DataSourceUpdateMode.OnPropertyChanged);

            this.btnCellNoExist.DataBindings.Add("BackColor", this.bs, "OptionColor.NoExist.Cell", true, DataSourceUpdateMode.OnPropertyChanged);
            this.btnFontNoExist.DataBindings.Add("BackColor", this.bs, "OptionColor.NoExist.Font", true, DataSourceUpdateMode.OnPropertyChanged);


            // The two reference combo boxes pass ChkUpdateLinks as their second member, the flag
            // bound to chkUpdateLinks just above.
            this.chkUpdateLinks.AddBindings(this.bs, "ChkUpdateLinks");
            this.cmbReferToExternal.AddBindings(this.bs, "CmbReferToExternal", "ChkUpdateLinks");
            this.cmbReferToRemote.AddBindings(this.bs, "CmbReferToRemote", "ChkUpdateLinks");

            // The member names BookPasswork1–5 and SheetPasswork1–5 must match the OptionModel
            // property names exactly, because the bindings look them up by string.
            this.txtBookPassword1.AddBindings(this.bs, "BookPasswork1");
            this.txtBookPassword2.AddBindings(this.bs, "BookPasswork2");
            this.txtBookPassword3.AddBindings(this.bs, "BookPasswork3");
            this.txtBookPassword4.AddBindings(this.bs, "BookPasswork4");
            this.txtBookPassword5.AddBindings(this.bs, "BookPasswork5");

            this.txtSheetPassword1.AddBindings(this.bs, "SheetPasswork1");
            this.txtSheetPassword2.AddBindings(this.bs, "SheetPasswork2");
            this.txtSheetPassword3.AddBindings(this.bs, "SheetPasswork3");
            this.txtSheetPassword4.AddBindings(this.bs, "SheetPasswork4");
            this.txtSheetPassword5.AddBindings(this.bs, "SheetPasswork5");
        }

        /// <summary>
        /// The list creates the new set itself. Any change of CurrentItem comes back through
        /// optionList_PropertyChanged.
        /// </summary>
        private void btnAdd_Click(object sender, EventArgs e)
        {
            this.optionList.Add();
        }

        /// <summary>
        /// The selected set is identified by Name, the list box's DisplayMember.
        /// </summary>
        private void btnDelete_Click(object sender, EventArgs e)
        {
            this.optionList.Delete(this.SelectedItem.Name);
        }

        private void btnCopy_Click(object sender, EventArgs e)
        {
            this.optionList.Copy(this.SelectedItem.Name);
        }

        private void btnRename_Click(object sender, EventArgs e)
        {
            this.optionList.Rename(this.SelectedItem.Name);
        }

        private void btnExport_Click(object sender, EventArgs e)
        {
            this.optionList.Export(this.SelectedItem.Name);
        }

        private void btnImport_Click(object sender, EventArgs e)
        {
            this.optionList.Import();
            // Mono's list box drops its selection when an item is added.
            this.listBox1.SelectedItem = this.optionList.CurrentItem;
        }

        /// <summary>
        /// The controls write to the shared list's items as soon as each value changes. The list is
        /// therefore reloaded before closing, rather than left holding the unsaved edits.
        /// </summary>
        private void Cancel_Button_Click(object sender, System.EventArgs e)
        {
            this.optionList.ReLoad();
            this.Close();
        }

        /// <summary>
        /// Saves the whole list, not only the selected set. Apply stays disabled until the next
        /// change notice reaches OptionDialog_PropertyChanged.
        /// </summary>
        private void cmdApply_Click(object sender, System.EventArgs e)
        {
            this.optionList.Save();
            this.cmdApply.Enabled = false;
        }

        /// <summary>
        /// The designer gives this button DialogResult.OK, so the caller sees OK after the save and
        /// close.
        /// </summary>
        private void cmdOk_Click(object sender, EventArgs e)
        {
            this.optionList.Save();
            this.Close();
        }

        /// <summary>
        /// Copies the values of a freshly built OptionColorModel into the selected set's colours.
        /// The whole-model notice then runs OptionDialog_PropertyChanged, which enables Apply and
        /// refreshes the colour bindings.
        /// </summary>
        private void CmdColorInit_Click(object sender, EventArgs e)
        {
            this.SelectedItem.OptionColor.Copy(new OptionColorModel());
            this.Model.OnPropertyChanged();
        }

        /// <summary>
        /// The colour to edit is found from the button's first binding, not from the button's
        /// identity, so one handler serves all fourteen colour buttons.
        /// </summary>
        private void colorButton_Click(object sender, EventArgs e)
        {
            using (ColorDialog dialog = new ColorDialog())
            {
                // This reads the binding member path, for example "OptionColor.Change1.Cell".
                string bindingMember = (sender as Button).DataBindings[0].BindingMemberInfo.BindingMember;
                PropertyInfo prop = null;
                object dataSource = this.Model;
                string[] memberPath = bindingMember.Split(".");

                // Walks every segment except the last, for example Model → OptionColor → Change1.
                // Afterwards dataSource holds the object that owns the colour property.
                foreach (string p in memberPath.Take(memberPath.Count() - 1))
                {
                    prop = dataSource.GetType().GetProperty(p);
                    dataSource = prop.GetValue(dataSource, null);
                }

                // The last segment, Cell or Font, names the property that is read and written.
                prop = dataSource.GetType().GetProperty(memberPath.Last());

                // The dialog opens on the current colour. This cast requires that the bound
                // property is of type Color.
                dialog.Color = (Color)prop.GetValue(dataSource, null);

                if (dialog.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                {
                    // The value is written through reflection, and the Cancel result leaves it
                    // unchanged.
                    prop.SetValue(dataSource, dialog.Color);

                    // The whole-model notice enables Apply and refreshes every binding, including
                    // this button and its preview text box.
                    this.Model.OnPropertyChanged();
                }
            }
        }

        /// <summary>
        /// Each context-menu item triggers its matching button, so the list box menu and the
        /// buttons share one code path.
        /// </summary>
        private void menuAdd_Click(object sender, System.EventArgs e)
        {
            this.btnAdd.PerformClick();
        }

        private void menuDelete_Click(object sender, System.EventArgs e)
        {
            this.btnDelete.PerformClick();
        }

        private void menuCopy_Click(object sender, System.EventArgs e)
        {
            this.btnCopy.PerformClick();
        }

        private void menuRename_Click(object sender, System.EventArgs e)
        {
            this.btnRename.PerformClick();
        }

        private void menuExport_Click(object sender, System.EventArgs e)
        {
            this.btnExport.PerformClick();
        }

        private void MenuImport_Click(object sender, System.EventArgs e)
        {
            this.btnImport.PerformClick();
        }

        private void OptionDialog_Load(object sender, EventArgs e)
        {

        }
    }
}
