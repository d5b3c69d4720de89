/*
 * Tests the properties object of an ASPxGridLookup and the GridViewProperties wrapper of its grid:
 * their starting values, how the selection and incremental filtering modes are passed on to the
 * lookup's own grid, that the view state keeps only values that differ from the default, how the
 * text format falls back when none is set, and that the wrapper writes straight into the grid. The
 * nested subclass exists only to reach members the test class could not call otherwise.
 */
using System.ComponentModel;
using DevExpress.Web.ASPxEditors;
using DevExpress.Web.ASPxGridLookup;
using DevExpress.Web.ASPxGridLookup.Internal;
using DevExpress.Web.ASPxGridView;
using Xunit;

public class GridLookupPropertiesTests
{
    // Reaches the members the lookup itself calls (protected internal).
    class LookupProperties : GridLookupProperties
    {
        public LookupProperties(ASPxGridLookup owner) : base(owner) { }
        public string TextFormat() { return GetTextFormatString(); }
        public string SelectionJson() { return GetSelectionStateJSON(); }
        /// <summary>
        /// True only while the view state holds an entry under that name.
        /// </summary>
        public bool Stored(string name) { return ViewState[name] != null; }
    }

    [Fact]
    public void NewPropertiesHaveTheirDefaults()
    {
        var lookup = new ASPxGridLookup();
        var p = new GridLookupProperties(lookup);
        Assert.Equal(500, p.IncrementalFilteringDelay);
        Assert.Equal(IncrementalFilteringMode.None, p.IncrementalFilteringMode);
        Assert.Equal("", p.TextFormatString);
        Assert.Equal(";", p.MultiTextSeparator);
        Assert.Equal(GridLookupSelectionMode.Multiple, p.SelectionMode);
        Assert.IsType<GridLookupClientSideEvents>(p.ClientSideEvents);
        // The same object comes back on each read, so client events set on it are kept.
        Assert.Same(p.ClientSideEvents, p.ClientSideEvents);

        var grid = new GridViewProperties(lookup.GridView);
        // Every wrapper property with a non-null DefaultValue attribute must read that value from
        // a new grid, so the attributes agree with what the grid starts with; a failure names the
        // property.
        foreach (PropertyDescriptor d in TypeDescriptor.GetProperties(grid))
        {
            var dv = (DefaultValueAttribute)d.Attributes[typeof(DefaultValueAttribute)];
            if (dv != null && dv.Value != null)
                Assert.True(Equals(dv.Value, d.GetValue(grid)), d.Name);
        }
    }

    [Fact]
    public void ModesAreHandedToTheGrid()
    {
        var lookup = new ASPxGridLookup();
        var p = new LookupProperties(lookup);
        lookup.GridView.DataColumns.Add(new GridViewDataColumn("NAME"));
        lookup.GridView.Selection.SelectRow(1);
        lookup.GridView.Selection.SelectRow(4);
        // Rows 1 and 4 selected give a JSON array of their row indexes.
        Assert.Equal("[1,4]", p.SelectionJson());

        p.SelectionMode = GridLookupSelectionMode.Single;
        Assert.True(lookup.GridView.SettingsBehavior.AllowSelectSingleRowOnly);
        Assert.Equal(GridLookupSelectionMode.Single, p.SelectionMode);
        // In single mode only the row selected last, 4, stays selected.
        Assert.Equal("[4]", p.SelectionJson());

        var before = lookup.GridView.FilterExpressionCreator;
        p.IncrementalFilteringMode = IncrementalFilteringMode.StartsWith;
        // A new filter expression creator takes the old one's place when the mode changes.
        Assert.NotSame(before, lookup.GridView.FilterExpressionCreator);
        // The typed text becomes a StartsWith on the data column, with its quote doubled as a
        // criteria string literal needs: o'b gives 'o''b'.
        Assert.Equal("StartsWith([NAME], 'o''b')", lookup.GridView.FilterExpressionCreator.CreateFilterExpression("o'b"));
    }

    [Fact]
    public void ValuesEqualToTheDefaultAreNotStored()
    {
        var p = new LookupProperties(new ASPxGridLookup());
        p.IncrementalFilteringDelay = 800;
        Assert.True(p.Stored("IncrementalFilteringDelay"));
        // Setting the value back to the default, 500, removes the entry instead of storing 500.
        p.IncrementalFilteringDelay = 500;
        Assert.False(p.Stored("IncrementalFilteringDelay"));
    }

    [Fact]
    public void TextFormatFallsBackToOnePlaceholderPerDataColumn()
    {
        var lookup = new ASPxGridLookup();
        var p = new LookupProperties(lookup);
        lookup.GridView.DataColumns.Add(new GridViewDataColumn("NAME"));
        lookup.GridView.DataColumns.Add(new GridViewDataColumn("EXT"));
        // With no format set, each data column gets a placeholder in column order, joined by "; ".
        Assert.Equal("{0}; {1}", p.TextFormat());
        p.TextFormatString = "{1}";
        // A format that is set is used as written, even when it leaves out a column.
        Assert.Equal("{1}", p.TextFormat());
    }

    [Fact]
    public void GridViewPropertiesWriteTheGrid()
    {
        var gridView = new ASPxGridView();
        var grid = new GridViewProperties(gridView);
        grid.Caption = "Files";
        grid.EnableCallBacks = false;
        Assert.Equal("Files", gridView.Caption);
        Assert.False(gridView.EnableCallBacks);
        // The wrapper hands out the grid's own settings object.
        Assert.Same(gridView.SettingsBehavior, grid.SettingsBehavior);
    }
}
