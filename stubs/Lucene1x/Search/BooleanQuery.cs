// Stand-in for Lucene.Net 1.x Lucene.Net.Search.BooleanQuery: a query of clauses, held as a
// Lucene.Net 4.8 BooleanQuery.
extern alias L48;

namespace Lucene.Net.Search
{
    public class BooleanQuery
    {
        internal L48::Lucene.Net.Search.BooleanQuery Inner { get; } = new L48::Lucene.Net.Search.BooleanQuery();
    }
}
