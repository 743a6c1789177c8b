using System;
using System.Runtime.Serialization;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json;

namespace Backgammon.GameModel
{
    /// <summary>
    /// The backgammon model class we use to keep track of the game
    /// It was initially designed as just the bare minimum to keep track of everything needed to calculate moves in a game of backgammon, but more was added over time
    /// </summary>
    [DataContract]
    public class GameState : IEquatable<GameState>
    {
        /// <summary>
        /// Each player counts points in their own direction, 24 down to 1; index 0 is borne off, 25
        /// is the bar, and 1-6 is home.
        /// </summary>
        public const int NUM_FIELDS = 24;
        public const int BAR_FIELD_ID = 25;
        public const int OFF_FIELD_ID = 0;
        public const int START_HOME_ID = 6;
        public const int END_HOME_ID = 1;
        public const int START_BASE_ID = NUM_FIELDS;
        public const int END_BASE_ID = 19;
        public const int TOTAL_CHECKERS = 15;
        public const int NUM_DICE = 2;

        [DataMember]
        public int[] Checkers1 = new int[NUM_FIELDS + 2];//index 0 is OFF, 25 idx is player's bar.
        [DataMember]
        public int[] Checkers2 = new int[NUM_FIELDS + 2];
        [DataMember]
        public int CurrentPlayer;//can be 1 or 2.  when 1, go counter clockwise from point 24 to 1 and no matter what your color is, you bear off at 0.  when 2, go clockwise from 1 to point 24 and bear off at 0.
        [DataMember]
        public int DoubleCube = 1;//state for the value of the double cube
        [DataMember]
        public int DoublePlayer;//this is which player has the most recent double cube.  0 no player has it, otherwise it's the most recent player to double the game.  If this player drops, then the other player is the winner.
        [DataMember]
        public List<int> DiceHops;//a list of all the dice move being played.  Say you rolled a 6 with 2 pieces on the Nth condition.  Then the dice hops would be A,6,(N-6),A,6,(N-12)
        [DataMember]
        public List<Move> CurrentMoves;//used for the history
        [DataMember]
        public int DroppingPlayer = 0;//drops.  0 means nobody, 1 means player 1 dropped, 2 means player 2 dropped.  The other player is the winner in a doubling cube game

        /// <summary>
        /// Initialize a bare game state but with pieces set up in the correct location
        /// </summary>
        public GameState()
        {
            //set up the pieces
            Checkers1[24] = Checkers2[24] = 2;
            Checkers1[13] = Checkers2[13] = 5;
            Checkers1[8] = Checkers2[8] = 3;
            Checkers1[6] = Checkers2[6] = 5;

            DiceHops = new List<int>();
            CurrentMoves = new List<Move>();
        }

        /// <summary>
        /// See if the game state is currently equal to another gamestate.
        /// 
        /// </summary>
        /// <param name="other"></param>
        /// <returns></returns>
        public bool Equals(GameState other)
        {
            // Compares player, board and remaining dice only; the cube, the move history and
            // DroppingPlayer are ignored.
            if (other.CurrentPlayer != CurrentPlayer) return false;
            for (int i = 0; i < 26; i++)
            {
                if (Checkers1[i] != other.Checkers1[i] || Checkers2[i] != other.Checkers2[i]) return false;
            }
            //check the dice hops
            if (DiceHops.Count != other.DiceHops.Count) return false;
            for (int i = 0; i < DiceHops.Count; i++)
            {
                if (DiceHops[i] != other.DiceHops[i]) return false;
            }
            return true;
        }

        public override int GetHashCode()
        {
            int hashCode = 0;
            for (int i = 0; i < 26; i++)
            {
                // Weights each index by i*i so the same checkers on different points usually hash
                // differently; the +1 keeps empty points contributing.
                hashCode += (i * i) * (Checkers1[i] + Checkers2[i] + 1);
            }
            hashCode += CurrentPlayer * 10000000;
            return hashCode;
        }

        /// <summary>
        /// This constructor is what we use to copy the game state for the AI agent
        /// </summary>
        /// <param name="copy">The class to copy the information from.</param>
        public GameState(GameState copy)
        {
            // Arrays and lists are copied so the AI can change the copy without touching this
            // state; the Move objects themselves are shared.
            Array.Copy(copy.Checkers1, Checkers1, Checkers1.Length);
            Array.Copy(copy.Checkers2, Checkers2, Checkers2.Length);
            CurrentPlayer = copy.CurrentPlayer;
            DoubleCube = copy.DoubleCube;
            DoublePlayer = copy.DoublePlayer;
            DiceHops = new List<int>(copy.DiceHops);//some simulations we might remove dice
            CurrentMoves = new List<Move>(copy.CurrentMoves);
            DroppingPlayer = copy.DroppingPlayer;
        }

        /// <summary>
        /// Switches whose turn it is.
        /// </summary>
        public void SwitchPlayers()
        {
            // Reset all of our moves and dice
            DiceHops.Clear();
            CurrentMoves.Clear();

            //switch players
            CurrentPlayer = (3 - (CurrentPlayer));
        }

        /// <summary>
        /// See if the current turn is complete.  A turn is complete in the backgammon game if there are no more moves possible.
        /// </summary>
        /// <returns></returns>
        public bool IsCurrentTurnComplete()
        {
            return PossibleMoves.GetSingleMoves(this).Count == 0;
        }

        /// <summary>
        /// Get the owner of a point from a number from 1-24. You'll have to ask this about your own point and your opponent's points, 0 is a point with nobody on it.
        /// </summary>
        /// <param name="pointNumber">a number from 1-24 matching your point (you have to do your own translations from 1 to 24 vs. 24 to 1 for player2, this doesn't know if It's player 1 or 2 who's asking this)</param>
        /// <returns>0 for like nobody, 1 for checker1, 2 for checker2</returns>
        public int GetOwnerOfPoint(int pointNumber)
        {
            // Point numbers are in player 1's numbering; player 2's array is read at the mirrored
            // index.
            if (Checkers1[pointNumber] > 0)
                return 1;
            else if (Checkers2[GetOppositePointNumber(pointNumber)] > 0)
                return 2;
            else
                return 0;
        }

        /// <summary>
        /// Get the number of checkers on a point for a given player.  
        /// </summary>
        /// <param name="player">The Player Number (1 or 2), not the checkers</param>
        /// <param name="pointNumber">The point Index (0-25)</param>
        /// <returns></returns>
        public int GetPoint(int player, int pointNumber)
        {
            if (player == 1)
                return Checkers1[pointNumber];
            else if (player == 2)
                return Checkers2[pointNumber];
            // Returns -1 for any player other than 1 or 2.
            return -1;
        }

        /// <summary>
        /// Change the number of checkers on a point for a given player.
        /// </summary>
        /// <param name="player">The Player Number (1 or 2)</param>
        /// <param name="pointNumber">The point Index (0-25)</param>
        /// <param name="amount">The number of checkers to add, negative to remove</param>
        public void ModifyPoint(int player, int pointNumber, int amount)
        {
            if (player == 1)
                Checkers1[pointNumber] += amount;
            else if (player == 2)
                Checkers2[pointNumber] += amount;
        }

        /// <summary>
        /// Get the number of checkers on a given point
        /// </summary>
        /// <param name="pointNumber">a number from 1-24 matching your point (you have to do your own translations from 1 to 24 vs. 24 to 1 for player2, this doesn't know if It's player 1 or 2 who's asking this)</param>
        /// <returns>can be negative if the other player is at that point</returns>
        public int GetCurrentPlayerPoint(int pointNumber)
        {
            return GetPoint(CurrentPlayer, pointNumber);
        }

        /// <summary>
        /// GetOpponentPoint is used when you're trying to figure out if you can move a checker on top of your opponent's checker
        /// </summary>
        /// <param name="pointNumber">a number from 1-24 matching your point (you have to do your own translations from 1 to 24 vs. 24 to 1 for player2, this doesn't know if It's player 1 or 2 who's asking this)</param>
        /// <returns>the number of tiles in this position</returns>
        public int GetOpponentPoint(int pointNumber)
        {
            return GetPoint(3 - CurrentPlayer, GetOppositePointNumber(pointNumber));
        }

        /// <summary>
        /// Get the point accross from this one - used when checking to see if a move is valid because you need to know if the opposite player has two checkers on the space, see GetOpponentPoint usage for one case
        /// </summary>
        /// <param name="pointNumber">The point number we're trying to get the opposite of</param>
        /// <returns>the number from 1-24</returns>
        public int GetOppositePointNumber(int pointNumber)
        {
            switch (pointNumber)
            {
                case 0: break;//bearing off
                case GameState.BAR_FIELD_ID: break;//the two special cases where things don't translate directly
                // Mirrors a point between the two players' numberings, e.g. point 5 for one player
                // is point 20 for the other; off (0) and bar (25) are not mirrored.
                default: pointNumber = GameState.BAR_FIELD_ID - pointNumber; break;
            }
            return pointNumber;
        }

        /// <summary>
        /// Checks a move to see if it's a valid move.  You can set up AFTER a move to test if you need to after the move has been applied to the game state
        /// </summary>
        /// <param name="tempMove">
        /// The temporary move to check
        /// </param>
        /// <param name="checkFromField">
        /// Skip the check on the from move so that you can "set up" before actually doing a move to check whether the move is valid after the move might be bearing off for example
        /// </param>
        /// <returns>
        /// true for move is valid
        /// </returns>
        internal bool IsMoveValid(Move tempMove, bool checkFromField = true)
        {
            // Basic move checking
            if (tempMove.To > NUM_FIELDS)
            {
                return false;
            }

            // Check to see if the player has checkers currently in the bar in which case the move is invalid if the move is not moving off the bar
            if (tempMove.From != BAR_FIELD_ID && GetCurrentPlayerPoint(BAR_FIELD_ID) > 0)
            {
                return false;
            }

            // Check to ensure that the player is moving their own piece
            if (checkFromField && GetCurrentPlayerPoint(tempMove.From) <= 0)
            {
                return false;
            }

            // Check to ensure that the move is moving onto an open space not occupied by the other player
            if (tempMove.To == OFF_FIELD_ID)
            {
                // all your tiles need to be in the home context to be able to bear off
                for (int i = 24; i >= 7; i--)
                {
                    if (GetCurrentPlayerPoint(i) > 0)
                    {
                        return false;
                    }
                }

                // We need to check to see if you rolled say a 6, but your max point is 2, 
                int maxPoint = GetMaxPoint(CurrentPlayer);
                // A die larger than the point may bear off only from the highest occupied point,
                // e.g. a 6 with checkers on points 2 and 4 cannot bear off from point 2.
                if (tempMove.From < tempMove.DiceUsed && maxPoint > tempMove.From)
                {
                    return false;
                }
            }
            else
            {
                // Two or more opposing checkers block the point; a single one may be hit.
                if (GetOpponentPoint(tempMove.To) > 1)
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Apply a move to this state and update the state
        /// </summary>
        /// <param name="singleMove"></param>
        internal void ApplyMove(Move singleMove)
        {
            CurrentMoves.Add(singleMove);
            // Removes one die of the used value, so with doubles the other copies of the same
            // value stay.
            DiceHops.Remove(singleMove.DiceUsed);

            //modify the source
            ModifyPoint(singleMove.Player, singleMove.From, -1);

            //modify the destination
            ModifyPoint(singleMove.Player, singleMove.To, 1);

            // The destination is mirrored into the opponent's numbering; a hit sends the
            // opponent's single checker to their bar.
            if (singleMove.To != OFF_FIELD_ID && singleMove.To != BAR_FIELD_ID && GetOpponentPoint(singleMove.To) > 0)
            {
                //if they move into a single checker we need to update for a hit
                //they should have already checked its valid before here
                ModifyPoint(3 - singleMove.Player, GetOppositePointNumber(singleMove.To), -1);

                //modify the bar for hit checkers
                ModifyPoint(3 - singleMove.Player, BAR_FIELD_ID, 1);
            }
        }

        internal int GetWinner()
        {
            if (DroppingPlayer != 0)
            {
                // A dropped double loses at once, before any bear-off count is checked.
                return 3 - DroppingPlayer;
            }
            if (GetPoint(1, OFF_FIELD_ID) == TOTAL_CHECKERS)
            {
                return 1;
            }
            if (GetPoint(2, OFF_FIELD_ID) == TOTAL_CHECKERS)
            {
                return 2;
            }
            return 0;
        }

        public bool IsGammon()
        {
            //winner bore off all their checkers
            //loser has borne off none yet
            int winner = GetWinner();
            // Gammon: the loser has borne off nothing, wherever their checkers stand.
            return (GetPoint(3 - winner, OFF_FIELD_ID) == 0);
        }

        public bool IsBackgammon()
        {
            //winner bore off all their checkers
            //loser still has checkers on your bar or home
            int winner = GetWinner();
            // Backgammon also needs a loser checker on point 19 or higher, meaning the winner's
            // home board or the bar.
            return (GetPoint(3 - winner, OFF_FIELD_ID) == 0 && GetMaxPoint(3 - winner) >= END_BASE_ID);
        }

        /// <summary>
        /// Calculates the pip count which is typically used to estimate the odds of winning.  Whereas Q learning calculates more complicated odds in the many states, pip is just a simple physics calculation of how quickly someone can make it away from the condition in the simple scenario of not interacting with the other player much
        /// </summary>
        /// <param name="player">1 or 2 as usual</param>
        /// <returns>number of pips, you can only win if you have less pips remaining than your opponent, but they don't estimate very good odds because your opponent will interact with you and take away some of your pieces</returns>
        public int CalcPip(int player)
        {
            int pip = 0;
            // Pip count is each point index times the checkers on it, bar counted as 25; e.g. 2
            // checkers on 24 and 5 on 6 give 78.
            for (int point = 1; point <= BAR_FIELD_ID; point++)
            {
                if (player == 1)
                {
                    pip += point * Checkers1[point];
                }
                else if (player == 2)
                {
                    pip += point * Checkers2[point];
                }
            }
            return pip;
        }

        public int GetMaxPoint(int player)
        {
            // Scans from the bar downward, so the bar counts as the highest point; -1 is returned
            // only when the array is all zero.
            for (int i = BAR_FIELD_ID; i >= OFF_FIELD_ID; i--)
            {
                if (GetPoint(player, i) > 0)
                {
                    return i;
                }
            }
            return -1;

        }

        public bool IsSeparated()
        {
            // The two max points are in opposite numberings; a sum under 25 means the lead
            // checkers have passed each other, so no more contact can happen.
            return GetMaxPoint(1) + GetMaxPoint(2) < BAR_FIELD_ID;
        }


        public bool CanDouble(int player)
        {
            // A player cannot redouble a cube they doubled last, and no doubling is allowed once
            // the cube reaches 16.
            return DoublePlayer != player && DoubleCube < 16;
        }
    }
}
