// Stand-in for Microsoft.Office.Core.CommandBarControl: a control on a command bar (menu entry or
// toolbar button) with its caption, tag, state and place on its bar.
namespace Microsoft.Office.Core
{
    public class CommandBarControl
    {
        public string Caption { get; set; } = "";
        public string Tag { get; set; } = "";
        public string TooltipText { get; set; } = "";
        public string OnAction { get; set; } = "";
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public bool BeginGroup { get; set; }
        public int Id { get; set; } = 1;
        public bool Temporary { get; set; }
        public MsoControlType Type { get; internal set; }
        /// <summary>The bar the control stands on.</summary>
        public CommandBar Parent { get; internal set; }

        /// <summary>Takes the control off its bar.</summary>
        public void Delete(object Temporary = null)
        {
            if (Parent != null) Parent.Controls.Remove(this);
            Parent = null;
        }

        /// <summary>Does what clicking the control does (nothing for a control without an action).</summary>
        public virtual void Execute() { }
    }
}
