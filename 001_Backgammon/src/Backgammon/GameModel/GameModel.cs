/*
 * Runs a two-player backgammon match, optionally against a neural-network AI, as a state machine
 * that the caller advances by calling DoNext repeatedly. Each do* handler performs one step
 * (rolling, applying a move, switching players, handling the doubling cube) and sets modelState to
 * the next step. NewGame and NewRound reset shared state. EndGame, through CalcRoundState, turns a
 * finished round into points and app-wide statistics. Virtual hooks let a derived model react to
 * AI actions. SaveSettings and LoadSettings persist the whole model under fixed dictionary keys,
 * which must stay in step.
 */
using System;
using System.Collections.Generic;
using Backgammon2;
using Microsoft.Xna.Framework;
using Salad;
using Backgammon.GameModel.Players;

namespace Backgammon.GameModel
{
	public class GameModel : SaladGameComponent, IAppSettings
	{
		/// <summary>
		/// -1 means no AI player; CreateAI sets 2 in single-player mode, so the human is always
		/// player 1 there.
		/// </summary>
		public int aiPlayerIndex = -1;
		public AIPlayer ai;
		public AIDifficulty aiDifficulty;
		private Random rand = new Random();
		/// <summary>
		/// Dice shown for the current roll; after a double it holds four entries, like DiceHops.
		/// </summary>
		public List<int> CurrentDices = new List<int>();

		public TimeSpan RoundTime = TimeSpan.Zero;

		public bool GameInProgress;

		public bool GameOver;

		public GameState gameState;

		public ModelState modelState;

		public int ScoreToPlayTo;

		public bool DoublingCube;

		public bool CrawfordRule;

		public GameScore GameScore;

		public int PlayerCount;
        
        /// <summary>
        /// Snapshots taken before each applied move, popped by Undo; cleared on every new roll, so
        /// undo never reaches past the current roll.
        /// </summary>
        protected Stack<GameState> history = new Stack<GameState>();

		/// <summary>
		/// Incremented once per player switch, so it counts turns rather than single checker moves.
		/// </summary>
		public int RoundMoves;

		public bool TutorialMode;

		public TutorialFlow CurrentFlow;

		public bool TutorialPaused;
		
		public GameModel (SaladGame game) : base (game)
		{
		}

		public virtual void NewGame()
		{
            // A fresh tutorial game forces a one-point match without cube or Crawford and skips
            // CreateAI and NewRound, so AI, PlayerCount and round counters keep their earlier
            // values.
            TutorialMode = !AppSettingsManager.AppSettings.TutorialPassed;

			GameInProgress = true;
			GameOver = false;
			gameState = new GameState();
			modelState = ModelState.InitialRoll;
			GameScore = new GameScore ();
			if (TutorialMode) 
			{
				ScoreToPlayTo = 1;
				DoublingCube = false;
				CrawfordRule = false;    
                AppSettingsManager.AppSettings.TutorialStarted = true;
            }
			else
			{
                AppSettingsManager.AppSettings.GamesPlayed++;
                ScoreToPlayTo = AppSettingsManager.AppSettings.ScoreToPlayTo;
				// The cube is only offered in matches longer than one point.
				DoublingCube = AppSettingsManager.AppSettings.ScoreToPlayTo > 1 ? AppSettingsManager.AppSettings.DoublingCube : false;
                CrawfordRule = AppSettingsManager.AppSettings.CrawfordRule;
                aiDifficulty = AppSettingsManager.AppSettings.Difficulty;
                PlayerCount = AppSettingsManager.AppSettings.PlayerCount;
                CreateAI();

				NewRound ();
            }
		}

		public virtual void NewRound()
		{
            AppSettingsManager.AppSettings.RoundsPlayed++;

            gameState = new GameState();
            modelState = ModelState.InitialRoll;
			GameInProgress = true;
			GameOver = false;

			GameScore.IsCrawfordRound = false;
			if (CrawfordRule)
			{
				// IsCrawfordRoundWasAlready limits the Crawford round to the first round after a
				// player reaches one point short of the target; e.g. playing to 5 at 4-2 flags it,
				// and the later 4-3 round does not.
				if (!GameScore.IsCrawfordRoundWasAlready) 
				{
					if (ScoreToPlayTo - GameScore.FirstPlayerScore == 1 || ScoreToPlayTo - GameScore.SecondPlayerScore == 1) 
					{
						GameScore.IsCrawfordRound = true;
						GameScore.IsCrawfordRoundWasAlready = true;
					}
				}
			}
			// Called after the Crawford flags are set, so GameScore starts its round with them
			// already decided.
			GameScore.NewRound ();

			history = new Stack<GameState>();
			RoundMoves = 0;
			RoundTime = TimeSpan.Zero;
		}

		public virtual void EndGame()
		{
			GameInProgress = false;
			// Adds the round's points before the GameOver check below reads the totals.
			CalcRoundState ();

			int winner = gameState.GetWinner();
			// Counts a win for the human: the non-AI side against the AI, or player 1 in a
			// two-player game.
			if ((aiPlayerIndex != -1 && winner != aiPlayerIndex) 
				|| (aiPlayerIndex == -1 && winner == 1))
			{
				AppSettingsManager.AppSettings.RoundsWins++;
			}

		    // Records the round with its time in milliseconds, the difficulty or "TwoPlayer", the
		    // winner and the turn count.
		    game.GetScoreManager("BACKGAMMON_TRACKING_WIN8").SaveScore(new ScoreRecord(AppSettingsManager.SaladSettings.PlayerName, (int) RoundTime.TotalMilliseconds), true,(aiPlayerIndex != -1 ? AppSettingsManager.AppSettings.Difficulty.ToString() : "TwoPlayer"),
                winner.ToString(), 
                RoundMoves.ToString());

			if (GameScore.FirstPlayerScore >= ScoreToPlayTo || GameScore.SecondPlayerScore >= ScoreToPlayTo)
			{
				GameOver = true;

				if ((aiPlayerIndex != -1 && winner != aiPlayerIndex) 
					|| (aiPlayerIndex == -1 && winner == 1))
				{
					AppSettingsManager.AppSettings.GamesWins++;
				}
			}
		}

		/// <summary>
		/// Only the argument matching the current state is read: move for WaitForMove,
		/// doublePropose for DiceRoll, confirmDouble for ConfirmDouble, takeDouble for TakeOrDrop.
		/// Returns false when nothing advanced.
		/// </summary>
		public bool DoNext(Move move = null, bool doublePropose = false, bool confirmDouble = false, bool takeDouble = false)
		{
			switch (modelState) 
			{
				case ModelState.InitialRoll:
					return doInitialRoll();
				case ModelState.DisplayWhoFirst:
					return doDisplayWhoFirst();
				case ModelState.WaitForMove:
					return doWaitForMove(move);
				case ModelState.AnimateMove:
					return doAnimateMove();
				case ModelState.SwitchToNextPlayer:
					return doSwitchToNextPlayer();
				case ModelState.DiceRoll:
					return doDiceRoll(doublePropose);
				case ModelState.RoundComplete:
					return doRoundComplete();
				case ModelState.ConfirmDouble:
					return doConfirmDouble(confirmDouble);
				case ModelState.TakeOrDrop:
					return doTakeOrDrop(takeDouble);
				case ModelState.GammonCelebration:
					return doGammonCelebration();
				case ModelState.BackgammonCelebration:
					return doBackgammonCelebration();
				case ModelState.AnimateDouble:
					return doAnimateDouble();
				case ModelState.AiTakeDouble:
					return doAiTakeDouble();
				case ModelState.AiDropDouble:
					return doAiDropDouble();
				case ModelState.LastMoveDelay:
					return doLastMoveDelay();
			}
			return false;
		}

		public bool doInitialRoll()
		{
			gameState.DiceHops.Clear ();

			if (TutorialMode)
			{
				// Fixed 2-1 opening so player 1 always starts the tutorial.
				gameState.DiceHops.Add (2);
				gameState.DiceHops.Add(1);
                CurrentFlow = TutorialFlow.BeginGameInfo1;
            }
			else
			{
				gameState.DiceHops.Add (rand.Next (6) + 1);
				gameState.DiceHops.Add (rand.Next (6) + 1);
			}
			CurrentDices.Clear ();
			CurrentDices.AddRange (gameState.DiceHops);

			// A tie returns false and leaves modelState at InitialRoll, so the next DoNext
			// rerolls.
			if (gameState.DiceHops[0] == gameState.DiceHops[1]) 
			{
				return false;
			}

			// The higher die starts; e.g. 5-3 gives player 1, 2-6 gives player 2. The opening dice
			// stay in DiceHops and are played by the starter.
			if (gameState.DiceHops[0] > gameState.DiceHops[1])
			{
				gameState.CurrentPlayer = 1;
			}
			else
			{
				gameState.CurrentPlayer = 2;
			}

			if (DoublingCube) 
			{
				gameState.DoublePlayer = 0;
			}

			modelState = ModelState.DisplayWhoFirst;
			return true;
		}

		public bool doDisplayWhoFirst()
		{
			// When the AI opens, it plays the opening dice at once: the whole chain goes to the
			// AiMove hook and only the first move is applied here.
			if (IsAiTurn)
			{
				// we start the game. so do ai move
				List<Move> moves = ai.GetMoveChain(gameState);

				AiMove(moves);
				return doWaitForMove(moves[0]);
			}

			modelState = ModelState.WaitForMove;
			return true;
		}

		public bool doWaitForMove(Move move)
		{
			// The copy must be pushed before ApplyMove changes the state, or Undo would restore
			// the changed position.
			history.Push(new GameState(this.gameState)); /* Prepare undo */			

			modelState = ModelState.AnimateMove;

			gameState.ApplyMove (move);
			
			return true;
		}

		public bool doAnimateMove()
		{
            int winner = gameState.GetWinner();
			// Backgammon is tested before gammon, so it takes precedence. The celebration states
			// defer EndGame to the next DoNext.
			if (winner != WinStates.NotYet) 
			{
				if (gameState.IsBackgammon ())
				{
					modelState = ModelState.BackgammonCelebration;
				}
				else if (gameState.IsGammon ())
				{
					modelState = ModelState.GammonCelebration;
				}
				else 
				{
					modelState = ModelState.RoundComplete;
					EndGame ();
				}

				return true;
			}

			if (gameState.IsCurrentTurnComplete ())
			{
				// In a game against the AI, finishing the human's turn passes through
				// LastMoveDelay before the switch.
				if (aiPlayerIndex > 0 && gameState.CurrentPlayer != aiPlayerIndex) 
				{
					modelState = ModelState.LastMoveDelay;
				} 
				else if (gameState.DiceHops.Count <= 0)
				{
                    // With no dice left the switch happens in this same call. Otherwise the
                    // leftover dice are shown while the state waits at SwitchToNextPlayer.
                    return doSwitchToNextPlayer();
				} 
				else 
				{
					modelState = ModelState.SwitchToNextPlayer;
				}

				return true;
			}

			modelState = ModelState.WaitForMove;

			return true;
		}

        public bool doLastMoveDelay()
        {
            if (gameState.DiceHops.Count <= 0)
            {
                return doSwitchToNextPlayer();
            }

            modelState = ModelState.SwitchToNextPlayer;

            return true;
        }

        public virtual bool doSwitchToNextPlayer()
		{
            gameState.SwitchPlayers();
		    this.RoundMoves++;

            if (IsAiTurn)
            {
                // The AI may only offer a double at the start of its turn, before rolling, and
                // never in the Crawford round. Its offer goes straight to TakeOrDrop for the
                // human's answer, skipping ConfirmDouble.
                if (DoublingCube && !GameScore.IsCrawfordRound && gameState.CanDouble(gameState.CurrentPlayer) 
                    && ai.ShouldProposeDoubling(gameState, GameScore))
                {
                    AiProposeDoubling();
                    modelState = ModelState.TakeOrDrop;
                }
                else
                {
                    modelState = ModelState.DiceRoll;
                    AiRoll();
                }
                
                return true;
            }

            modelState = ModelState.DiceRoll;

            return true;
		}

		public bool doDiceRoll(bool doublePropose)
		{
			// A human asking to double before rolling goes to ConfirmDouble instead of rolling.
			if (doublePropose)
			{
				modelState = ModelState.ConfirmDouble;
				return true;
			}

			CurrentDices.Clear ();
			gameState.DiceHops.Clear ();
			gameState.DiceHops.Add (rand.Next (6) + 1);
			gameState.DiceHops.Add (rand.Next (6) + 1);

            // BestOfOnePointFive applies the adjustment on about half the rolls, through
            // rand.Next(2).
            if (Experiments.RollAdjustmentExperiment == Experiments.RollAdjustment.BestOfTwoForPlayer || (Experiments.RollAdjustmentExperiment == Experiments.RollAdjustment.BestOfOnePointFiveForPlayer && this.rand.Next(2) == 0))
            {
                // A non-double roll by the human is rerolled once and the two results are compared
                // with getOpponentMaxChanceToWin. The first roll is kept only when its value is
                // higher than the reroll's.
                if (aiPlayerIndex != -1 && ai is TDPlayer2 && gameState.CurrentPlayer != aiPlayerIndex && gameState.DiceHops[0] != gameState.DiceHops[1])
                {
                    var chanceFor2 = (ai as TDPlayer2).getOpponentMaxChanceToWin(this.gameState);
                    var dices = gameState.DiceHops;
                    gameState.DiceHops = new List<int>();
                    gameState.DiceHops.Add(rand.Next(6) + 1);
                    gameState.DiceHops.Add(rand.Next(6) + 1);
                    // A double reroll is expanded to four dice so it is evaluated as it would be
                    // played.
                    if (gameState.DiceHops[0] == gameState.DiceHops[1])
                    {
                        gameState.DiceHops.Add(gameState.DiceHops[0]);
                        gameState.DiceHops.Add(gameState.DiceHops[0]);
                    }
                    var chanceFor1 = (ai as TDPlayer2).getOpponentMaxChanceToWin(this.gameState);
                    if (chanceFor2 > chanceFor1)
                    {
                        gameState.DiceHops = dices;
                    }
                    // Trims back to two dice because the doubles expansion below adds the extra
                    // pair again.
                    if (gameState.DiceHops.Count > 2)
                    {
                        gameState.DiceHops.RemoveRange(2, gameState.DiceHops.Count - 2);
                    }
                }
            }
            else if (Experiments.RollAdjustmentExperiment == Experiments.RollAdjustment.WorstOfTwoForAI)
            {
                // An AI double is rerolled once. The original is kept only if the reroll is a
                // higher double; e.g. 3-3 then 5-5 keeps 3-3, while 3-3 then 2-2 or 4-1 uses the
                // reroll.
                if (aiPlayerIndex != -1 && ai is TDPlayer2 && gameState.CurrentPlayer == aiPlayerIndex && gameState.DiceHops[0] == gameState.DiceHops[1])
                {
                    var dices = gameState.DiceHops;
                    gameState.DiceHops = new List<int>();
                    gameState.DiceHops.Add(rand.Next(6) + 1);
                    gameState.DiceHops.Add(rand.Next(6) + 1);
                    if (gameState.DiceHops[0] == gameState.DiceHops[1] && gameState.DiceHops[0] > dices[0])
                    {
                        gameState.DiceHops = dices;
                    }
                }
            }

            /* For tutorial. Reroll until the dice differ */
            if (TutorialMode)
            {
                // The tutorial rerolls doubles before the statistics are recorded, so the totals
                // count only the roll that is played.
                while (gameState.DiceHops[0] == gameState.DiceHops[1])
                {
                    gameState.DiceHops.Clear();
                    gameState.DiceHops.Add(rand.Next(6) + 1);
                    gameState.DiceHops.Add(rand.Next(6) + 1);
                }
            }

            if (gameState.CurrentPlayer == 1)
			{
				// Both dice are added first; a double adds twice the face again below, so 4-4
				// counts 16.
				GameScore.CurrentRoundStats.FirstPlayerTotalDice += gameState.DiceHops [0] + gameState.DiceHops [1];
			}
			else
			{
				GameScore.CurrentRoundStats.SecondPlayerTotalDice += gameState.DiceHops [0] + gameState.DiceHops [1];
			}

            if (gameState.DiceHops[0] == gameState.DiceHops[1]) 
			{
				gameState.DiceHops.Add (gameState.DiceHops[0]);
				gameState.DiceHops.Add (gameState.DiceHops[0]);

				if (gameState.CurrentPlayer == 1)
				{
					GameScore.CurrentRoundStats.FirstPlayerTotalDice += gameState.DiceHops [0] * 2;
					GameScore.CurrentRoundStats.FirstPlayerDouble++;
				}
				else
				{
					GameScore.CurrentRoundStats.SecondPlayerTotalDice += gameState.DiceHops [0] * 2;
					GameScore.CurrentRoundStats.SecondPlayerDouble++;
				}

				// The Doubles statistic counts only the human's doubles, by the same human-side
				// rule as EndGame.
				if ((aiPlayerIndex != -1 && gameState.CurrentPlayer != aiPlayerIndex) 
					|| (aiPlayerIndex == -1 && gameState.CurrentPlayer == 1)) 
				{
					AppSettingsManager.AppSettings.Doubles++;
				}
			}

			CurrentDices.AddRange (gameState.DiceHops);

			// Undo snapshots from the previous turn are dropped once new dice are rolled.
			history.Clear ();

			if (gameState.DiceHops [0] == gameState.DiceHops [1]) 
			{
				modelState = ModelState.AnimateDouble;
				return true;
			}

			// A roll can leave the turn complete at once; the state then goes straight to the
			// switch.
			if (gameState.IsCurrentTurnComplete ()) 
			{
				modelState = ModelState.SwitchToNextPlayer;
				return true;
			}

			if (IsAiTurn)
			{
				// The AI plays the first move of its chain now; later moves of the chain are
				// applied by the AiMove hook through further DoNext calls.
				List<Move> moves = ai.GetMoveChain (gameState);

				AiMove (moves);
				return doWaitForMove (moves [0]);
			}

			modelState = ModelState.WaitForMove;

            return true;
        }

		/// <summary>
		/// Runs the same post-roll branching as doDiceRoll, after the double has been shown.
		/// </summary>
		public bool doAnimateDouble()
		{
			if (gameState.IsCurrentTurnComplete()) 
			{
				modelState = ModelState.SwitchToNextPlayer;
				return true;
			}

			if (IsAiTurn) 
			{
				List<Move> moves = ai.GetMoveChain (gameState);

				AiMove (moves);
				return doWaitForMove (moves [0]);
			} 

			modelState = ModelState.WaitForMove;

			return true;
		}

		public bool doRoundComplete()
		{
			// Terminal state: DoNext stops advancing until NewRound or NewGame resets modelState.
			return false;
		}

		public bool doConfirmDouble (bool confirmDouble)
		{
			if (confirmDouble) 
			{
				// 3 - CurrentPlayer gives the opponent (1 to 2, 2 to 1), who answers the offer. An
				// AI opponent decides here; a human opponent is asked through TakeOrDrop.
				if (aiPlayerIndex == 3 - gameState.CurrentPlayer) 
				{
					if (ai.ShouldTakeDoubling (gameState, GameScore)) 
					{
						modelState = ModelState.AiTakeDouble;
						return true;
					}
					else 
					{
						modelState = ModelState.AiDropDouble;
						return true;
					}
				}

				modelState = ModelState.TakeOrDrop;
			} 
			else
			{
				// A withdrawn offer returns to DiceRoll, so the next DoNext rolls normally.
				modelState = ModelState.DiceRoll;
			}

			return true;
		}

		public bool doTakeOrDrop (bool takeDouble)
		{
			if (!takeDouble) 
			{
				// The offered player dropped. EndGame scores it through CalcRoundState, which
				// awards the current cube value, e.g. 2 points with the cube on 2.
				gameState.DroppingPlayer = 3 - gameState.CurrentPlayer;
				modelState = ModelState.RoundComplete;
				EndGame ();
			} 
			else
			{
				// The cube is capped at 16; e.g. 8 becomes 16 and 16 stays 16.
				gameState.DoubleCube = Math.Min (16, gameState.DoubleCube * 2);
				gameState.DoublePlayer = gameState.CurrentPlayer;

				// When the AI made the accepted offer it is still its turn, so it rolls at once.
				if (IsAiTurn) 
				{
					modelState = ModelState.DiceRoll;
					AiRoll();
				} 
				else
				{
					modelState = ModelState.DiceRoll;
				}
			}

			return true;
		}

		public bool doGammonCelebration()
		{
			modelState = ModelState.RoundComplete;

			EndGame ();

			return true;
		}

		public bool doBackgammonCelebration()
		{
			modelState = ModelState.RoundComplete;

			EndGame ();

			return true;
		}

		public bool doAiTakeDouble()
		{
			modelState = ModelState.TakeOrDrop;

			// Sets TakeOrDrop first so this re-entry into DoNext applies the AI's answer in the
			// same call.
			return DoNext (null, false, false, true);
		}

		public bool doAiDropDouble()
		{
			modelState = ModelState.TakeOrDrop;

			return DoNext (null, false, false, false);
		}

		public void CalcRoundState()
		{
			int winner = gameState.GetWinner ();
			if (winner != WinStates.NotYet)
			{
				int winScore = 1;

				// A dropped double scores the cube value alone, with no gammon or backgammon
				// multiplier.
				if (gameState.DroppingPlayer != 0) 
				{
					winScore = gameState.DoubleCube;
				} 
				else
				{
					if (gameState.IsBackgammon ()) 
					{
						if ((aiPlayerIndex != -1 && winner != aiPlayerIndex) 
							|| (aiPlayerIndex == -1 && winner == 1)) 
						{
							AppSettingsManager.AppSettings.Backgammons++;
						}

						winScore = 3;
					}
					else if (gameState.IsGammon ()) 
					{
						if ((aiPlayerIndex != -1 && winner != aiPlayerIndex) 
							|| (aiPlayerIndex == -1 && winner == 1)) 
						{
							AppSettingsManager.AppSettings.Gammons++;
						}
							
						winScore = 2;
					}

					// Base points are 1, 2 for a gammon or 3 for a backgammon, times the cube;
					// e.g. a gammon with the cube on 4 scores 8.
					winScore *= gameState.DoubleCube;
				}

				if (winner == 1) 
				{
					// The round score is assigned while the match score accumulates; only the
					// winner's fields change.
					GameScore.FirstPlayerCurrentRoundScore = winScore;
					GameScore.FirstPlayerRoundsWin++;
					GameScore.FirstPlayerScore += winScore;
				} 
				else 
				{
					GameScore.SecondPlayerCurrentRoundScore = winScore;
					GameScore.SecondPlayerRoundsWin++;
					GameScore.SecondPlayerScore += winScore;
				}
			}
		}

		public bool IsAiTurn
		{
			get 
			{ 
				if (ai == null) 
				{
					return false;
				}

				// False whenever no AI exists, including two-player games where aiPlayerIndex is
				// -1.
				return (gameState.CurrentPlayer == aiPlayerIndex);
			}
		}
        
    
		/// <summary>
		/// Empty hooks that a derived model can override to react to AI rolls, move chains and
		/// doubling offers.
		/// </summary>
		public virtual void AiRoll()
		{

		}

		public virtual void AiMove(List<Move> move)
		{

		}

		public virtual void AiProposeDoubling()
		{
			
		}

		private void CreateAI()
		{
			// Only a single-player game creates the AI, always as player 2, backed by a network
			// loaded from a file. Any other count clears it.
			if (PlayerCount == 1)
			{
                ai = new TDPlayer2("TD AI", 2, new NeuralNetwork("train700300.txt"));
                aiPlayerIndex = 2;
            }
			else
			{
				ai = null;
				aiPlayerIndex = -1;
			}
		}

		public virtual void Undo()
		{
			// Stack.Pop throws on an empty stack, so callers must not undo when no move of the
			// current roll was applied.
			gameState	= history.Pop();
			modelState	= ModelState.WaitForMove;
		}

       

		public override void Update(GameTime gameTime)
		{
			base.Update(gameTime);
			// RoundTime accumulates game time every frame and is reset only in NewRound; EndGame
			// reports it in milliseconds.
			RoundTime = RoundTime.Add (gameTime.ElapsedGameTime);
		}

		public virtual void LoadSettings(Dictionary<string, object> dict)
		{
			GameInProgress = (bool)dict ["GameInProgress"];
			GameOver = (bool)dict ["GameOver"];
			gameState = (GameState)dict ["gameState"];
			// Enum and integer values go through Convert.ToInt32, so any boxed numeric type read
			// back from storage converts.
			modelState = (ModelState)Convert.ToInt32 (dict ["modelState"]);
			ScoreToPlayTo = Convert.ToInt32 (dict ["ScoreToPlayTo"]);
			DoublingCube = (bool)dict ["DoublingCube"];
			CrawfordRule = (bool)dict ["CrawfordRule"];
			GameScore = (GameScore)dict ["GameScore"];
			aiDifficulty = (AIDifficulty)Convert.ToInt32(dict ["aiDifficulty"]);
			aiPlayerIndex = Convert.ToInt32 (dict ["aiPlayerIndex"]);
			CurrentDices = (List<int>)dict ["CurrentDices"];
			PlayerCount = Convert.ToInt32 (dict ["PlayerCount"]);
			TutorialMode = (bool)dict ["TutorialMode"];
			CurrentFlow = (TutorialFlow)Convert.ToInt32(dict ["CurrentFlow"]);
			TutorialPaused = (bool)dict ["TutorialPaused"];
			// Stack enumerates top-first, so the saved list holds the newest state first; the stack
			// is rebuilt from the oldest state, which leaves the newest on top again.
			history = new Stack<GameState>(System.Linq.Enumerable.Reverse((List<GameState>)dict ["history"]));
			// RoundTime is stored as ticks, a long, and rebuilt from them.
			RoundTime = TimeSpan.FromTicks ((long)dict ["RoundTime"]);
			RoundMoves = Convert.ToInt32 (dict ["RoundMoves"]);

			// The AI object is not saved. It is rebuilt from PlayerCount, which also resets
			// aiPlayerIndex to match.
			CreateAI();
		}

		public virtual void SaveSettings(Dictionary<string, object> dict)
		{
			dict ["GameInProgress"] = GameInProgress;
			dict ["GameOver"] = GameOver;
			// gameState, GameScore and CurrentDices are stored as the live objects, not copied
			// here.
			dict ["gameState"] = gameState;
			dict ["modelState"] = modelState;
			dict ["ScoreToPlayTo"] = ScoreToPlayTo;
			dict ["DoublingCube"] = DoublingCube;
			dict ["CrawfordRule"] = CrawfordRule;
			dict ["GameScore"] = GameScore;
			dict ["aiDifficulty"] = aiDifficulty;
			dict ["aiPlayerIndex"] = aiPlayerIndex;
			dict ["CurrentDices"] = CurrentDices;
			dict ["PlayerCount"] = PlayerCount;
			dict ["TutorialMode"] = TutorialMode;
			dict ["CurrentFlow"] = CurrentFlow;
			dict ["TutorialPaused"] = TutorialPaused;
			// Copies the stack into a list in top-first order, the order that LoadSettings
			// reverses.
			dict ["history"] = new List<GameState>(history);
			dict ["RoundTime"] = RoundTime.Ticks;
			dict ["RoundMoves"] = RoundMoves;
		}
	}
}
