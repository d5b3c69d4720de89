// Stand-in for the DevExpress WinForms suite (not served by any registry): AppearanceOptions.
namespace DevExpress.Utils
{
    /// <summary>Which settings of an appearance are in force.</summary>
    public class AppearanceOptions
    {
        internal System.Action Changed;
        bool useFont, useForeColor, useBackColor, useBorderColor, useTextOptions, useImage, useImageAlign;
        public bool UseFont { get => useFont; set { useFont = value; Changed?.Invoke(); } }
        public bool UseForeColor { get => useForeColor; set { useForeColor = value; Changed?.Invoke(); } }
        public bool UseBackColor { get => useBackColor; set { useBackColor = value; Changed?.Invoke(); } }
        public bool UseBorderColor { get => useBorderColor; set { useBorderColor = value; Changed?.Invoke(); } }
        public bool UseTextOptions { get => useTextOptions; set { useTextOptions = value; Changed?.Invoke(); } }
        public bool UseImage { get => useImage; set { useImage = value; Changed?.Invoke(); } }
        public bool UseImageAlign { get => useImageAlign; set { useImageAlign = value; Changed?.Invoke(); } }

        public void Assign(AppearanceOptions source)
        {
            if (source == null) return;
            useFont = source.useFont; useForeColor = source.useForeColor; useBackColor = source.useBackColor;
            useBorderColor = source.useBorderColor; useTextOptions = source.useTextOptions; useImage = source.useImage; useImageAlign = source.useImageAlign;
            Changed?.Invoke();
        }
    }
}
