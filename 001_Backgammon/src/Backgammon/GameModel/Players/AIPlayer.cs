/*
 * Base for computer players. A subclass picks the moves in getMoveChain, and GetMoveChain returns
 * that chain with IsHit set on each move that lands on an opponent-occupied point. Offering and
 * taking a double are both declined unless a subclass overrides them.
 */
using System;
using System.Collections.Generic;

namespace Backgammon.GameModel.Players
{
    public abstract class AIPlayer : Player
    {
        public AIPlayer(string name, int playerIndex) : base(name, playerIndex)
        {
        }

        public virtual bool ShouldProposeDoubling(GameState state, GameScore score)
        {
            return false;
        }

        public virtual bool ShouldTakeDoubling(GameState state, GameScore score)
        {
            return false;
        }

        protected abstract List<Move> getMoveChain(GameState state);

        public List<Move> GetMoveChain(GameState state)
        {
            var moveChain = getMoveChain(state);

            List<int> hitMoves = new List<int>();
            // Points are checked in the position before the chain starts. A point is marked only
            // on its first landing, and moves with To of 0 or less keep their flag.
            foreach (Move move in moveChain) {
                if (move.To > 0) {
                    if (state.GetOpponentPoint(move.To) > 0 && !hitMoves.Contains(move.To)) {
                        move.IsHit = true;
                        hitMoves.Add(move.To);
                    } else {
                        move.IsHit = false;
                    }
                }
            }

            return moveChain;
        }
    }
}
