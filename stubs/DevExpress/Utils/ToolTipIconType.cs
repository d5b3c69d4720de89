// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipIconType.
namespace DevExpress.Utils
{
    public enum ToolTipIconType { None = 0, Application, Asterisk, Error, Exclamation, Hand, Information, Question, Warning, WindLogo }
}
