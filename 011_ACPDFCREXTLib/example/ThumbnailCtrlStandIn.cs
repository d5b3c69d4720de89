// Stands in for the PDF creator ActiveX's thumbnail control (native, Windows only): it is the
// connection point container the interop's event provider advises, and fires the control's events.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using ACPDFCREXTLib;

namespace ACPDFCREXTLibExample
{
	class ThumbnailCtrlStandIn : IConnectionPointContainer, IConnectionPoint
	{
		const int CONNECT_E_NOCONNECTION = unchecked((int)0x80040200);
		readonly Dictionary<int, _IacThumbnailCtrlEvents> sinks = new Dictionary<int, _IacThumbnailCtrlEvents>();
		int nextCookie = 1;

		public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
		{
			if (riid != typeof(_IacThumbnailCtrlEvents).GUID)
				throw new COMException("no such connection point", CONNECT_E_NOCONNECTION);
			ppCP = this;
		}

		public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotImplementedException(); }

		public void Advise(object pUnkSink, out int pdwCookie)
		{
			pdwCookie = nextCookie++;
			sinks.Add(pdwCookie, (_IacThumbnailCtrlEvents)pUnkSink);
		}

		public void Unadvise(int dwCookie)
		{
			if (!sinks.Remove(dwCookie))
				throw new COMException("not advised", CONNECT_E_NOCONNECTION);
		}

		public void GetConnectionInterface(out Guid pIID) { pIID = typeof(_IacThumbnailCtrlEvents).GUID; }

		public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { ppCPC = this; }

		public void EnumConnections(out IEnumConnections ppEnum) { throw new NotImplementedException(); }

		public int Connections { get { return sinks.Count; } }

		/// <summary>A click on a page thumbnail: any sink may veto (Continue = 0); otherwise the page is selected.</summary>
		public bool ClickThumb(int page)
		{
			int cont = 1;
			foreach (var sink in new List<_IacThumbnailCtrlEvents>(sinks.Values))
				sink.ThumbActivated(page, ref cont);
			if (cont == 0)
				return false;
			foreach (var sink in new List<_IacThumbnailCtrlEvents>(sinks.Values))
				sink.ThumbSelected(page);
			return true;
		}

		/// <summary>The Delete key on selected thumbnails: the pages go only if no sink vetoes.</summary>
		public bool PressDelete()
		{
			int cont = 1;
			foreach (var sink in new List<_IacThumbnailCtrlEvents>(sinks.Values))
				sink.DeleteSelectedPages(ref cont);
			return cont != 0;
		}
	}
}
