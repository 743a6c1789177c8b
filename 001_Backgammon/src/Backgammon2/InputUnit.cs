/*
 * A network input node whose value is set from outside.
 */
using Backgammon.GameModel;
using Backgammon.GameModel.Players;

namespace Backgammon2
{
    public class InputUnit : Unit
    {
        protected double value;
        public InputUnit()
        {
        }
        public void setValue(double value)
        {
            this.value = value;
        }
        /// <summary>
        /// Has nothing to compute; the value comes only from setValue.
        /// </summary>
        public void recompute()
        {
        }
        public double getValue()
        {
            return this.value;
        }
    }
}
