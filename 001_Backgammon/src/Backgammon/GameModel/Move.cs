using System.Linq;
using System.Runtime.Serialization;

namespace Backgammon.GameModel
{
    /// <summary>
    /// Represents a single move or checker movement within the game state
    /// </summary>
    [DataContract]
    public class Move
    {
        [DataMember]
        public int From;//0-25 for the point moved from
        [DataMember]
        public int To;
        [DataMember]
        public int Player;//player 1 or 2 who's performing this move
        /// <summary>
        /// The die value consumed, which may be larger than the distance when bearing off.
        /// </summary>
        [DataMember]
        public int DiceUsed;//which dice value it was from
        [DataMember]
        public bool IsHit;

        public Move(int player, int from, int to, int diceUsed)
        {
            Player = player;
            From = from;
            To = to;
            DiceUsed = diceUsed;
            IsHit = false;
        }
    }
}
