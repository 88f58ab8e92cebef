/*
 * A tab control that draws its own tab headers and lets project tabs be marked with Ctrl+click. A
 * left click without Ctrl clears every mark. A right click keeps the marks only if the clicked tab
 * is marked, then selects that tab and shows HeaderMenu at the pointer. Header colours come from
 * each TabPageProject's HasError and MultiSelected, which forward to its page model, so a Refresh
 * after changing them redraws the headers.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace ExcelDiff.Views.Controls
{
    [System.ComponentModel.DesignerCategory("Code")]
    public class TabControlMenu : TabControl
    {
        /// <summary>
        /// Shown on a right-click; when null, no menu appears.
        /// </summary>
        public ContextMenuStrip HeaderMenu { get; set; }

        public TabControlMenu()
        {
            // OwnerDrawFixed makes DrawItem fire once for each tab header, which
            // TabControlMenu_DrawItem handles.
            this.DrawMode = TabDrawMode.OwnerDrawFixed;
            this.DrawItem += new DrawItemEventHandler(TabControlMenu_DrawItem);
        }

        public TabPageProject SelectedTabProject
        {
            get
            {
                // The cast throws if the selected tab is some other TabPage type, and gives null
                // when no tab is selected.
                return (TabPageProject)SelectedTab;
            }
        }

        public TabPageProject[] TabPagesProject
        {
            get
            {
                // Skips pages that are not TabPageProject, so its indices match TabPages only when
                // every page is a project page.
                return TabPages.OfType<TabPageProject>().ToArray();
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Right)
            {
                // Right-clicking keeps an existing multi-selection if the clicked tab is part of
                // it. Otherwise all marks are cleared before the menu opens.
                int selectedIndex = getClickTabIndex(e.Location);
                var clickedTab = selectedIndex >= 0 ? TabPages[selectedIndex] as TabPageProject : null;
                if (clickedTab == null || !clickedTab.MultiSelected)
                {
                    TabPagesProject.ToList().ForEach(a => a.MultiSelected = false);
                }

                // Repaints before changing the selection so that cleared marks disappear from the
                // headers.
                this.Refresh();
                SelectedIndex = selectedIndex;
                if (HeaderMenu != null)
                {
                    HeaderMenu.Show(this, e.Location);
                }
            }
            else if (e.Button == MouseButtons.Left)
            {
                if ((Control.ModifierKeys & Keys.Control) == Keys.Control)
                {
                    // clickIndex is a TabPages index used on TabPagesProject, which holds only
                    // while every page is a TabPageProject.
                    int clickIndex = getClickTabIndex(e.Location);
                    if (clickIndex >= 0)
                    {
                        TabPagesProject[clickIndex].MultiSelected = !TabPagesProject[clickIndex].MultiSelected;
                        this.Refresh();
                    }
                }
                else
                {
                    TabPagesProject.ToList().ForEach(a => a.MultiSelected = false);
                }
            }
            base.OnMouseUp(e);
        }

        /// <summary>
        /// Returns the index of the first tab whose header rectangle contains the point, or -1 when
        /// the point is over no header, such as the page body.
        /// </summary>
        private int getClickTabIndex(Point location)
        {
            for (int i = 0; i < this.TabCount; i++)
            {
                if (this.GetTabRect(i).Contains(location))
                {
                    return i;
                }
            }
            return -1;
        }

        private void TabControlMenu_DrawItem(object sender, DrawItemEventArgs e)
        {
            TabPage page = this.TabPages[e.Index];
            TabPageProject pageProject = page as TabPageProject;
            if (pageProject == null)
            {
                return;
            }
            // 各タブの領域
            Rectangle r = this.GetTabRect(e.Index);
            SolidBrush backBrush, foreBrush;
            // An error (red) wins over multi-selection (blue), which wins over the normal look.
            if (pageProject.HasError)
            {
                backBrush = new SolidBrush(Color.Red);
                foreBrush = new SolidBrush(Color.White);
            }
            else if (pageProject.MultiSelected)
            {
                backBrush = new SolidBrush(Color.Blue);
                foreBrush = new SolidBrush(Color.White);
            }
            else
            {
                backBrush = new SolidBrush(SystemColors.Control);
                if (Convert.ToBoolean(e.State & DrawItemState.Selected))
                {

                    foreBrush = new SolidBrush(SystemColors.ControlText);
                    // Only the selected normal tab is enlarged, by 2 pixels on each side, so an
                    // 80x20 header becomes 84x24.
                    r.Inflate(2, 2);
                }
                else
                {
                    foreBrush = new SolidBrush(Color.Gray);
                }
            }

            // Side tabs are drawn by moving the origin to the tab centre and rotating 270 degrees
            // (left) or 90 degrees (right). The rectangle is then rebuilt around the origin with
            // width and height swapped. For example, r at (0,10) sized 20x80 has centre (10,50)
            // and becomes (-40,-10) sized 80x20.
            if (this.Alignment == TabAlignment.Left || this.Alignment == TabAlignment.Right)
            {
                float angle = 90.0f;
                if (this.Alignment == TabAlignment.Left)
                    angle = 270.0f;
                PointF pt = new PointF(
                    (float)(r.Left + r.Width / 2),
                    (float)(r.Top + r.Height / 2));
                e.Graphics.TranslateTransform(pt.X, pt.Y);
                e.Graphics.RotateTransform(angle);
                r = new Rectangle(-r.Height / 2, -r.Width / 2, r.Height, r.Width);
            }

            e.Graphics.FillRectangle(backBrush, r);

            //文字列の描画
            StringFormat sf = new StringFormat();
            sf.Alignment = StringAlignment.Center;
            sf.LineAlignment = StringAlignment.Center;
            e.Graphics.DrawString(pageProject.Text, e.Font, foreBrush, r, sf);
            // Clears the rotation so the next tab is drawn without a transform.
            e.Graphics.ResetTransform();

            // The brushes are created on every call, so they are disposed here.
            backBrush.Dispose();
            foreBrush.Dispose();
        }
    }
}
