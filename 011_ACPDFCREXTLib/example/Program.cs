using System;
using System.Runtime.InteropServices;
using ACPDFCREXTLib;

namespace ACPDFCREXTLibExample
{
	static class Program
	{
		static int Main()
		{
			var control = new ThumbnailCtrlStandIn();

			// On Windows `new acThumbnailCtrl()` gives a COM object and the runtime creates the
			// provider named by the event interface; with no COM here the example does that part.
			var info = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(typeof(_IacThumbnailCtrlEvents_Event), typeof(ComEventInterfaceAttribute));
			var events = (_IacThumbnailCtrlEvents_Event)Activator.CreateInstance(info.EventProvider, control);

			events.ThumbActivated += (int page, ref int Continue) =>
			{
				Console.WriteLine("ThumbActivated page " + page);
				if (page == 3)
					Continue = 0;
			};
			events.ThumbSelected += page => Console.WriteLine("ThumbSelected page " + page);
			events.DeleteSelectedPages += (ref int Continue) =>
			{
				Console.WriteLine("DeleteSelectedPages refused");
				Continue = 0;
			};
			Console.WriteLine("advised sinks: " + control.Connections);

			Console.WriteLine("click page 1 selected: " + control.ClickThumb(1));
			Console.WriteLine("click page 3 selected: " + control.ClickThumb(3));
			Console.WriteLine("delete done: " + control.PressDelete());

			((IDisposable)events).Dispose();
			Console.WriteLine("advised sinks after Dispose: " + control.Connections);
			return control.Connections == 0 ? 0 : 1;
		}
	}
}
