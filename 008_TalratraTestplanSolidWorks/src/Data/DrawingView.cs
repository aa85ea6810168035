/*
 * Records a drawing view's bounding box and its sheet size once, at construction; the values are
 * not refreshed if the view or sheet changes later.
 */
using SolidWorks.Interop.sldworks;

namespace Talratra.Testplan.SolidWorks.Data
{
    public class DrawingView
    {
        private double _height;
        private double _width;
        private double _top;
        private double _left;
        private double _sheetHeight;
        private double _sheetWidth;

        public DrawingView(View view, Sheet sheet)
        {
            // Indices 0 and 1 hold the left and bottom bounds, and 2 and 3 the right and top
            // bounds, so Width is right minus left and Top is the upper bound.
            double[] outline = view.GetOutline();

            _width = outline[2] - outline[0];
            _height = outline[3] - outline[1];
            _top = outline[3];
            _left = outline[0];
            // The sheet size is written directly into the two fields through ref.
            sheet.GetSize(ref _sheetWidth, ref _sheetHeight);
        }

        public double Height => _height;

        public double Left => _left;

        public double Top => _top;

        public double Width => _width;

        public double SheetHeight => _sheetHeight;

        public double SheetWidth => _sheetWidth;
    }
}
