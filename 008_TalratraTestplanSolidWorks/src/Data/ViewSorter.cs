/*
 * Orders view collections by the cell of a 4 by 4 sheet grid that holds each view's Left and Top,
 * and puts collections without a view last.
 */
using System;
using System.Collections.Generic;

namespace Talratra.Testplan.SolidWorks.Data
{
    public class ViewSorter : IComparer<ViewDrawingElementsCollection>
    {
        public int Compare(ViewDrawingElementsCollection collection1, ViewDrawingElementsCollection collection2)
        {
            if (collection1.View == null && collection2.View == null)
            {
                return 0;
            }
            else if (collection1.View == null && collection2.View != null)
            {
                return +1;
            }
            else if (collection1.View != null && collection2.View == null)
            {
                return -1;
            }
            else
            {
                return GetSection(collection1.View).CompareTo(GetSection(collection2.View));
            }
        }

        /// <summary>
        /// Returns (row − 1) × 4 + column, from 1 to 16. It scans rows, then columns, with both
        /// cell edges inclusive, so a point on a shared edge goes to the earlier cell. It returns 0
        /// when nothing matches, which sorts first. Example: a 400×200 sheet gives 100×50 cells;
        /// Left 150 and Top 180 give SheetHeight − Top = 20, so row 1, column 2, section 2.
        /// </summary>
        private int GetSection(DrawingView view)
        {
            int segments = 4;
            double section1, section2, index1, index2;
            double segmentWidth = (double)view.SheetWidth / segments;
            double segmentHeight = (double)view.SheetHeight / segments;

            for (int iRow = 1; iRow <= segments; iRow++)
            {
                for (int iColumn = 1; iColumn <= segments; iColumn++)
                {
                    section1 = (iColumn * segmentWidth) - segmentWidth;
                    section2 = iColumn * segmentWidth;
                    index1 = iRow * segmentHeight - segmentHeight;
                    index2 = iRow * segmentHeight;
                    if (view.Left >= section1 && view.Left <= section2 && (view.SheetHeight - view.Top) >= index1 && (view.SheetHeight - view.Top) <= index2)
                        return (((iRow - 1) * segments) + iColumn);
                }
            }

            return 0;
        }
    }
}
