// Stand-in for Lucene.Net 1.x Lucene.Net.Index.Term: a field name and one word of it.
extern alias L48;

namespace Lucene.Net.Index
{
    public sealed class Term
    {
        internal L48::Lucene.Net.Index.Term Inner { get; private set; }

        public Term(string fld, string text)
        {
            Inner = new L48::Lucene.Net.Index.Term(fld, text);
        }
    }
}
