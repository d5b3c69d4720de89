/*
 * Holds the editor-level options of a grid lookup drop-down. Scalar options go through the base
 * class's named Get/Set helpers, each with a fixed default. Selection mode is not stored here; it
 * is read from the inner grid's single-row setting and written through the owning ASPxGridLookup.
 * A lazily created SelectionStrategyOwner supplies the selection strategy used for JSON selection
 * state.
 */
using System;
using System.Drawing.Design;
using System.Web.UI;
using DevExpress.Utils;
using DevExpress.Utils.Design;
using DevExpress.Web.ASPxClasses;
using DevExpress.Web.ASPxClasses.Internal;
using DevExpress.Web.ASPxEditors;

namespace DevExpress.Web.ASPxGridLookup.Internal {
	/// <summary>
	/// The owner passed to the constructor must be an ASPxGridLookup. GridLookup casts it directly,
	/// so any other owner throws InvalidCastException on first use.
	/// </summary>
	public class GridLookupProperties : DropDownEditPropertiesBase {
		internal const int DefaultIncrementalFilteringDelay = 500; 
		internal const IncrementalFilteringMode DefaultIncrementalFilteringMode = IncrementalFilteringMode.None;
		internal const string MultiTextSeparatorDefault = ";";
		/// <summary>
		/// Stays null until SelectionStrategy is first read, then is reused for the life of this
		/// object.
		/// </summary>
		SelectionStrategyOwner selectionStrategyOwner;
		public GridLookupProperties(IPropertiesOwner owner)
			: base(owner) {
		}
		public DropDownWindowStyle DropDownWindowStyle {
			get { return DropDownWindowStyleInternal; }
		}
		/// <summary>
		/// The getter and the setter pass the same default, 500, to the base helpers under the same
		/// key.
		/// </summary>
		public int IncrementalFilteringDelay {
			get { return GetIntProperty("IncrementalFilteringDelay", DefaultIncrementalFilteringDelay); }
			set { SetIntProperty("IncrementalFilteringDelay", DefaultIncrementalFilteringDelay, value); }
		}
		public IncrementalFilteringMode IncrementalFilteringMode {
			get { return (IncrementalFilteringMode)GetEnumProperty("IncrementalFilteringMode", DefaultIncrementalFilteringMode); }
			// The setter stores the new mode first and then has the lookup assign a new expression
			// creator to the grid, so the creator is rebuilt after the value has changed.
			set {
				SetEnumProperty("IncrementalFilteringMode", DefaultIncrementalFilteringMode, value);
				OnIncrementalFilteringModeChanged();
			}
		}
		public string TextFormatString {
			get { return GetStringProperty("TextFormatString", ""); }
			set { SetStringProperty("TextFormatString", "", value); }
		}
		public GridLookupSelectionMode SelectionMode {
			// This is derived on every read: true for AllowSelectSingleRowOnly gives Single, and
			// anything else gives Multiple. The setter therefore only takes effect through
			// whatever SetGridViewSelectionMode changes on the grid.
			get {
				if(GridView.SettingsBehavior.AllowSelectSingleRowOnly)
					return GridLookupSelectionMode.Single;
				return GridLookupSelectionMode.Multiple;
			}
			set { GridLookup.SetGridViewSelectionMode(value); }
		}
		public GridLookupClientSideEvents ClientSideEvents {
			// The as-cast yields null if the base events object is not a
			// GridLookupClientSideEvents. CreateClientSideEvents below supplies that type.
			get { return base.ClientSideEvents as GridLookupClientSideEvents; }
		}
		public string MultiTextSeparator {
			get { return GetStringProperty("MultiTextSeparator", MultiTextSeparatorDefault); }
			set { SetStringProperty("MultiTextSeparator", MultiTextSeparatorDefault, value); }
		}
		protected internal ASPxGridLookup GridLookup {
			get { return (ASPxGridLookup)Owner; }
		}
		protected internal GridViewWrapper GridView {
			get { return GridLookup.GridView; }
		}
		protected internal SelectionStrategyBase SelectionStrategy {
			get {
				if(selectionStrategyOwner == null)
					selectionStrategyOwner = new SelectionStrategyOwner(this);
				return selectionStrategyOwner.SelectionStrategy;
			}
		}
		protected internal bool MultiSelect {
			// Follows SelectionMode, so it reflects the grid's AllowSelectSingleRowOnly flag at
			// the moment it is read.
			get { return SelectionMode == GridLookupSelectionMode.Multiple; } 
		}
		protected override ASPxEditBase CreateEditInstance() {
			return new ASPxGridLookup();
		}
		protected override EditClientSideEventsBase CreateClientSideEvents() {
			return new GridLookupClientSideEvents(this);
		}
		protected void OnIncrementalFilteringModeChanged() {
			GridLookup.AssingNewExpressionCreatorToGridView(GridView);
		}
		/// <summary>
		/// A null or empty TextFormatString falls back to DefaultTextFormatString. For example, ""
		/// uses the computed default, while "{0}" is returned as is.
		/// </summary>
		protected internal string GetTextFormatString() {
			if(!string.IsNullOrEmpty(TextFormatString))
				return TextFormatString;
			return DefaultTextFormatString;
		}
		protected internal string DefaultTextFormatString {
			// Recomputed on each read from the grid's current data column count and the
			// right-to-left flag, so adding columns changes the result.
			get { return CommonUtils.GetDefaultTextFormatString(GridView.DataColumns.Count, this.IsRightToLeft()); }
		}
		protected internal AppearanceStyleBase GetDefaultDropDownWindowStyle() {
			return GetDefaultDropDownWindowStyleInternal();
		}
		protected internal string GetSelectionStateJSON() {
			return SelectionStrategy.GetSelectionStateJSON();
		}
	}
}
