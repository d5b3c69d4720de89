// Stand-in for the PDF-XChange editor ActiveX: the string objects IPXV_Inst.CreateString makes.
namespace PDFXEdit
{
    internal sealed class SdkString : IString
    {
        public SdkString(string value) { Value = value; }
        public string Value { get; set; }
        public override string ToString() { return Value; }
    }
}
