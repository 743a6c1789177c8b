/*
 * Interface for a value that is recomputed, then read with getValue.
 */
using Backgammon.GameModel;

namespace Backgammon2
{
    public interface Unit
    {
        void recompute();
        double getValue();
    }
}
