/*
 * Collects up to three target paths, a filter pattern and two options, binds them through bs to an
 * OpenModel, and on OK closes and calls the model's ExeShowForm with the MDI parent main form.
 * Paths can be typed, picked with a dialog per box, swapped with the reverse buttons, or dropped
 * on a box or on the form. The form opens maximized, and its panel can be dragged inside it or
 * resized from its lower-right corner. OK stays disabled while the model reports an error or
 * either of the first two paths is empty.
 */
using ExcelDiff.Extentions;
using ExcelDiff.Models;
using ExcelDiff.Properties;
using ExcelDiffCmn.Extentions;
using LibMessage;
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace ExcelDiff.Views
{
    public partial class OpenForm : Form
    {
        /// <summary>
        /// System-command values that panel1_MouseDown sends to hand a resize of the panel over to
        /// Windows.
        /// </summary>
        private const int WM_SYSCOMMAND = 0x112;
        private const int SC_MOVE = 0xF010;
        private const int SC_SIZE = 0xF000;

        /// <summary>
        /// True from a left press on the panel until its release; _diffPoint holds the press point
        /// in panel coordinates so MouseMove can keep that point under the cursor.
        /// </summary>
        private bool _isDraging;
        private Point? _diffPoint;

        public OpenForm()
        {
            InitializeComponent();

            // Creates the OpenModel and binds the controls; it must run before the filter default
            // below, which reads Model.Filter.
            initializeBindings();

            // Each select button carries its combo box in Tag, so one btnSelect_Click handler
            // serves all three.
            btnSelect1.Tag = cmbTarget1;
            btnSelect2.Tag = cmbTarget2;
            btnSelect3.Tag = cmbTarget3;

            this.WindowState = FormWindowState.Maximized;

            if (string.IsNullOrEmpty(cmbFilter.SelectedText))
            {
                cmbFilter.SelectedText = Model.Filter;
            }

            // The ErrorProvider reads from the same binding source as the controls, so errors the
            // model reports appear next to the controls bound to bs.
            ep.ContainerControl = this;
            ep.DataSource = bs;
        }

        /// <summary>
        /// Backed by bs.DataSource. The setter ignores the same instance, moves the HasErrorChanged
        /// subscription from the old model to the new one so only the current model drives the OK
        /// button, then rebinds the item lists.
        /// </summary>
        public OpenModel Model
        {
            get { return bs.DataSource as OpenModel; }
            set
            {
                if (bs.DataSource != value)
                {
                    if (bs.DataSource != null)
                    {
                        (bs.DataSource as OpenModel).HasErrorChanged -= Data_HasErrorChanged;
                    }

                    bs.DataSource = value;

                    if (value != null)
                    {
                        (bs.DataSource as OpenModel).HasErrorChanged += Data_HasErrorChanged;
                    }

                    OnModelChanged();
                }
            }
        }

        /// <summary>
        /// Gives each combo box a fresh BindingSource over its model list for the drop-down; Model
        /// must be non-null when this runs.
        /// </summary>
        private void OnModelChanged()
        {
            cmbTarget1.DataSource = new BindingSource() { DataSource = Model.TargetItems1 };
            cmbTarget2.DataSource = new BindingSource() { DataSource = Model.TargetItems2 };
            cmbTarget3.DataSource = new BindingSource() { DataSource = Model.TargetItems3 };
            cmbFilter.DataSource = new BindingSource() { DataSource = Model.FilterItems };
        }

        private BindingSource bs = new BindingSource();
        private ErrorProvider ep = new ErrorProvider();
        private BindingSource bsItems1 = new BindingSource();
        private BindingSource bsItems2 = new BindingSource();
        private BindingSource bsItems3 = new BindingSource();

        [DllImport("User32.dll", EntryPoint = "SendMessage")]
        private static extern int SendMessageGetTextLength(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam);

        [DllImport("User32.dll")]
        public static extern int SendMessage(IntPtr hWnd, int uMsg, int wParam, string lParam);

        [DllImport("User32.dll")]
        public static extern int SendMessage(IntPtr hWnd, int uMsg, int wParam, int lParam);

        /// <summary>
        /// SetCapture followed by ReleaseCapture in panel1_MouseDown clears mouse capture before
        /// the system resize starts.
        /// </summary>
        [DllImport("User32.dll")]
        public static extern bool SetCapture(IntPtr hWnd);

        [DllImport("user32.dll")]
        public static extern bool ReleaseCapture();

        /// <summary>
        /// The combo boxes get a Text binding, which btnSelect_Click and cmbTarget1_DragDrop push
        /// to the model with WriteValue.
        /// </summary>
        private void initializeBindings()
        {
            Model = new OpenModel();

            cmbTarget1.AddBindings(bs, "TargetName1", "");
            cmbTarget2.AddBindings(bs, "TargetName2", "");
            cmbTarget3.AddBindings(bs, "TargetName3", "");
            cmbFilter.AddBindings(bs, "Filter", "");

            chkSubFolders.AddBindings(bs, "IncludeSubFolders", "");
            chkSkipHidden.AddBindings(bs, "SkipHiddenFiles", "");
        }

        private void OpenDialog_Shown(object sender, EventArgs e)
        {
            // Width is the form width less 100, capped at 1000: a 1920-wide form gives 1000, a
            // 900-wide one gives 800.
            int width = this.Width - 100;
            if (width > 1000) { width = 1000; }
            panel1.Size = new Size(width, panel1.Height);

            // Centers the panel, with 50 extra pixels below it: form height 1080 and panel height
            // 300 give y = (1080 - 300 - 50) / 2 = 365.
            panel1.Location = new Point((this.Width - panel1.Width) / 2, (this.Height - panel1.Height - 50) / 2);
            panel1.Visible = true;
        }

        private void Data_HasErrorChanged(bool hasError)
        {
            // A false flag from the model is not enough: an empty first or second path still
            // disables OK, while the third may be empty.
            if (!hasError)
            {
                if (string.IsNullOrEmpty(cmbTarget1.Text))
                {
                    hasError = true;
                }
                if (string.IsNullOrEmpty(cmbTarget2.Text))
                {
                    hasError = true;
                }
            }
            btnOk.Enabled = !hasError;
        }

        private async void btnOk_Click(object sender, EventArgs e)
        {
            // The parent is read before Close so it can be passed to ExeShowForm after the form
            // has closed.
            var mainForm = this.MdiParent as MainForm;

            // フォームを閉じる
            DialogResult = DialogResult.OK;
            Close();

            try
            {
                // In this async void handler, exceptions from ExeShowForm are caught and shown
                // through MyMessage.
                await Model.ExeShowForm(mainForm);
            }
            catch (Exception ex)
            {
                MyMessage.ShowException(ex);
            }
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        private void btnSelect_Click(object sender, EventArgs e)
        {
            var cmbTarget = (ComboBox)((Button)sender).Tag;
            using (var dialog = new OpenFileDialog())
            {
                // With CheckFileExists off, the dialog can return either a real file or the
                // placeholder name, which stands for the folder it was confirmed in.
                dialog.CheckFileExists = false;

                if (!string.IsNullOrEmpty(cmbTarget.Text))
                {
                    if (File.Exists(cmbTarget.Text))
                    {
                        dialog.FileName = cmbTarget.Text;
                    }
                    else
                    {
                        // GetDirectoryName throws on a malformed path; such text just leaves the
                        // initial directory unset.
                        try
                        {
                            dialog.InitialDirectory = Path.GetDirectoryName(cmbTarget.Text);
                        }
                        catch (Exception) { }
                    }
                }

                dialog.FileName = "This Folder Select";
                // cmbFilter.Text serves as both description and pattern of the first filter entry,
                // with Resources.FilterAllFiles appended after it.
                dialog.Filter = cmbFilter.Text + " | " + cmbFilter.Text + " | " + Resources.FilterAllFiles;
                if (dialog.ShowDialog() == DialogResult.OK)
                {
                    // dialog.CheckFileExistsでチェックできない場合分け
                    // フォルダ名が入力された時
                    if (Path.GetFileName(dialog.FileName) == "This Folder Select")
                    {
                        cmbTarget.Text = Path.GetDirectoryName(dialog.FileName);
                        // Mono's combo box raises no TextChanged when the text becomes its selected
                        // history item's, so the value is written to the model here.
                        cmbTarget.DataBindings["Text"].WriteValue();
                        return;
                    }

                    cmbTarget.Text = dialog.FileName;
                    cmbTarget.DataBindings["Text"].WriteValue();
                }
            }
        }

        private void btnReverse1_Click(object sender, EventArgs e)
        {
            // Swaps the first and second paths through a temporary.
            var wk = this.cmbTarget1.Text;
            this.cmbTarget1.Text = this.cmbTarget2.Text;
            this.cmbTarget2.Text = wk;
        }

        private void btnReverse2_Click(object sender, EventArgs e)
        {
            var wk = this.cmbTarget2.Text;
            this.cmbTarget2.Text = this.cmbTarget3.Text;
            this.cmbTarget3.Text = wk;
        }

        private void OpenDialog_DragEnter(object sender, DragEventArgs e)
        {
            var fileNames = getFileNames(e);
            // The drop effect stays at none unless at least one dropped entry exists on disk, so
            // OpenDialog_DragDrop only runs with a non-empty list.
            if (fileNames != null && fileNames.Any())
            {
                e.Effect = DragDropEffects.Copy;
            }
        }

        private string[] getFileNames(DragEventArgs e)
        {
            if (e.Data.GetDataPresent(DataFormats.FileDrop))
            {
                // Keeps only entries that exist as a file or directory; text data is split on
                // newlines first; with neither format present the result is null.
                return (e.Data.GetData(DataFormats.FileDrop) as string[]).Where(a => File.Exists(a) || Directory.Exists(a)).ToArray();
            }
            else if (e.Data.GetDataPresent(DataFormats.Text))
            {
                return (e.Data.GetData(DataFormats.Text) as string).Split("\n").Where(a => File.Exists(a) || Directory.Exists(a)).ToArray();
            }
            return null;
        }

        private void OpenDialog_DragDrop(object sender, DragEventArgs e)
        {
            var files = getFileNames(e);
            int fixedIndex = 0;
            // Dropped paths fill empty slots first; when none are empty they overwrite slots from
            // 0 upward, stopping after three. With slot 0 filled and A, B, C dropped: A goes to 1,
            // B to 2, C overwrites 0.
            foreach (var file in files)
            {
                bool isSet = false;
                for (int i = 0; i < 3; i++)
                {
                    if (string.IsNullOrEmpty(Model.GetTargetName(i)))
                    {
                        Model.SetTargetName(i, file);
                        isSet = true;
                        break;
                    }
                }

                if (isSet == true)
                {
                    continue;
                }
                else
                {
                    Model.SetTargetName(fixedIndex, file);
                    fixedIndex++;
                    if (fixedIndex == 3) { break; }
                }
            }
            // Mono's bindings do not follow INotifyPropertyChanged, so the paths are pushed to the boxes.
            bs.ResetBindings(false);
        }

        private void cmbTarget1_DragEnter(object sender, DragEventArgs e)
        {
            // These handlers are shared by all three boxes and accept only file-drop data.
            if (e.Data.GetDataPresent(DataFormats.FileDrop))
            {
                e.Effect = DragDropEffects.Copy;
            }
        }

        private void cmbTarget1_DragDrop(object sender, DragEventArgs e)
        {
            var cmb = sender as ComboBox;
            string[] files = (string[])e.Data.GetData(DataFormats.FileDrop, false);
            // The first dropped path goes into the box under the cursor, and WriteValue pushes it
            // to the model.
            cmb.Text = files.FirstOrDefault();
            cmb.DataBindings["Text"].WriteValue();
        }

        private void panel1_MouseDown(object sender, MouseEventArgs e)
        {
            // フォームサイズ操作
            if (panel1.Cursor == Cursors.SizeNWSE)
            {
                SetCapture(panel1.Handle);
                ReleaseCapture();
                int mode = 0;
                // mode adds 1 within 10 px of the left edge and 2 within 10 px of the right edge;
                // a press at x 495 on a 500-wide panel gives SC_SIZE | 2.
                if (e.X < 10) { mode += 1; }
                if (panel1.Width - 10 < e.X) { mode += 2; }
                SendMessage(panel1.Handle, WM_SYSCOMMAND, SC_SIZE | mode, 0);
                return;
            }

            // 移動
            if (e.Button == MouseButtons.Left)
            {
                _isDraging = true;
                _diffPoint = e.Location;
            }
        }

        private void panel1_MouseMove(object sender, MouseEventArgs e)
        {
            if (_isDraging)
            {
                // Keeps the press point under the cursor: panel at (100, 80), pressed at (20, 15),
                // mouse now at (30, 15) gives (110, 80); coordinates below 0 are clamped to 0.
                int X = panel1.Location.X + e.X - _diffPoint.Value.X;
                int Y = panel1.Location.Y + e.Y - _diffPoint.Value.Y;

                if (X <= 0) { X = 0; }
                if (Y <= 0) { Y = 0; }

                //移動場所を反映
                panel1.Location = new Point(X, Y);
            }
            else
            {
                // Within 10 px of the bottom-right corner the cursor turns diagonal, which arms
                // the resize on the next press.
                if (panel1.Width - 10 < e.X && panel1.Height - 10 < e.Y) { panel1.Cursor = Cursors.SizeNWSE; }
                else { panel1.Cursor = Cursors.SizeAll; }
            }

        }

        private void panel1_MouseUp(object sender, MouseEventArgs e)
        {
            _isDraging = false;
        }

        private void OpenForm_Load(object sender, EventArgs e)
        {
            Icon = Icon.Clone() as System.Drawing.Icon;
        }

        private void OpenForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Hides the form and detaches it from its parent control as it closes.
            this.Hide();
            this.Parent = null;
        }
    }
}
