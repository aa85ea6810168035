/*
 * Groups the drawing elements of one view by where they lie relative to the view's box and returns
 * them as one ordered list. Add places each element in the first of the top, right, bottom or left
 * groups whose test it passes, and the center group takes the rest. GetList sorts each group with
 * ViewDrawingElementSorter and joins them in the order top, right, bottom, left, center. Without a
 * view, every element goes to the top group.
 */
using System;
using System.Collections.Generic;

namespace Talratra.Testplan.SolidWorks.Data
{
    public class ViewDrawingElementsCollection
    {
        /// <summary>
        /// Null when the parameterless constructor is used.
        /// </summary>
        private DrawingView _view = null;
        private List<DrawingElement> _topCollection = new List<DrawingElement>();
        private List<DrawingElement> _rightCollection = new List<DrawingElement>();
        private List<DrawingElement> _bottomCollection = new List<DrawingElement>();
        private List<DrawingElement> _leftCollection = new List<DrawingElement>();
        private List<DrawingElement> _centerCollection = new List<DrawingElement>();

        public ViewDrawingElementsCollection() { }

        public ViewDrawingElementsCollection(DrawingView View)
        {
            _view = View;
        }

        public DrawingView View
        {
            get { return _view; }
        }

        public List<DrawingElement> RightCollection
        {
            get { return _rightCollection; }
        }

        public List<DrawingElement> BottomCollection
        {
            get { return _bottomCollection; }
        }

        public List<DrawingElement> LeftCollection
        {
            get { return _leftCollection; }
        }

        public List<DrawingElement> TopCollection
        {
            get { return _topCollection; }
        }

        public List<DrawingElement> CenterCollection
        {
            get { return _centerCollection; }
        }

        /// <summary>
        /// Tests run in order and the first match wins; both sides of each &amp; are evaluated.
        /// Example with Left 10, Top 100, Width 50, Height 40 and a point at (5, 80): 5 &gt; 10
        /// fails the top test, 5 &gt; 60 fails the right test, 80 &lt; 60 fails the bottom test,
        /// and 5 &lt; 10 with 80 &gt; 60 passes, so the point goes to left.
        /// </summary>
        public void Add(DrawingElement drawingElement)
        {
            if (_view == null)
                _topCollection.Add(drawingElement);
            else if (drawingElement.ElementPosition.X > _view.Left & drawingElement.ElementPosition.Y > _view.Top)
                _topCollection.Add(drawingElement);
            else if (drawingElement.ElementPosition.X > _view.Left + _view.Width & drawingElement.ElementPosition.Y < _view.Top)
                _rightCollection.Add(drawingElement);
            else if (drawingElement.ElementPosition.X < _view.Left + _view.Width & drawingElement.ElementPosition.Y < _view.Top - _view.Height)
                _bottomCollection.Add(drawingElement);
            else if (drawingElement.ElementPosition.X < _view.Left & drawingElement.ElementPosition.Y > _view.Top - _view.Height)
                _leftCollection.Add(drawingElement);
            else
                _centerCollection.Add(drawingElement);
        }

        /// <summary>
        /// Each group is sorted in place, so the group lists stay sorted after the call. The center
        /// group reuses the top ordering.
        /// </summary>
        public List<DrawingElement> GetList()
        {
            List<DrawingElement> list = new List<DrawingElement>();

            _topCollection.Sort(new ViewDrawingElementSorter(EnumSortDirection.Top));
            list.AddRange(_topCollection);

            _rightCollection.Sort(new ViewDrawingElementSorter(EnumSortDirection.Right));
            list.AddRange(_rightCollection);

            _bottomCollection.Sort(new ViewDrawingElementSorter(EnumSortDirection.Bottom));
            list.AddRange(_bottomCollection);

            _leftCollection.Sort(new ViewDrawingElementSorter(EnumSortDirection.Left));
            list.AddRange(_leftCollection);

            _centerCollection.Sort(new ViewDrawingElementSorter(EnumSortDirection.Top));
            list.AddRange(_centerCollection);

            return list;
        }
    }

    public class ViewDrawingElementSorter : IComparer<DrawingElement>
    {
        private EnumSortDirection _direction;

        public ViewDrawingElementSorter(EnumSortDirection direction)
        {
            _direction = direction;
        }

        /// <summary>
        /// Top: X ascending, then Y ascending. Right: Y descending, then X ascending. Bottom: X
        /// descending, then Y descending. Left: Y ascending, then X descending. A direction not
        /// listed leaves the result at 0.
        /// </summary>
        public int Compare(DrawingElement element1, DrawingElement element)
        {
            int result = 0;
            double x, xe;
            double y, ye;

            x = element1.ElementPosition.X;
            y = element1.ElementPosition.Y;
            xe = element.ElementPosition.X;
            ye = element.ElementPosition.Y;

            switch(_direction)
            {
                case EnumSortDirection.Top:
                    result = x.CompareTo(xe);
                    if (result == 0)
                    {
                        result = y.CompareTo(ye);
                    }
                    break;

                case EnumSortDirection.Right:
                    result = ye.CompareTo(y);
                    if (result == 0)
                    {
                        result = x.CompareTo(xe);
                    }
                    break;

                case EnumSortDirection.Bottom:
                    result = xe.CompareTo(x);
                    if (result == 0)
                    {
                        result = ye.CompareTo(y);
                    }
                    break;

                case EnumSortDirection.Left:
                    result = y.CompareTo(ye);
                    if (result == 0)
                    {
                        result = xe.CompareTo(x);
                    }
                    break;
            }

            return result;
        }
    }
}
