// Stand-in for Microsoft.Web.Administration.ManagedPipelineMode: how an application pool runs ASP.NET.
namespace Microsoft.Web.Administration
{
    public enum ManagedPipelineMode
    {
        Integrated = 0,
        Classic = 1
    }
}
