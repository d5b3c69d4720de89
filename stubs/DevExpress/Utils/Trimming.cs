// Stand-in for the DevExpress WinForms suite (not served by any registry): Trimming.
namespace DevExpress.Utils
{
    public enum Trimming { Default = 0, None = 1, Character = 2, Word = 3, EllipsisCharacter = 4, EllipsisWord = 5, EllipsisPath = 6 }
}
