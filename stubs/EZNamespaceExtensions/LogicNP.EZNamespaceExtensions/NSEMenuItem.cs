// Stand-in for the kit's context menu item: its text, verb and help text.
namespace LogicNP.EZNamespaceExtensions
{
    public class NSEMenuItem
    {
        internal NSEMenuItem(string text, string verb, string helpText)
        {
            Text = text;
            Verb = verb;
            HelpText = helpText;
        }

        public string Text { get; private set; }
        public string Verb { get; private set; }
        public string HelpText { get; private set; }
    }
}
