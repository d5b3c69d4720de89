// Stand-in for Microsoft.Office.Tools.AddInBase: the base of a VSTO add-in's ThisAddIn. The VSTO
// runtime (the host example here) makes ThisAddIn(factory, services) and calls it through
// IEntryPoint: Initialize (the generated code takes the host application with GetHostItem), data
// bindings, then FinishInitialization (the Ribbon XML object of CreateRibbonExtensibilityObject is
// asked for before Startup, as VSTO does, and shown by CustomUI; OnStartup raises Startup, then the
// ribbons of CreateRibbonObjects load); OnShutdown raises Shutdown.
using System;
using System.ComponentModel;
using Microsoft.VisualStudio.Tools.Applications.Runtime;

namespace Microsoft.Office.Tools
{
    public class AddInBase : Component, IEntryPoint, ISupportInitialize
    {
        private IServiceProvider services;

        public AddInBase(Factory factory, IServiceProvider serviceProvider, string primaryCookie, string identifier)
        {
            Factory = factory;
            services = serviceProvider;
        }

        public Factory Factory { get; }
        public ICachedDataProvider DataHost => null;

        public event EventHandler Startup;
        public event EventHandler Shutdown;

        protected virtual void Initialize() { }
        protected virtual void InitializeDataBindings() { }
        protected virtual void FinishInitialization() { }
        protected virtual void OnStartup() { Startup?.Invoke(this, EventArgs.Empty); }
        protected virtual void OnShutdown() { Shutdown?.Invoke(this, EventArgs.Empty); }

        /// <summary>The ribbons the add-in shows (the designer's ribbons).</summary>
        protected virtual Ribbon.IRibbonExtension[] CreateRibbonObjects() => new Ribbon.IRibbonExtension[0];

        /// <summary>A ribbon written as Ribbon XML with callbacks; Nothing when the add-in has none.</summary>
        protected virtual Microsoft.Office.Core.IRibbonExtensibility CreateRibbonExtensibilityObject() => null;

        /// <summary>The host's object of that type and name (the Application) from the runtime's services.</summary>
        protected T GetHostItem<T>(Type type, string cookie) => (T)services.GetService(type);

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The ribbons loaded at start-up.</summary>
        public Ribbon.IRibbonExtension[] Ribbons { get; private set; } = new Ribbon.IRibbonExtension[0];
        /// <summary>The Ribbon XML object asked for at start-up, if any.</summary>
        public Microsoft.Office.Core.IRibbonExtensibility RibbonExtensibility { get; private set; }
        /// <summary>The host's showing of that Ribbon XML (Nothing without one); the host loads its ribbons into it.</summary>
        public Microsoft.Office.Core.CustomUIHost CustomUI { get; private set; }

        void IEntryPoint.Initialize(IServiceProvider hostContext)
        {
            if (hostContext != null) services = hostContext;
            Initialize();
        }

        void IEntryPoint.InitializeDataBindings() => InitializeDataBindings();

        void IEntryPoint.FinishInitialization()
        {
            RibbonExtensibility = CreateRibbonExtensibilityObject();
            if (RibbonExtensibility != null) CustomUI = new Microsoft.Office.Core.CustomUIHost(RibbonExtensibility);
            FinishInitialization();
            Ribbons = CreateRibbonObjects();
            foreach (Ribbon.IRibbonExtension r in Ribbons)
                (r as Ribbon.RibbonBase)?.RaiseLoad();
        }

        void IEntryPoint.OnShutdown() => OnShutdown();
    }
}
