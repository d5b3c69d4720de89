// Stand-in for Lucene.Net 1.x Lucene.Net.Documents.Field and its factory methods: Keyword
// (stored, indexed as one term), Text (stored, tokenized) and UnStored (tokenized, not stored),
// made as the Lucene.Net 4.8 fields of the same kind.
extern alias L48;
using L48Documents = L48::Lucene.Net.Documents;

namespace Lucene.Net.Documents
{
    public sealed class Field
    {
        internal L48Documents.Field Inner { get; private set; }

        private Field(L48Documents.Field inner)
        {
            Inner = inner;
        }

        public static Field Keyword(string name, string value)
        {
            return new Field(new L48Documents.StringField(name, value, L48Documents.Field.Store.YES));
        }

        public static Field Text(string name, string value)
        {
            return new Field(new L48Documents.TextField(name, value, L48Documents.Field.Store.YES));
        }

        public static Field UnStored(string name, string value)
        {
            return new Field(new L48Documents.TextField(name, value, L48Documents.Field.Store.NO));
        }
    }
}
