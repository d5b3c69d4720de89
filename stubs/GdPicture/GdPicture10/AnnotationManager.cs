// Stand-in for GdPicture's GdPicture10.AnnotationManager: the annotations of the page a viewer shows.
using System;
using System.Collections.Generic;
using GdPicture10.Annotations;

namespace GdPicture10
{
    public class AnnotationManager : IDisposable
    {
        internal readonly List<Annotation> Items = new List<Annotation>();

        public int GetAnnotationCount() { return Items.Count; }

        public Annotation GetAnnotationFromIdx(int idx) { return idx >= 0 && idx < Items.Count ? Items[idx] : null; }

        public void Dispose() { }
    }
}
