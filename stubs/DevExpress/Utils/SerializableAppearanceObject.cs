// Stand-in for the DevExpress WinForms suite (not served by any registry): SerializableAppearanceObject.
namespace DevExpress.Utils
{
    public class SerializableAppearanceObject : AppearanceObject
    {
        public SerializableAppearanceObject() { }
        public SerializableAppearanceObject(AppearanceObject source) : base(source) { }
    }
}
