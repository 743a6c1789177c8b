using System.Collections.ObjectModel;

namespace Backgammon.Model
{
    /// <summary>
    /// Dice moves for one turn, together with the positions of both players.
    /// </summary>
    public class TurnState
    {


        // Meintained only in Turn and Add State - Represents the State of the player who has the turn
        public PlayerState PlayerState
        {
	    get; set;
        }

        // Meintained only in Turn and Add State - Represents the State of the player who has the Idle
        public PlayerState OpponentState
        {
	    get; set;
        }

        public int TurnNR
        {
	    get; set;
        }

        /// <summary>
        /// The moves of the turn as rolled; RemainingMoves holds those not yet played.
        /// </summary>
        public ObservableCollection<int> OriginalMoves
        {
	    get; set;
        }
	
        public ObservableCollection<int> RemainingMoves
        {
	    get; set;
        }       
    }
}
