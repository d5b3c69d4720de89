// Stand-in for Lucene.Net 1.x Lucene.Net.Analysis.Analyzer: what turns field text into terms.
// It carries the Lucene.Net 4.8 analyzer that does the work.
extern alias L48;

namespace Lucene.Net.Analysis
{
    public abstract class Analyzer
    {
        internal abstract L48::Lucene.Net.Analysis.Analyzer Inner { get; }
    }
}
