/*
 * Defines the two stone colours a checker can have: White or Black.
 */
using System.Windows.Controls;
namespace Backgammon.Controls
{
    public enum StoneType
    {
        White,
        Black
    }
}
