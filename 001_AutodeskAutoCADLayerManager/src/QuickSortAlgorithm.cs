/*
 * Sorts an inclusive index range of an ArrayList in place by recursive quicksort, ordered by the
 * caller's IComparer. Partition reorders the range around the value at its middle index, and
 * QuickSort then sorts each side.
 */
namespace Autodesk.AutoCAD.LayerManager
{
    internal class QuickSortAlgorithm
    {
        /// <summary>
        /// low and high are inclusive, so when high &lt;= low the call returns at once.
        /// </summary>
        public static void QuickSort(System.Collections.ArrayList a, int low, int high, System.Collections.IComparer comp)
        {
            if(high > low)
            {
                int p = partition(a, low, high, comp);
                QuickSort(a, low, p-1, comp);
                // The right half starts at p itself, so the element at p is sorted again with it.
                QuickSort(a, p, high, comp);
            }
        }
        private static int partition(System.Collections.ArrayList a, int low, int high, System.Collections.IComparer comp)
        {
            object temp;
            int l = low;
            int h = high;
            // For low 0 and high 2, the pivot is the element at index 1.
            int i = (l + h)/2;
            object mid = a[i];
            while(l < h)
            {
                while(l < h)
                {
                    // l moves right past values not above the pivot, and h moves left past values
                    // above it.
                    if(comp.Compare(a[l], mid) <= 0)
                        l++;
                    else
                        break;
                }
                while(l < h)
                {
                    if(comp.Compare(mid, a[h]) < 0)
                        h--;
                    else
                        break;
                }
                if(l < h)
                {
                    temp = a[l];
                    a[l] = a[h];
                    a[h] = temp;
                    // When the swapped-out a[h] was the pivot, i follows it to l.
                    if(i == h)
                        i = l;
                }
            }
            // l now equals h; a smaller a[h] trades places with the pivot.
            if(comp.Compare(a[h], mid) < 0)
            {
                a[i] = a[h];
                a[h] = mid;
            }
            return h;
        }
    }
}
