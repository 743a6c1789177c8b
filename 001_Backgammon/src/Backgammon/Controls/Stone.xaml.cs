/*
 * Draws a backgammon stone as a filled ellipse and a border ellipse whose brushes follow the Type
 * dependency property, taken from the control's own resources. Mouse enter and leave on the
 * ellipse move the control between the Hover and Normal visual states.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Backgammon.Controls
{
    public partial class Stone : UserControl
    {
        public StoneType Type
        {
            get { return (StoneType)GetValue(TypeProperty); }
            set { SetValue(TypeProperty, value); }
        }
        /// <summary>
        /// The default is Black, and the change callback does not fire for a default value, so a
        /// new stone shows the XAML's brushes until Type is set to a different value.
        /// </summary>
        public static readonly DependencyProperty TypeProperty =
            DependencyProperty.Register("Type", typeof(StoneType), typeof(Stone), 
            new PropertyMetadata(StoneType.Black, new PropertyChangedCallback(OnTypeChanged)));        
        public Stone()
        {
            InitializeComponent();
        }
        public static void OnTypeChanged(DependencyObject sender, DependencyPropertyChangedEventArgs arg)
        {
            Stone stone = sender as Stone;
            // Any value other than Black gets the white brushes.
            if ((StoneType)arg.NewValue == StoneType.Black)
            {
                stone.ellipse.Fill = stone.Resources["BlackColor"] as System.Windows.Media.RadialGradientBrush;
                stone.ellipse_border.Fill = stone.Resources["BlackBorderColor"] as System.Windows.Media.RadialGradientBrush;                
            }
            else
            {               
                stone.ellipse.Fill = stone.Resources["WhiteColor"] as System.Windows.Media.RadialGradientBrush;
                stone.ellipse_border.Fill = stone.Resources["WhiteBorderColor"] as System.Windows.Media.RadialGradientBrush;                
            }            
        }
        private void ellipse_MouseEnter(object sender, MouseEventArgs e)
        {
            // Reaches the Stone by going up two Parent levels from the ellipse, so this depends on
            // how the ellipse is nested in the XAML; the leave handler uses the same lookup.
            Stone stone = ((FrameworkElement)((FrameworkElement)sender).Parent).Parent as Stone;
            VisualStateManager.GoToState(stone, "Hover", true);
            
        }
        private void ellipse_MouseLeave(object sender, MouseEventArgs e)
        {
            Stone stone = ((FrameworkElement)((FrameworkElement)sender).Parent).Parent as Stone;
            VisualStateManager.GoToState(stone, "Normal", true);
        }
        private void UserControl_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
        }

        private void UserControl_Drop(object sender, DragEventArgs e)
        {
        }
    }   
}
