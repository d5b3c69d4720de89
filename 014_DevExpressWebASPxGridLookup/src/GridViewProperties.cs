/*
 * Exposes a fixed set of an ASPxGridView's options as one expandable object for designers and page
 * markup. It keeps no values of its own. Each scalar property reads and writes straight through to
 * the owning grid. Each template, summary or settings property returns whatever the grid's getter
 * returns. The attributes only steer design-time display and markup persistence and do not change
 * values at run time.
 */
using System.Collections.Generic;
using System.ComponentModel;
using DevExpress.Utils;
using DevExpress.Web.ASPxGridView;
using System.Web.UI;
using DevExpress.Web.ASPxClasses;
using DevExpress.Web.ASPxClasses.Internal;

namespace DevExpress.Web.ASPxGridLookup {
	/// <summary>
	/// ExpandableObjectConverter lets a property grid show this object as a node that expands into
	/// the sub-properties below instead of a single text value.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class GridViewProperties {
		/// <summary>
		/// Set once by the constructor and never reassigned. Every property dereferences it, so a
		/// null owner makes the first property access throw NullReferenceException.
		/// </summary>
		ASPxGridView.ASPxGridView gridView;
		public GridViewProperties(ASPxGridView.ASPxGridView owner) {
			this.gridView = owner;
		}
		ASPxGridView.ASPxGridView GridView { get { return gridView; } }
		/// <summary>
		/// DefaultValue(true) only tells the designer when to skip writing the value to markup. The
		/// value actually seen at run time is whatever the grid holds.
		/// </summary>
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesEnableRowsCache"),
		NotifyParentProperty(true),
		DefaultValue(true), AutoFormatDisable, Category("Behavior")
		]
		public bool EnableRowsCache {
			get { return GridView.EnableRowsCache; }
			set { GridView.EnableRowsCache = value; }
		}
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesEnableCallbackCompression"),
		Category("Behavior"), DefaultValue(true), AutoFormatDisable, NotifyParentProperty(true)
		]
		public bool EnableCallbackCompression {
			get { return GridView.EnableCallbackCompression; }
			set { GridView.EnableCallbackCompression = value; }
		}
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesEnableCallBacks"),
		Category("Behavior"), NotifyParentProperty(true), DefaultValue(true), AutoFormatDisable
		]
		public bool EnableCallBacks {
			get { return GridView.EnableCallBacks; }
			set { GridView.EnableCallBacks = value; }
		}
		/// <summary>
		/// Read-only: Content serialization together with InnerProperty persistence makes the
		/// designer write the template contents as nested markup inside this object's tag, rather
		/// than replace the object. Browsable(false) keeps it out of the property grid.
		/// </summary>
		[
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		PersistenceMode(PersistenceMode.InnerProperty), 
		Category("Templates"), AutoFormatEnable,
		BrowsableAttribute(false)
		]
		public DevExpress.Web.ASPxGridView.GridViewTemplates Templates {
			get { return GridView.Templates; }
		}
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesAccessibilityCompliant"),
		Category("Accessibility"), DefaultValue(false), AutoFormatDisable, NotifyParentProperty(true)
		]
		public bool AccessibilityCompliant {
			get { return GridView.AccessibilityCompliant; }
			set { GridView.AccessibilityCompliant = value; }
		}
		/// <summary>
		/// Localizable(true) lets the designer store this text as a resource per culture. The
		/// empty-string DefaultValue means an empty caption is not written to markup.
		/// </summary>
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesCaption"),
		Category("Accessibility"), Localizable(true), AutoFormatDisable, NotifyParentProperty(true),
		DefaultValue("")
		]
		public string Caption {
			get { return GridView.Caption; }
			set { GridView.Caption = value; }
		}
		/// <summary>
		/// The MultilineStringEditor gives the property grid a multi-line text box for this value,
		/// which is otherwise a plain pass-through like Caption.
		/// </summary>
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesSummaryText"),
		Category("Accessibility"), Localizable(true), AutoFormatDisable, NotifyParentProperty(true),
		DefaultValue(""),
		Editor(typeof(System.ComponentModel.Design.MultilineStringEditor), typeof(System.Drawing.Design.UITypeEditor))
		]
		public string SummaryText {
			get { return GridView.SummaryText; }
			set { GridView.SummaryText = value; }
		}
		/// <summary>
		/// Hidden serialization keeps these entries out of markup, so they exist only for values
		/// set in code. The getter returns the grid's dictionary as is, with no copy made here.
		/// </summary>
		[Category("Client-Side"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		AutoFormatDisable, Browsable(false)]
		public Dictionary<string, object> JSProperties { get { return GridView.JSProperties; } }
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesPreviewFieldName"),
		Category("Data"), DefaultValue(""), Localizable(false), AutoFormatDisable, NotifyParentProperty(true),
		TypeConverter(typeof(DevExpress.Web.ASPxGridView.Design.GridViewFieldConverter))
		]
		public string PreviewFieldName {
			get { return GridView.PreviewFieldName; }
			set { GridView.PreviewFieldName = value; }
		}
		/// <summary>
		/// MergableProperty(false) hides this collection when several objects are selected in the
		/// property grid at once. UniversalCollectionTypeConverter handles how the collection is
		/// shown there.
		/// </summary>
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesTotalSummary"),
		Category("Data"), DefaultValue(null), MergableProperty(false), AutoFormatDisable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		TypeConverter(typeof(DevExpress.Utils.Design.UniversalCollectionTypeConverter))]
		public ASPxSummaryItemCollection TotalSummary {
			get { return GridView.TotalSummary; }
		}
		/// <summary>
		/// Same design-time treatment as TotalSummary, but it returns the grid's group-level
		/// summary collection.
		/// </summary>
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesGroupSummary"),
		Category("Data"), DefaultValue(null), MergableProperty(false), AutoFormatDisable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		TypeConverter(typeof(DevExpress.Utils.Design.UniversalCollectionTypeConverter))]
		public ASPxSummaryItemCollection GroupSummary {
			get { return GridView.GroupSummary; }
		}
		/// <summary>
		/// Each settings object below is read-only here. Changes are made on the returned object's
		/// own properties, which NotifyParentProperty(true) reports back to this parent in the
		/// designer.
		/// </summary>
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesSettingsBehavior"),
		Category("Settings"), AutoFormatDisable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public ASPxGridViewBehaviorSettings SettingsBehavior {
			get { return GridView.SettingsBehavior; }
		}
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesSettingsPager"),
		Category("Settings"), AutoFormatEnable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public ASPxGridViewPagerSettings SettingsPager {
			get { return GridView.SettingsPager; }
		}
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesSettingsEditing"),
		Category("Settings"), AutoFormatDisable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public ASPxGridViewEditingSettings SettingsEditing {
			get { return GridView.SettingsEditing; }
		}
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesSettings"),
		Category("Settings"), AutoFormatDisable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public ASPxGridViewSettings Settings {
			get { return GridView.Settings; }
		}
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesSettingsText"),
		Category("Settings"), AutoFormatDisable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public ASPxGridViewTextSettings SettingsText {
			get { return GridView.SettingsText; }
		}
		/// <summary>
		/// Unlike the other settings properties, this one reads the grid's
		/// SettingsCustomizationWindowInternal member rather than a public property of the same
		/// name.
		/// </summary>
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesSettingsCustomizationWindow"),
		Category("Settings"), AutoFormatDisable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public ASPxGridViewCustomizationWindowSettings SettingsCustomizationWindow {
			get { return GridView.SettingsCustomizationWindowInternal; }
		}
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesSettingsLoadingPanel"),
		Category("Settings"), AutoFormatEnable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public ASPxGridViewLoadingPanelSettings SettingsLoadingPanel {
			get { return GridView.SettingsLoadingPanel; }
		}
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesSettingsCookies"),
		Category("Settings"), AutoFormatDisable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public ASPxGridViewCookiesSettings SettingsCookies {
			get { return GridView.SettingsCookies; }
		}
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesSettingsDetail"),
		Category("Settings"), AutoFormatDisable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public ASPxGridViewDetailSettings SettingsDetail {
			get { return GridView.SettingsDetail; }
		}
		[
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesSettingsPopup"),
		Category("Settings"), AutoFormatDisable, NotifyParentProperty(true),
		PersistenceMode(PersistenceMode.InnerProperty), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public ASPxGridViewPopupControlSettings SettingsPopup {
			get { return GridView.SettingsPopup; }
		}
		/// <summary>
		/// This property carries no Category attribute, so a property grid lists it under its
		/// default group, and it has no NotifyParentProperty attribute, unlike the properties
		/// above.
		/// </summary>
		[
		DefaultValue(false), AutoFormatDisable,
		DevExpressWebASPxGridViewLocalizedDescription("GridViewPropertiesDataSourceForceStandardPaging")
		]
		public bool DataSourceForceStandardPaging {
			get { return GridView.DataSourceForceStandardPaging; }
			set { GridView.DataSourceForceStandardPaging = value; }
		}
		/// <summary>
		/// Supplies the text a property grid shows for the collapsed node; the result comes
		/// entirely from CommonUtils.GetObjectText applied to this object.
		/// </summary>
		public override string ToString() {
			return CommonUtils.GetObjectText(this);
		}
	}
}
