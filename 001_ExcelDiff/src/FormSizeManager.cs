using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace ExcelDiff
{
	/// <summary>
	/// Keeps a form's normal bounds and window state up to date as the user moves and sizes it, and
	/// restores them at start. The caller loads WindowPosition and WindowState before Initialize and
	/// saves them when the form closes.
	/// </summary>
	public class FormSizeManager
	{
		private readonly Form form;

		/// <summary>
		/// The bounds of the form in the normal state; empty when none is known.
		/// </summary>
		public Rectangle WindowPosition { get; set; }

		/// <summary>
		/// Normal or Maximized; a minimised form is kept as the state it had before.
		/// </summary>
		public FormWindowState WindowState { get; set; } = FormWindowState.Normal;

		public FormSizeManager(Form form)
		{
			this.form = form;
		}

		/// <summary>
		/// Applies the stored geometry when it lies on a screen, then follows the form's changes.
		/// </summary>
		public void Initialize()
		{
			if (!WindowPosition.IsEmpty && Screen.AllScreens.Any(a => a.WorkingArea.IntersectsWith(WindowPosition))) {
				form.StartPosition = FormStartPosition.Manual;
				form.Bounds = WindowPosition;
			}
			if (WindowState == FormWindowState.Maximized) {
				form.WindowState = FormWindowState.Maximized;
			}
			form.Move += (s, e) => update();
			form.Resize += (s, e) => update();
		}

		private void update()
		{
			if (form.WindowState == FormWindowState.Normal) {
				WindowPosition = form.Bounds;
			}
			if (form.WindowState != FormWindowState.Minimized) {
				WindowState = form.WindowState;
			}
		}
	}
}
