// Stand-in for a PDF-XChange editor operation (IOperation). "op.document.optimize" writes the input documents
// again with compressed streams (PDFsharp); "op.annots.addNew" has nothing left to do (InsertNewAnnot already put
// the annotation on its page); other operations (OCR) belong to plug-ins this host does not have.
using System;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class Operation : IOperation
    {
        private readonly string name;
        private readonly Cab parameters = new Cab();

        public Operation(string name) { this.name = name; }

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
                    break;
                default:
                    throw new NotSupportedException("The operation " + name + " needs a plug-in this editor does not have.");
            }
        }
    }
}
