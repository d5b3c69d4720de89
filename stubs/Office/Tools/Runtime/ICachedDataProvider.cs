// Stand-in for VSTO's cached-data host (AddInBase.DataHost): the data an add-in keeps in its
// document. Add-ins here keep none, so DataHost is Nothing and the generated code skips it.
namespace Microsoft.VisualStudio.Tools.Applications.Runtime
{
    public interface ICachedDataProvider
    {
        bool IsCacheInitialized { get; }
        void FillCachedData(object hostItem);
        void StartCaching(object hostItem, string memberName);
        void StopCaching(object hostItem, string memberName);
        bool IsCached(object hostItem, string memberName);
        bool NeedsFill(object hostItem, string memberName);
    }
}
