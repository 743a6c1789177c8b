using System;
using System.Globalization;
using System.Windows.Data;
using Backgammon.Controls;

namespace Backgammon.ViewModel
{
    /// <summary>
    /// Turns a checker value of PointInfo.ItemsSource into the Stone's Type: 0 White, 1 (Red) Black.
    /// </summary>
    public class StoneTypeConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return (StoneType)(int)value;
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return (int)(StoneType)value;
        }
    }
}
