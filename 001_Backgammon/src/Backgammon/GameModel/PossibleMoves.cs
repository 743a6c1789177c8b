/*
 * Generates moves for the current player of a GameState. GetSingleMoves lists one-die moves.
 * GetAllPossibleChains applies them recursively to cloned states to collect whole turns, keyed by
 * the resulting position. GetAvilableMoves lists the chains one checker can play from a single
 * field and marks hits. The two Flat helpers reduce chain lists to their distinct destination or
 * origin fields.
 */
using Backgammon.GameModel.Players;
using System.Collections.Generic;
using System.Linq;

namespace Backgammon.GameModel
{
    public class PossibleMoves
    {
        /// <summary>
        /// Two chains are equal when they start on the same field and end on the same field,
        /// whatever steps or dice lie between. The hash uses the same two values, so it agrees with
        /// Equals. Both methods need non-empty lists, because they index element 0.
        /// </summary>
        public class MoveComparer : IEqualityComparer<List<Move>>
        {
            public bool Equals(List<Move> x, List<Move> y)
            {
                return x [0].From == y [0].From && x [x.Count - 1].To == y [y.Count - 1].To;
            }

            public int GetHashCode(List<Move> obj)
            {
                return (obj [0].From.ToString() + "-" + obj [obj.Count - 1].To.ToString()).GetHashCode();
            }
        }

        /// <summary>
        /// While any of the current player's checkers is on the bar, only entering moves are built
        /// and the method returns early, so no other checker can move. Entry lands on 24 - hop + 1,
        /// so a hop of 3 enters at point 22. Otherwise the target is fromPoint - hop clamped at 0;
        /// for example, from point 4 with a 6 it gives 0. A die value that appears more than once
        /// in DiceHops adds the same move once per occurrence.
        /// </summary>
        public static List<Move> GetSingleMoves(GameState state)
        {
            List<Move> moves = new List<Move>();

            if (state.GetPoint(state.CurrentPlayer, GameState.BAR_FIELD_ID) > 0) {
                foreach (int hop in state.DiceHops) {
                    Move move = new Move(state.CurrentPlayer, GameState.BAR_FIELD_ID, 24 - hop + 1, hop);
                    if (state.IsMoveValid(move, true)) {
                        moves.Add(move);
                    }
                }
                return moves;
            }

            for (int fromPoint = 1; fromPoint <= GameState.NUM_FIELDS; fromPoint++) {
                if (state.GetPoint(state.CurrentPlayer, fromPoint) > 0) {
                    foreach (int hop in state.DiceHops) {
                        Move move = new Move(state.CurrentPlayer, fromPoint, System.Math.Max(0, fromPoint - hop), hop);

                        if (state.IsMoveValid(move, true)) {
                            moves.Add(move);
                        }
                    }
                }
            }

            return moves;
        }

        /// <summary>
        /// Depth-first search over clones, so the caller's state is never changed. A state with no
        /// single moves stores its chain as it stands, so a blocked root stores the empty starting
        /// chain. A chain is also stored as soon as the dice run out or a winner is decided. A
        /// later chain whose end state equals an existing key replaces the earlier entry.
        /// </summary>
        public static void GetAllPossibleChains(GameState state, List<Move> currentChain, ref Dictionary<GameState, List<Move>> result)
        {
            List<Move> singleMoves = GetSingleMoves(state);

            if (singleMoves.Count == 0) {
                result [state] = currentChain;
            }

            foreach (Move move in singleMoves) {
                GameState clonedState = new GameState(state);
                clonedState.ApplyMove(move);
                List<Move> newChain = new List<Move>(currentChain);
                newChain.Add(move);

                if (clonedState.DiceHops.Count == 0 || clonedState.GetWinner() != WinStates.NotYet) {
                    result [clonedState] = newChain;
                } else {
                    GetAllPossibleChains(clonedState, newChain, ref result);
                }
            }
        }

        /// <summary>
        /// diceUsed defaults to hop. A caller passes it separately when the start field is a
        /// computed position rather than a real checker's field.
        /// </summary>
        private static Move GenerateMove(int startField, int hop, GameState state, int diceUsed = -1)
        {
            return new Move(state.CurrentPlayer, startField, System.Math.Max(0, startField - hop), diceUsed != -1 ? diceUsed : hop);
        }

        /// <summary>
        /// Expects at least one die in DiceHops, because DiceHops[0] is read unconditionally. Each
        /// prefix of a chain is added as its own entry, so one checker's one-, two- and
        /// further-step plays are all offered.
        /// </summary>
        public static List<List<Move>> GetAvilableMoves(int fieldId, GameState state)
        {
            List<List<Move>> allPossibleMoves = new List<List<Move>>();

            // With doubles, the chain grows one step per remaining die, up to four. Each further
            // step needs three things: fewer than two of the player's checkers on the bar, a valid
            // hop from fieldId minus the steps already taken, and a previous step that did not
            // bear off (To > 0). All checks use the unchanged state. Example: field 13 with double
            // 3s yields 13→10, then 10→7, 7→4 and 4→1, as four chains.
            if (state.DiceHops.Count > 1 && state.DiceHops [0] == state.DiceHops [1]) {
                if (state.IsMoveValid(GenerateMove(fieldId, state.DiceHops [0], state), true)) {
                    List<Move> currentMove = new List<Move>();
                    currentMove.Add(GenerateMove(fieldId, state.DiceHops [0], state));
                    allPossibleMoves.Add(currentMove);

                    if (state.GetCurrentPlayerPoint(GameState.BAR_FIELD_ID) < 2 && state.IsMoveValid(GenerateMove(fieldId - state.DiceHops [0], state.DiceHops [0], state, state.DiceHops [0]), false) &&
                        state.DiceHops.Count >= 2 && currentMove.Last().To > 0) {
                        currentMove = new List<Move>(currentMove);
                        currentMove.Add(GenerateMove(currentMove [0].To, state.DiceHops [1], state));
                        allPossibleMoves.Add(currentMove);

                        if (state.IsMoveValid(GenerateMove(fieldId - state.DiceHops [0] * 2, state.DiceHops [0], state, state.DiceHops [0]), false) &&
                            state.DiceHops.Count >= 3 && currentMove.Last().To > 0) {
                            currentMove = new List<Move>(currentMove);
                            currentMove.Add(GenerateMove(currentMove [1].To, state.DiceHops [2], state));
                            allPossibleMoves.Add(currentMove);

                            if (state.IsMoveValid(GenerateMove(fieldId - state.DiceHops [0] * 3, state.DiceHops [0], state, state.DiceHops [0]), false) &&
                                state.DiceHops.Count >= 4 && currentMove.Last().To > 0) {
                                currentMove = new List<Move>(currentMove);
                                currentMove.Add(GenerateMove(currentMove [2].To, state.DiceHops [3], state));
                                allPossibleMoves.Add(currentMove);
                            }
                        }
                    }
                }
            } else {
                // With two different dice, each die is tried first and may be followed by the
                // other from its landing field. Example: field 13 with dice 5 and 2 gives [13→8],
                // [13→8, 8→6], [13→11] and [13→11, 11→6]. With one die left, only the first block
                // can add anything.
                if (state.IsMoveValid(GenerateMove(fieldId, state.DiceHops [0], state), true)) {
                    List<Move> currentMove = new List<Move>();
                    currentMove.Add(GenerateMove(fieldId, state.DiceHops [0], state));
                    allPossibleMoves.Add(currentMove);

                    if (state.GetCurrentPlayerPoint(GameState.BAR_FIELD_ID) < 2 && state.DiceHops.Count > 1 &&
                        state.IsMoveValid(GenerateMove(fieldId - state.DiceHops [0], state.DiceHops [1], state, state.DiceHops [1]), false) && currentMove.Last().To > 0) {
                        currentMove = new List<Move>(currentMove);
                        currentMove.Add(GenerateMove(currentMove [0].To, state.DiceHops [1], state));
                        allPossibleMoves.Add(currentMove);
                    }
                }

                if (state.DiceHops.Count > 1 && state.IsMoveValid(GenerateMove(fieldId, state.DiceHops [1], state), true)) {
                    List<Move> currentMove = new List<Move>();
                    currentMove.Add(GenerateMove(fieldId, state.DiceHops [1], state));
                    allPossibleMoves.Add(currentMove);

                    if (state.GetCurrentPlayerPoint(GameState.BAR_FIELD_ID) < 2 && state.DiceHops.Count > 1 &&
                        state.IsMoveValid(GenerateMove(fieldId - state.DiceHops [1], state.DiceHops [0], state, state.DiceHops [0]), false)  && currentMove.Last().To > 0) {
                        currentMove = new List<Move>(currentMove);
                        currentMove.Add(GenerateMove(currentMove [0].To, state.DiceHops [0], state));
                        allPossibleMoves.Add(currentMove);
                    }
                }
            }

            // Each extended chain copies the list but shares Move instances with its shorter
            // prefix. A shared move sits at the same position after the same earlier moves in
            // every chain, so it gets the same flag in each.
            foreach (List<Move> singleMove in allPossibleMoves) {
                List<int> hitMoves = new List<int>();
                foreach (Move move in singleMove) {
                    if (move.To > 0) {
                        if (state.GetOpponentPoint(move.To) > 0 && !hitMoves.Contains(move.To)) {
                            move.IsHit = true;
                            hitMoves.Add(move.To);
                        } else {
                            move.IsHit = false;
                        }
                    }
                }
            }

            return allPossibleMoves;
        }

        /// <summary>
        /// Distinct To fields across all chains, in first-seen order. For example, [13→8] and
        /// [13→8, 8→6] give [8, 6].
        /// </summary>
        public static List<int> FlatMovesTo(IEnumerable<IEnumerable<Move>> list)
        {
            List<int> result = new List<int>();

            foreach (var single in list) {
                foreach (var item in single) {
                    if (!result.Contains(item.To)) {
                        result.Add(item.To);
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Distinct From fields across all chains, in first-seen order. Duplicates are skipped
        /// through List.Contains.
        /// </summary>
        public static List<int> FlatMovesFrom(IEnumerable<IEnumerable<Move>> list)
        {
            List<int> result = new List<int>();

            foreach (var single in list) {
                foreach (var item in single) {
                    if (!result.Contains(item.From)) {
                        result.Add(item.From);
                    }
                }
            }

            return result;
        }
    }
}
