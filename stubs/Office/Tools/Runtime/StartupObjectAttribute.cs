// Stand-in for Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute: marks the
// class the VSTO runtime starts (the add-in's ThisAddIn).
using System;

namespace Microsoft.VisualStudio.Tools.Applications.Runtime
{
    [AttributeUsage(AttributeTargets.Class)]
    public sealed class StartupObjectAttribute : Attribute
    {
        public StartupObjectAttribute(int index) { Index = index; }
        public int Index { get; }
    }
}
