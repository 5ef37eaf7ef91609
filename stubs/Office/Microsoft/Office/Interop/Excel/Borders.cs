// Stands in for Microsoft.Office.Interop.Excel.Borders: the edge lines of a range's cells, one Border per edge.
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Excel
{
    public class Borders
    {
        private readonly Dictionary<XlBordersIndex, Border> edges = new Dictionary<XlBordersIndex, Border>();

        /// <summary>The line of one edge (made on first use).</summary>
        public Border this[XlBordersIndex index]
        {
            get
            {
                Border b;
                if (!edges.TryGetValue(index, out b)) edges[index] = b = new Border();
                return b;
            }
        }
    }
}
