// Stand-in for Microsoft.VisualStudio.Tools.Applications.Runtime.IEntryPoint: what the VSTO runtime
// calls on an add-in it loads, in this order (then OnShutdown when the host closes).
using System;

namespace Microsoft.VisualStudio.Tools.Applications.Runtime
{
    public interface IEntryPoint
    {
        void Initialize(IServiceProvider hostContext);
        void InitializeDataBindings();
        void FinishInitialization();
        void OnShutdown();
    }
}
