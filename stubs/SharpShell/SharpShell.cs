// Stand-in for SharpShell, the library through which Windows Explorer loads a .NET shell context-menu
// extension. There is no Explorer or COM here: the members ExcelDiffShell uses, plus the calls Explorer
// makes on a context-menu extension (hand in the selected paths, ask for the menu, click an item) as
// plain methods a host can call.
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace SharpShell.Attributes
{
    /// <summary>How the associations of a shell extension are read.</summary>
    public enum AssociationType
    {
        /// <summary>The associations are file extensions; the extension is registered for each one's file class.</summary>
        ClassOfExtension,
    }

    /// <summary>The file types a shell extension is registered for.</summary>
    [System.AttributeUsage(System.AttributeTargets.Class)]
    public class COMServerAssociationAttribute : System.Attribute
    {
        public COMServerAssociationAttribute(AssociationType associationType, params string[] associations)
        {
        }
    }
}

namespace SharpShell.SharpContextMenu
{
    /// <summary>Base of a context-menu extension.</summary>
    public abstract class SharpContextMenu
    {
        /// <summary>The paths of the items selected in Explorer.</summary>
        protected IEnumerable<string> SelectedItemPaths { get; private set; } = Enumerable.Empty<string>();

        /// <summary>Whether the menu is shown for the current selection.</summary>
        protected abstract bool CanShowMenu();

        /// <summary>Builds the menu shown for the current selection.</summary>
        protected abstract ContextMenuStrip CreateMenu();

        /// <summary>Explorer's IShellExtInit.Initialize: hands in the selected paths.</summary>
        public void Initialize(IEnumerable<string> selectedItemPaths)
        {
            SelectedItemPaths = selectedItemPaths.ToList();
        }

        /// <summary>Explorer's IContextMenu.QueryContextMenu: the menu to show, or null when none is shown.</summary>
        public ContextMenuStrip QueryContextMenu()
        {
            return CanShowMenu() ? CreateMenu() : null;
        }

        /// <summary>Explorer's IContextMenu.InvokeCommand: the user clicked this item of the menu.</summary>
        public void InvokeCommand(ToolStripItem item)
        {
            item.PerformClick();
        }
    }
}
