// Stand-in for a PDF-XChange editor operation (IOperation). "op.document.optimize" writes the input documents
// again with compressed streams (PDFsharp); "op.annots.addNew" shows the page again (InsertNewAnnot already put
// the annotation on it); other operations (OCR, op.document.OCRPages2) belong to plug-ins this host does not
// have: they fail, naming the operation.
using System;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class Operation : IOperation
    {
        private readonly string name;
        private readonly EditorHost host;
        private readonly Cab parameters = new Cab();

        public Operation(string name, EditorHost host = null)
        {
            this.name = name;
            this.host = host;
        }

        public ICab Params { get { return parameters; } }

        public void Do(int flags = 0)
        {
            switch (name)
            {
                case "op.document.optimize":
                    Cab input = (Cab)parameters["Input"];
                    foreach (Cab item in input.Items)
                        if (item.v is PxcDocument)
                            ((PxcDocument)item.v).Compress();
                    break;
                case "op.annots.addNew":
                    if (host != null && host.DocumentChanged != null)
                        host.DocumentChanged();
                    break;
                default:
                    throw new NotSupportedException("The operation " + name + " needs a plug-in this editor does not have.");
            }
        }
    }
}
