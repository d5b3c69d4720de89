// Part of the VSTO stand-in (no public type of VSTO): what the VSTO runtime does when a host
// application loads an add-in. Start makes the add-in's ThisAddIn with a factory and the host's
// services (the application, which the generated code takes with GetHostItem) and runs its entry
// point: Initialize, data bindings, FinishInitialization (Ribbon XML object, Startup, designer
// ribbons). Stop is the host closing: OnShutdown (Shutdown).
using System;
using Microsoft.VisualStudio.Tools.Applications.Runtime;

namespace Microsoft.Office.Tools
{
    public static class AddInRuntime
    {
        private class HostServices : IServiceProvider
        {
            private readonly object application;
            public HostServices(object application) { this.application = application; }
            public object GetService(Type serviceType) => serviceType.IsInstanceOfType(application) ? application : null;
        }

        public static T Start<T>(object application) where T : AddInBase
        {
            var services = new HostServices(application);
            var addIn = (T)Activator.CreateInstance(typeof(T), new HostFactory(), services);
            IEntryPoint entry = addIn;
            entry.Initialize(services);
            entry.InitializeDataBindings();
            entry.FinishInitialization();
            return addIn;
        }

        public static void Stop(AddInBase addIn) => ((IEntryPoint)addIn).OnShutdown();
    }
}
