// Stand-in for a PDF-XChange editor parameter tree (ICab, CoAUX_Cab): named children, each with a value.
using System.Collections.Generic;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class Cab : ICab, CoAUX_Cab
    {
        public readonly Dictionary<string, Cab> Children = new Dictionary<string, Cab>();
        public readonly List<Cab> Items = new List<Cab>();

        public CoAUX_Cab Root(string path = null) { return string.IsNullOrEmpty(path) ? this : this[path]; }

        /// <summary>The child at a path such as "Options" or "Color.JPEGQuality" (made when missing).</summary>
        public CoAUX_Cab this[string name]
        {
            get
            {
                Cab node = this;
                foreach (string part in name.Split('.'))
                {
                    Cab child;
                    if (!node.Children.TryGetValue(part, out child))
                        node.Children[part] = child = new Cab();
                    node = child;
                }
                return node;
            }
        }

        public object v { get; set; }

        public CoAUX_Cab Add(CabDataTypeID type = CabDataTypeID.dt_Unknown)
        {
            var item = new Cab();
            Items.Add(item);
            return item;
        }

        public object Value(string path) { return ((Cab)this[path]).v; }
    }
}
