using System.Collections.ObjectModel;

namespace Backgammon.ViewModel
{
    public static class CollectionExtensions
    {
        /// <summary>
        /// The number of checkers of one colour on a point, e.g. 1 for a single Red blot.
        /// </summary>
        public static int CountValues(this ObservableCollection<int> items, int value)
        {
            int count = 0;
            foreach (int item in items)
            {
                if (item == value) count++;
            }
            return count;
        }
    }
}
