using System.Collections.ObjectModel;
using GalaSoft.MvvmLight;

namespace Backgammon.ViewModel
{
    /// <summary>
    /// One place of the board as its list shows it: a point, a bar or a tray. ItemsSource holds one
    /// value per checker, 0 for the player who has the turn and 1 for the opponent (Red).
    /// </summary>
    public class PointInfo : ObservableObject
    {
        private int _selectedIndex = -1;

        public PointInfo(int index)
        {
            Index = index;
            ItemsSource = new ObservableCollection<int>();
        }

        public int Index
        {
            get; private set;
        }

        public ObservableCollection<int> ItemsSource
        {
            get; private set;
        }

        /// <summary>
        /// The checker the list highlights (selects); -1 for none.
        /// </summary>
        public int SelectedIndex
        {
            get { return _selectedIndex; }
            set { Set(ref _selectedIndex, value); }
        }
    }
}
