// Stand-in for LogicNP.EZNamespaceExtensions.NSEShellView: a folder's custom view, a WinForms user control the
// shell puts into its window. The extension fills it when it is created and on a refresh, reports the items
// selected in it, and tells the window about a default command (double click) and selection changes (which
// enable an Open/Save dialog's OK button). CreateViewWindow is IShellView::CreateViewWindow, what Explorer calls.
using System.Windows.Forms;

namespace LogicNP.EZNamespaceExtensions
{
    public class NSEShellView : UserControl
    {
        /// <summary>The window showing the view (given to the folder's CreateViewObject).</summary>
        internal IShellBrowser Browser;

        /// <summary>The view's window exists: fill it. False refuses the view.</summary>
        public virtual bool OnCreateView()
        {
            return true;
        }

        /// <summary>The shell asks the view to show the folder's contents anew (F5).</summary>
        public virtual void OnRefresh()
        {
        }

        /// <summary>The view's items of a kind (the selected ones).</summary>
        public virtual NSEItem[] GetItems(ShellViewItems itemType)
        {
            return new NSEItem[0];
        }

        /// <summary>Asks the window to run its default command on the selection; true when the window handled it.</summary>
        protected bool NotifyExecuteDefaultCommand()
        {
            return Browser != null && Browser.OnDefaultCommand(this);
        }

        /// <summary>Tells the window (a common dialog) what is selected now.</summary>
        protected void NotifyStateChanged(CommonDialogNotificationState state)
        {
            if (Browser != null)
                Browser.OnStateChange(this, state);
        }

        /// <summary>IShellView::CreateViewWindow: puts the view into the window's area and has the extension fill it.</summary>
        public void CreateViewWindow(Control parent)
        {
            Dock = DockStyle.Fill;
            parent.Controls.Add(this);
            if (!OnCreateView())
            {
                parent.Controls.Remove(this);
                throw new System.InvalidOperationException("The extension refused its view.");
            }
        }
    }
}
