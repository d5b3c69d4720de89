/*
 * Checks QuickSortAlgorithm.QuickSort on ArrayLists: it sorts in place only the elements between
 * the two given indexes, both included, in the order the given comparer sets, and leaves every
 * other element where it was.
 */
using System.Collections;
using Autodesk.AutoCAD.LayerManager;
using Xunit;

public class QuickSortTests
{
    static ArrayList List(params int[] values) { return new ArrayList(values); }

    [Fact]
    public void SortsTheRangeWithDuplicatesAndLeavesTheRestAlone()
    {
        var a = List(9, 5, 3, 5, 1, 8, 3, 0, 7);
        // Indexes 1 to 7 hold 5, 3, 5, 1, 8, 3, 0, which become 0, 1, 3, 3, 5, 5, 8; the 9 at
        // index 0 and the 7 at index 8 lie outside the range and stay.
        QuickSortAlgorithm.QuickSort(a, 1, 7, Comparer.Default);
        Assert.Equal(List(9, 0, 1, 3, 3, 5, 5, 8, 7), a);
    }

    [Fact]
    public void SortsWithTheGivenComparer()
    {
        var a = List(2, 7, 7, 1, 9, 4);
        QuickSortAlgorithm.QuickSort(a, 0, 5, new Descending());
        Assert.Equal(List(9, 7, 7, 4, 2, 1), a);
    }

    [Fact]
    public void LeavesAOneElementRangeAsItIs()
    {
        var a = List(3, 2, 1);
        QuickSortAlgorithm.QuickSort(a, 1, 1, Comparer.Default);
        Assert.Equal(List(3, 2, 1), a);
    }

    class Descending : IComparer
    {
        /// <summary>
        /// Swapping the arguments turns the default order around, so larger values come first.
        /// </summary>
        public int Compare(object x, object y) { return Comparer.Default.Compare(y, x); }
    }
}
