/*
 * Builds a type-to-filter document lookup with two columns and sets it and its embedded grid
 * through the two property wrappers. It then prints values read back from the lookup and its grid,
 * so the console shows whether each setting reached the control. It ends by listing the grid
 * wrapper's browsable Accessibility properties, as a page designer would.
 */
using System;
using System.ComponentModel;
using DevExpress.Web.ASPxEditors;
using DevExpress.Web.ASPxGridLookup;
using DevExpress.Web.ASPxGridLookup.Internal;
using DevExpress.Web.ASPxGridView;

namespace GridLookupExample
{
	static class Program
	{
		static void Main()
		{
			// A page's grid lookup of documents: one pick, filtered as the user types.
			var lookup = new ASPxGridLookup();
			var properties = new GridLookupProperties(lookup);
			lookup.GridView.DataColumns.Add(new GridViewDataColumn("FILENAME"));
			lookup.GridView.DataColumns.Add(new GridViewDataColumn("OWNER"));

			properties.SelectionMode = GridLookupSelectionMode.Single;
			properties.IncrementalFilteringMode = IncrementalFilteringMode.Contains;
			// The delay is in milliseconds, as the printed line labels it.
			properties.IncrementalFilteringDelay = 300;
			properties.TextFormatString = "{0} ({1})";

			var grid = new GridViewProperties(lookup.GridView);
			grid.Caption = "Documents";
			grid.EnableCallBacks = false;
			grid.PreviewFieldName = "DESCRIPTION";

			// The grid's own single-row flag is printed beside the wrapper's mode to show what
			// single selection sets on the grid.
			Console.WriteLine("SelectionMode: " + properties.SelectionMode + ", grid single row only: " + lookup.GridView.SettingsBehavior.AllowSelectSingleRowOnly);
			Console.WriteLine("IncrementalFilteringMode: " + properties.IncrementalFilteringMode + ", delay " + properties.IncrementalFilteringDelay + " ms");
			// Prints the filter the grid builds for the typed text "inv".
			Console.WriteLine("filter for \"inv\": " + lookup.GridView.FilterExpressionCreator.CreateFilterExpression("inv"));
			Console.WriteLine("TextFormatString: " + properties.TextFormatString + ", MultiTextSeparator: " + properties.MultiTextSeparator);
			// Only the type name of the events object is printed, not its handlers.
			Console.WriteLine("client-side events: " + properties.ClientSideEvents.GetType().Name);
			Console.WriteLine("grid caption: " + lookup.GridView.Caption + ", callbacks: " + lookup.GridView.EnableCallBacks + ", preview field: " + lookup.GridView.PreviewFieldName);

			// What a page designer lists for the embedded grid (category, name, value).
			foreach (PropertyDescriptor d in TypeDescriptor.GetProperties(grid))
				if (d.IsBrowsable && d.Category == "Accessibility")
					Console.WriteLine("  [" + d.Category + "] " + d.Name + " = " + d.GetValue(grid) + "  (" + d.Description + ")");
		}
	}
}
