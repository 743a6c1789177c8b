/*
 * A sigmoid network unit, and an AI player that rates every reachable position with a neural
 * network and can learn by temporal-difference updates. For a move, getMoveChain lists every move
 * chain, encodes each resulting board with boardToVector, and scores it with computeUtility. The
 * best chain is played, and backprop pulls the current position's output toward the chosen
 * position's output. GameComplete applies a final update toward the real result and clears the
 * eligibility traces. Those traces are static, so every instance shares them, and each new player
 * replaces them with zeroed arrays.
 */
using System;
using System.Collections.Generic;


using Backgammon.GameModel;
using Backgammon.GameModel.Players;

using Salad;

namespace Backgammon2
{
    /// <summary>
    /// The weighted sum of the previous layer's values, passed through a sigmoid.
    /// </summary>
    public class HiddenUnit : Unit
    {
        public const int MIN_INITIAL_WEIGHT = -1;
        public const int MAX_INITIAL_WEIGHT = 1;

        public double[] weights;
        protected Unit[] units;
        protected double value;
        private int len;

        /// <summary>
        /// Weights start at zero until randomizeWeights fills them.
        /// </summary>
        public HiddenUnit(Unit[] units, Random random)
        {
            this.units = units;
            len = units.Length;
            weights = new double[units.Length];
        }
        public HiddenUnit(Unit[] units, double[] weights)
        {
            this.units = units;
            len = units.Length;
            this.weights = new double[weights.Length];
            Array.Copy(weights, 0, this.weights, 0, weights.Length);
        }
        public void refreshCache()
        {


        }
        /// <summary>
        /// NextDouble in [0,1) maps to [-1,1), e.g. 0.25 gives -0.5.
        /// </summary>
        public void randomizeWeights(Random random)
        {
            for (int i = 0; i < weights.Length; i++)
            {
                weights[i] = random.NextDouble() * (1.0 + 1.0) + -1.0;
            }
        }
        protected double getSum()
        {
            // do dot-product of (input, weight) vectors
            double res = 0;
            // Loops over len, the input count, so weights must have at least that many entries.
            for (int i = 0; i < len; i++)
            {
                res += weights[i] * units[i].getValue();
            }
            return res;
        }
        public void recompute()
        {
            value = sigmoid(getSum());
        }
        public double getValue()
        {
            return value;
        }
        /// <summary>
        /// Maps any sum into (0,1); a sum of 0 gives 0.5.
        /// </summary>
        protected double sigmoid(double x)
        {
            return 1 / (1 + Math.Exp(-x));
        }
    }

    public class TDPlayer2 : AIPlayer
    {
        /// <summary>
        /// LAMBDA decays the traces on each update; ALPHA and BETA are the step sizes for the
        /// output and hidden weights.
        /// </summary>
        public const double LAMBDA = 0.7;
        public const double ALPHA = 0.02;
        public const double BETA = 0.02;
        /// <summary>
        /// 192 point inputs (8 per field) plus indices 192 to 200 for bar, off, pip, race and side
        /// to move.
        /// </summary>
        public const int NUM_INPUT = 201;
        public const int NUM_HIDDEN = 40;
        public const int NUM_OUTPUT = 2;

        /// <summary>
        /// When false, backprop changes neither the traces nor the weights.
        /// </summary>
        public static bool LearningEnabled;

        private NeuralNetwork net;
        // eligibility traces of the output and hidden layer weights
        private static double[,] Ew;
        /// <summary>
        /// Indexed [input, hidden, output]; Ew is indexed [hidden, output], matching a net with one
        /// hidden layer.
        /// </summary>
        private static double[,,] Ev;
        /// <summary>
        /// Reused buffer: each boardToVector call overwrites and returns this same array.
        /// </summary>
        private double[] currentBoardVector;
        private Random rand = new Random();

        public TDPlayer2(string name, int playerIndex, NeuralNetwork network)
            : base(name, playerIndex)
        {
            net = network;
            Ew = new double[NUM_HIDDEN, NUM_OUTPUT];
            Ev = new double[NUM_INPUT, NUM_HIDDEN, NUM_OUTPUT];
            currentBoardVector = new double[NUM_INPUT];
        }

        /// <summary>
        /// Sets the race input when the two players' highest occupied indices sum below 25, e.g. 10
        /// and 12 give 22.
        /// </summary>
        private bool IsRace(GameState state)
        {
            return getMaxPoint(state, PlayerIndex) + getMaxPoint(state, 3 - PlayerIndex) < 25;
        }

        /// <summary>
        /// Returns -1 when the player has no checkers anywhere in the scanned range.
        /// </summary>
        public int getMaxPoint(GameState state, int player)
        {
            int maxPoint = -1;
            for (int point = GameState.OFF_FIELD_ID; point <= GameState.BAR_FIELD_ID; point++)
            {
                if (state.GetPoint(player, point) > 0)
                    maxPoint = point;
            }
            return maxPoint;
        }

        /// <summary>
        /// Counts are encoded in units: 1 checker gives [1,0,0,0], 2 gives [1,1,0,0], and 5 gives
        /// [1,1,1,3.5].
        /// </summary>
        public double[] boardToVector(GameState state, int nextToPlay)
        {
            // 8 inputs per point: 4 for the first player, 4 for the second
            for (int point = 0; point < GameState.NUM_FIELDS; point++)
            {
                for (int player = 1; player <= 2; player++)
                {
                    var checkers = state.GetPoint(player, point + 1);
                    int offset = point * 8 + (player - 1) * 4;

                    currentBoardVector[offset + 0] = checkers > 0 ? 1.0 : 0.0;
                    currentBoardVector[offset + 1] = checkers > 1 ? 1.0 : 0.0;
                    currentBoardVector[offset + 2] = checkers > 2 ? 1.0 : 0.0;
                    currentBoardVector[offset + 3] = checkers > 3 ? checkers - 1.5 : 0.0;
                }
            }

            // Bar and off counts are scaled by 2 and 15, and pip counts by 167.
            currentBoardVector[192] = state.GetPoint(1, GameState.BAR_FIELD_ID) / 2.0;
            currentBoardVector[193] = state.GetPoint(2, GameState.BAR_FIELD_ID) / 2.0;
            currentBoardVector[194] = state.GetPoint(1, GameState.OFF_FIELD_ID) / 15.0;
            currentBoardVector[195] = state.GetPoint(2, GameState.OFF_FIELD_ID) / 15.0;
            currentBoardVector[196] = state.CalcPip(1) / 167.0;
            currentBoardVector[197] = state.CalcPip(2) / 167.0;
            currentBoardVector[198] = IsRace(state) ? 1.0 : 0.0;

            // Both side-to-move flags stay 0 when nextToPlay is 0, which is used for finished
            // games.
            currentBoardVector[199] = 0;
            currentBoardVector[200] = 0;
            if (nextToPlay == 1)
                currentBoardVector[199] = 1;
            else if (nextToPlay == 2)
                currentBoardVector[200] = 1;

            return currentBoardVector;
        }

        /// <summary>
        /// The sigmoid derivative expressed through the unit's output, e.g. 0.8 gives 0.16.
        /// </summary>
        public double gradient(HiddenUnit u)
        {
            return u.getValue() * (1 - u.getValue());
        }

        /// <summary>
        /// Assumes layer 0 is hidden and layer 1 is the output. Each trace decays by LAMBDA and
        /// adds the current gradient, with Ev chaining through the output weight and the hidden
        /// gradient. Then every weight moves by rate times error times trace. The traces are
        /// computed before any weight changes, so they use the old weights.
        /// </summary>
        public void backprop(double[] input, double[] output, double[] expected)
        {
            if (!LearningEnabled)
                return;

            // update the eligibility traces
            for (int j = 0; j < net.hidden[0].Length; j++)
            {
                for (int k = 0; k < output.Length; k++)
                {
                    Ew[j, k] = LAMBDA * Ew[j, k] + gradient(net.hidden[1][k]) * net.hidden[0][j].getValue();
                    for (int i = 0; i < input.Length; i++)
                    {
                        Ev[i, j, k] = LAMBDA * Ev[i, j, k] + gradient(net.hidden[1][k]) * net.hidden[1][k].weights[j] * gradient(net.hidden[0][j]) * input[i];
                    }
                }
            }

            double[] error = new double[output.Length];
            for (int k = 0; k < output.Length; k++)
                error[k] = expected[k] - output[k];

            // adjust the weights along the traces
            for (int j = 0; j < net.hidden[0].Length; j++)
            {
                for (int k = 0; k < output.Length; k++)
                {
                    net.hidden[1][k].weights[j] += ALPHA * error[k] * Ew[j, k];
                    for (int i = 0; i < input.Length; i++)
                    {
                        net.hidden[0][j].weights[i] += BETA * error[k] * Ev[i, j, k];
                    }
                }
            }
        }

        /// <summary>
        /// Outputs index 0 for player 1 and index 1 for player 2. Noise adds a random amount in [0,
        /// noise). Easy negates the rating so weak moves win, Medium adds up to 0.35, Hard up to
        /// 0.1, and any other level adds none. On Hard, moves rated 0.55 and 0.62 can swap when the
        /// noise differs by more than 0.07.
        /// </summary>
        public double computeUtility(double[] outputVector)
        {
            double noise = 0;
            if (AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Easy)
            {
                // on easy the moves the network rates worst are preferred
                noise = 0.35;
                if (PlayerIndex == 1)
                    return -outputVector[0] + rand.NextDouble() * noise;
                return -outputVector[1] + rand.NextDouble() * noise;
            }

            if (AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Medium)
                noise = 0.35;
            else if (AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Hard)
                noise = 0.1;

            if (PlayerIndex == 1)
                return outputVector[0] + rand.NextDouble() * noise;
            return outputVector[1] + rand.NextDouble() * noise;
        }

        /// <summary>
        /// Checks run in order: never when state.DoublePlayer is this player, never on Easy or
        /// Medium, and refused at random 65% of the time on Hard. It then declines when the cube
        /// would finish both players or itself, but proposes when it would finish the opponent.
        /// Otherwise it doubles on a win chance above 0.7. For example, target 5, own 1, opponent 3
        /// and cube 2 returns true.
        /// </summary>
        public override bool ShouldProposeDoubling(GameState state, GameScore score)
        {
            if (state.DoublePlayer == PlayerIndex)
                return false;

            if (AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Easy || AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Medium)
                return false;

            if (AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Hard && rand.NextDouble() < 0.65)
                return false;

            if (score.FirstPlayerScore + state.DoubleCube >= AppSettingsManager.AppSettings.ScoreToPlayTo && score.SecondPlayerScore + state.DoubleCube >= AppSettingsManager.AppSettings.ScoreToPlayTo)
                return false;

            int opponentScore = 0;
            int ownScore = 0;
            if (PlayerIndex == 1)
            {
                ownScore = score.FirstPlayerScore;
                opponentScore = score.SecondPlayerScore;
            }
            else
            {
                ownScore = score.SecondPlayerScore;
                opponentScore = score.FirstPlayerScore;
            }

            if (ownScore + state.DoubleCube >= AppSettingsManager.AppSettings.ScoreToPlayTo)
                return false;

            if (opponentScore + state.DoubleCube >= AppSettingsManager.AppSettings.ScoreToPlayTo)
                return true;

            double[] output = net.getValue(boardToVector(state, PlayerIndex));
            double chanceToWin = 0;
            if (PlayerIndex == 1)
                chanceToWin = output[0];
            else
                chanceToWin = output[1];

            return chanceToWin > 0.7;
        }

        /// <summary>
        /// Accepts when the opponent needs no more than the cube value, e.g. target 7, opponent 5,
        /// cube 2. Otherwise it accepts on a win chance above 0.25 with the opponent to move.
        /// </summary>
        public override bool ShouldTakeDoubling(GameState state, GameScore score)
        {
            int opponentScore = 0;
            if (PlayerIndex == 1)
                opponentScore = score.SecondPlayerScore;
            else
                opponentScore = score.FirstPlayerScore;

            if (AppSettingsManager.AppSettings.ScoreToPlayTo - opponentScore <= state.DoubleCube)
                return true;

            double[] output = net.getValue(boardToVector(state, 3 - PlayerIndex));
            double chanceToWin = 0;
            if (PlayerIndex == 1)
                chanceToWin = output[0];
            else
                chanceToWin = output[1];

            return chanceToWin > 0.25;
        }

        /// <summary>
        /// Takes the highest rating the opponent's output reaches over all reachable states;
        /// double.MinValue is returned if none are listed.
        /// </summary>
        public double getOpponentMaxChanceToWin(GameState state)
        {
            Dictionary<GameState, List<Move>> chains = new Dictionary<GameState, List<Move>>();
            PossibleMoves.GetAllPossibleChains(state, new List<Move>(), ref chains);

            double maxChance = double.MinValue;
            foreach (GameState resultState in chains.Keys)
            {
                // Finished positions are encoded with no side to move, and others with the
                // opponent to move next.
                double[] output = net.getValue(boardToVector(resultState, resultState.GetWinner() != WinStates.NotYet ? 0 : 3 - PlayerIndex));
                if (output[3 - PlayerIndex - 1] > maxChance)
                    maxChance = output[3 - PlayerIndex - 1];
            }
            return maxChance;
        }

        protected override List<Move> getMoveChain(GameState state)
        {
            Dictionary<GameState, List<Move>> chains = new Dictionary<GameState, List<Move>>();
            PossibleMoves.GetAllPossibleChains(state, new List<Move>(), ref chains);

            GameState bestState = null;
            double bestUtility = double.MinValue;
            double[] bestOutput = null;

            foreach (GameState resultState in chains.Keys)
            {
                double[] output = net.getValue(boardToVector(resultState, resultState.GetWinner() != WinStates.NotYet ? 0 : 3 - PlayerIndex));
                double utility = computeUtility(output);
                if (utility > bestUtility)
                {
                    bestUtility = utility;
                    bestState = resultState;
                    bestOutput = output;
                }
            }

            // The current board is encoded after the loop so the buffer holds it when backprop
            // reads it; bestOutput is a separate array and is unaffected.
            double[] currentInput = boardToVector(state, PlayerIndex);
            double[] currentOutput = net.getValue(currentInput);
            backprop(currentInput, currentOutput, bestOutput);

            return chains[bestState];
        }

        /// <summary>
        /// The target is one-hot on the winner, and any other result leaves both targets at 0.
        /// </summary>
        public void GameComplete(GameState state)
        {
            double[] expected = new double[2];
            if (state.GetWinner() == 1)
                expected[0] = 1;
            else if (state.GetWinner() == 2)
                expected[1] = 1;

            double[] input = boardToVector(state, 0);
            double[] output = net.getValue(input);
            backprop(input, output, expected);
            // the next game starts with no traces of this one
            Array.Clear(Ew, 0, Ew.Length);
            Array.Clear(Ev, 0, Ev.Length);
        }
    }
}
