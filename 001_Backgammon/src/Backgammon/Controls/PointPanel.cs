using System;
using System.Windows;
using System.Windows.Controls;

namespace Backgammon.Controls
{
    public enum ChildrenAlignement
    {
        Top,
        Bottom
        
    }

    /// <summary>
    /// Panel for one board point: lays out its checkers as a pile from the top or from the bottom
    /// edge, each checker at most a sixth of the panel height.
    /// </summary>
    public class PointPanel : Panel
    {
	#region class members
        double _totalChildrenSize = 0;        
	#endregion

	#region constructor

        public PointPanel()
        {
            LayoutUpdated += PointPanel_LayoutUpdated;
        }

        /// <summary>
        /// Mirrors Children.Count into ChildrenNumber after every layout pass, so bindings see the
        /// count only once layout has run, not at the moment a child is added.
        /// </summary>
        private void PointPanel_LayoutUpdated(object sender, EventArgs e)
        {
	    ChildrenNumber=Children.Count;
        }
	#endregion

	#region dependency property	
	public static readonly DependencyProperty ChildrenNumberProperty =
        DependencyProperty.Register(
            "ChildrenNumber",
            typeof(int),
            typeof(PointPanel),
            new PropertyMetadata(0));


	public int ChildrenNumber
	{
		get { return (int)GetValue(ChildrenNumberProperty); }
		set { SetValue(ChildrenNumberProperty, value); }
	}
	
	/// <summary>
	/// This property represents the index of the point/panel. The point index can start from
        /// 1 to 12. The 13th point (index 13) is the dice or bar container. The bar counter
	/// will never be index 13 (because it is a 13th point) although later the bar container and
	/// the bar counter will form the same element
	/// </summary>
	public static readonly DependencyProperty IndexProperty =
        DependencyProperty.Register(
            "Index",
            typeof(int),
            typeof(PointPanel),
            null);

    
        public int Index
        {
            get { return (int)GetValue(IndexProperty); }
            set { SetValue(IndexProperty, value); }
        }      

	public static readonly DependencyProperty CanDragProperty =
        DependencyProperty.Register(
            "CanDrag",
            typeof(bool),
            typeof(PointPanel),
            new PropertyMetadata(false));

    
        public bool CanDrag
        {
            get { return (bool)GetValue(CanDragProperty); }
            set { SetValue(CanDragProperty, value); }
        }      

	public static readonly DependencyProperty CanDropProperty =
        DependencyProperty.Register(
            "CanDrop",
            typeof(bool),
            typeof(PointPanel),
            new PropertyMetadata(false, OnCanDropChanged));

    
        public bool CanDrop
        {
            get { return (bool)GetValue(CanDropProperty); }
            set { SetValue(CanDropProperty, value); }
        }

        

	// OnCanDropChanged()
	public static void OnCanDropChanged(
            DependencyObject sender,
            DependencyPropertyChangedEventArgs arg)
        {
            // The callback is shared by any object the property is set on, so anything that is not
            // a PointPanel is ignored.
            PointPanel owner = sender as PointPanel;
            if (owner != null)
            {                
                bool newVal = (bool)arg.NewValue;

		// The Panel itself accepts drops as well
		owner.AllowDrop = newVal;

                //It also changes the allow drop properties of the children if there are any
                foreach (UIElement ch in owner.Children)
                {
                    // Only children present now are updated; a checker added later keeps its own
                    // AllowDrop until CanDrop changes again.
                    ch.AllowDrop = newVal;
                }
            }
        }
	#endregion 

	/// <summary>
	/// This property regards the alignement of the checkers pile on the point.
	/// It can be either top, or bottom
	/// </summary>
	public static readonly DependencyProperty ChildrenAlignementProperty =
        DependencyProperty.Register(
            "ChildrenAlignement",
            typeof(ChildrenAlignement),
            typeof(PointPanel),
            new PropertyMetadata(ChildrenAlignement.Top));
  
    
        public ChildrenAlignement ChildrenAlignement
        {
            get { return (ChildrenAlignement)GetValue(ChildrenAlignementProperty); }
            set { SetValue(ChildrenAlignementProperty, value); }
        }      

		

	#region override

        /// <summary>
        /// Each child is offered the full width and a sixth of the height, so six checkers fill the
        /// point exactly.
        /// </summary>
        protected override Size MeasureOverride(Size availableSize)
        {
            // Values must be real.
            if (availableSize.Width == Double.PositiveInfinity ||
                availableSize.Height == Double.PositiveInfinity)
                return Size.Empty;
            // Add children.
            foreach (UIElement child in Children)
            {
                // Allow the children the panel width
                // and a sixth of the panel height.
                Size childSize = new Size(
                    availableSize.Width,
                    availableSize.Height/6);

                // Measure the child.
                child.Measure(childSize);
            }

            // An unbounded width or height returns Size.Empty above, so the panel must sit in a
            // container that gives it a finite size.
            return new Size(availableSize.Width,availableSize.Height);
        }

        protected override Size ArrangeOverride(Size finalSize)
        {
            int index = 0;

	    // Depending on whether the element should be aligned from down to top
            // or from top to down
            if (ChildrenAlignement == ChildrenAlignement.Top)
            {
                // Children are walked from last to first, so the most recently added checker gets
                // index 0, the slot nearest the top edge.
                for (int i = Children.Count-1; i >= 0; i--)
                {
                    Rect elementRect = CalculateRect(finalSize, index);

                    // Construct final element bounds.
                    Children[i].Arrange(elementRect);

                    // Compute the new rect location.
                    index++;
                }
            }
            else
            {
                // Children are walked in order, so the first child gets index 0, the slot nearest
                // the bottom edge.
                for (int i = 0; i < Children.Count; i++)
                {
                    Rect elementRect = CalculateRectBottom(finalSize,  index);

                    // Construct final element bounds.
                    Children[i].Arrange(elementRect);

                    // Compute the new rect location.
                    index++;
                }
            }

            return finalSize;
        }

        private Rect CalculateRect(Size panelSize, int index)
        {
            Rect calculatedRect = new Rect();

            // Checkers are square with a side of min(width, height/6): for a 60x300 panel the side
            // is 50.
            Size elementSize = new Size(Math.Min(panelSize.Width,panelSize.Height/6),
                Math.Min(panelSize.Width,panelSize.Height/6));
            calculatedRect = new Rect(new Point(0, 0), elementSize);
	    double panelHeight=panelSize.Height;
            int childNumber = Children.Count;

	    // If the children are more than 6, they should be stacked
	    // closer together, as they do not fit in the container any more
            if (childNumber > 6)
            {
                calculatedRect.X = (panelSize.Width - elementSize.Width) / 2;
		// With more than six children, index 0 lands at Y = 0 and the last index at Y =
		// 5*height/6. For 300 high with 11 children the step is 5*300/(10*6) = 25. A single child never
		// reaches this branch, so the divisor is never zero.
		calculatedRect.Y=5*panelHeight*index/((childNumber-1)*6);
            }
            // if the number of children is 6 or less, the alignement is calculated using the panel
            // height divided by 6
	    else
            {
                calculatedRect.X = (panelSize.Width - elementSize.Width) / 2;;
		// With six or fewer, slots sit a sixth of the height apart: in a 300 high panel, index 2
		// is at Y = 100.
		calculatedRect.Y=panelHeight*index/6;
            }

            return calculatedRect;

	}

        private Rect CalculateRectBottom(Size panelSize, int index)
        {
            Rect calculatedRect = new Rect();

            Size elementSize = new Size(Math.Min(panelSize.Width,panelSize.Height/6),
                Math.Min(panelSize.Width,panelSize.Height/6));
            calculatedRect = new Rect(new Point(0, 0), elementSize);
	    double panelHeight=panelSize.Height;
            int childNumber = Children.Count;

	    // If the children are more than 6, they should be stacked
	    // closer together, as they do not fit in the container any more
            if (childNumber > 6)
            {
                calculatedRect.X = (panelSize.Width - elementSize.Width) / 2;
		// Index 0 lands at Y = 5*height/6 and the last index at Y = 0, the reverse of CalculateRect.
		calculatedRect.Y=5*panelHeight*(childNumber-index-1)/((childNumber-1)*6);
            }
            // if the number of children is 6 or less, the alignement is calculated using the panel
            // height divided by 6
	    else
            {
                calculatedRect.X = (panelSize.Width - elementSize.Width) / 2;
		// Slots are counted up from the bottom: index 0 is at 5*height/6, and index 5 is at Y = 0.
		calculatedRect.Y=panelHeight*(6-index-1)/6;
            }

            return calculatedRect;

	}

	#endregion

    }
}
