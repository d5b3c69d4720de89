// Part of the Office stand-in: raises a host event to each handler the way Office does for COM
// event sinks, so an exception thrown by one add-in handler is dropped (written to the standard
// error) and does not reach the host or the other handlers.
using System;

namespace Microsoft.Office.Core
{
    public static class HostEvents
    {
        public static void Raise(Delegate handlers, params object[] args)
        {
            if (handlers == null) return;
            foreach (Delegate d in handlers.GetInvocationList())
            {
                try
                {
                    object[] one = (object[])args.Clone();
                    d.DynamicInvoke(one);
                    Array.Copy(one, args, args.Length);
                }
                catch (Exception ex)
                {
                    Console.Error.WriteLine("Add-in event handler failed: " + (ex.InnerException ?? ex).Message);
                }
            }
        }
    }
}
