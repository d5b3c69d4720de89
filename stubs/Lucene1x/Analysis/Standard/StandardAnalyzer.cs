// Stand-in for Lucene.Net 1.x Lucene.Net.Analysis.Standard.StandardAnalyzer: the grammar-based
// tokenizer with lower-casing and the English stop words, handed on to Lucene.Net 4.8's.
extern alias L48;

namespace Lucene.Net.Analysis.Standard
{
    public class StandardAnalyzer : Analyzer
    {
        private readonly L48::Lucene.Net.Analysis.Standard.StandardAnalyzer inner =
            new L48::Lucene.Net.Analysis.Standard.StandardAnalyzer(L48::Lucene.Net.Util.LuceneVersion.LUCENE_48);

        internal override L48::Lucene.Net.Analysis.Analyzer Inner { get { return inner; } }
    }
}
