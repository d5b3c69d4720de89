// Stand-in for Microsoft.Office.Core.CommandBarPopup: a menu entry that opens its own command bar.
namespace Microsoft.Office.Core
{
    public class CommandBarPopup : CommandBarControl
    {
        public CommandBarPopup()
        {
            CommandBar = new CommandBar("");
        }

        /// <summary>The bar the popup opens.</summary>
        public CommandBar CommandBar { get; }

        public CommandBarControls Controls => CommandBar.Controls;
    }
}
