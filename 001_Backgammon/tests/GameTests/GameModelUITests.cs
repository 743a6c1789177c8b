/*
 * Plays backgammon matches through the board screen as a user would. BoardGame turns a point of
 * the 1600x960 board layout into one pressed touch, and it can raise the focus-loss and exit
 * handlers directly. Launch and NewMatch start a game from saved settings. Act is the step every
 * match loop relies on: it answers the current dialog or state with a tap (roll, take, or move the
 * first legal checker) or else steps one frame, and RunUntil repeats an action until a condition
 * holds. Matches against the computer can swap in a TDPlayer2 built on ConstantNet to force
 * doubling decisions. The last region checks move rules, hits, bearing off, scoring and the
 * computer's difficulty levels directly on GameState, PossibleMoves and TDPlayer2.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Backgammon;
using Backgammon.GameModel;
using Backgammon.GameModel.Players;
using Backgammon.Screens;
using Backgammon2;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Input.Touch;
using Salad;
using Xunit;

namespace GameTests
{
    /// <summary>
    /// The test game with taps anywhere on the board and the loss of focus.
    /// </summary>
    internal class BoardGame : TestGame
    {
        /// <summary>
        /// The screen position set by Tap(Vector2), consumed by the next ReadTouches call so the
        /// press lasts exactly one frame.
        /// </summary>
        private Vector2? press;

        public GameModelUI Model { get { return (GameModelUI)this["gameModel"]; } }

        protected override TouchCollection ReadTouches()
        {
            // With no pending press the inherited touches are returned, which keeps the base
            // class's button Tap working; otherwise the press is reported once and cleared.
            if (!press.HasValue)
                return base.ReadTouches();
            var touches = new TouchCollection(new[] { new TouchLocation(1, TouchLocationState.Pressed, press.Value) });
            press = null;
            return touches;
        }

        /// <summary>
        /// A tap on a point of the board's 1600x960 layout.
        /// </summary>
        public void Tap(Vector2 pos)
        {
            // Layout coordinates become screen coordinates through the board's DrawMode: position
            // * Scale + Offset. Of the two steps, the first frame sees the press and the second
            // sees no touch, which completes the tap.
            press = pos * Model.DrawMode.Scale + Model.DrawMode.Offset;
            Step(2);
        }

        public void LoseFocus()
        {
            // Runs the game's deactivation handler directly, with no window involved.
            OnDeactivated(this, EventArgs.Empty);
        }

        public void CloseWindow()
        {
            // Runs the game's exit handler directly; the resume tests expect it to save the match
            // just as focus loss does.
            OnExiting(this, new ExitingEventArgs());
        }
    }

    /// <summary>
    /// The board screen and the match through GameModelUI.
    /// </summary>
    [Collection("Game")]
    public class GameModelUITests : GameTestBase
    {
        /// <summary>
        /// Dialog buttons in board-layout coordinates, the same 1600x960 space Tap(Vector2) scales.
        /// A tap there hits whatever dialog is open at that spot.
        /// </summary>
        private static readonly Vector2 InitialRollButton = new Vector2(800, 666);
        private static readonly Vector2 TakeButton = new Vector2(580, 694);
        private static readonly Vector2 DropButton = new Vector2(1020, 694);
        private static readonly Vector2 ConfirmYesButton = new Vector2(650, 610);
        private static readonly Vector2 ContinueButton = new Vector2(1150, 895);
        private static readonly Vector2 WelcomeYesButton = new Vector2(950, 660);
        private static readonly Vector2 WelcomeNoButton = new Vector2(650, 660);
        private static readonly Vector2 CongratulationOkButton = new Vector2(800, 660);
        /// <summary>
        /// Indexes into the board's DrawMode button list, read through ButtonCenter.
        /// </summary>
        private const int ROLL = 0, DOUBLE = 1, UNDO = 2;

        #region Helpers

        /// <summary>
        /// Starts the game with the settings saved, and runs its load steps.
        /// </summary>
        private static BoardGame Launch(Action<AppSettings> settings = null)
        {
            // The callback edits the live settings object before it is saved, so the new game
            // loads exactly these values.
            if (settings != null)
                settings(AppSettingsManager.AppSettings);
            AppSettingsManager.SaveSettings();
            var game = new BoardGame();
            game.Settle();
            return game;
        }

        /// <summary>
        /// A new match started the way the setup screen's Start button does.
        /// </summary>
        private static BoardGame NewMatch(int players = 1, int points = 1, AIDifficulty difficulty = AIDifficulty.Medium, bool cube = false, bool crawford = false)
        {
            // TutorialPassed is set so the board does not open in tutorial mode on its welcome
            // dialog, the case Launch() alone gives.
            BoardGame game = Launch(s =>
            {
                s.TutorialPassed = true;
                s.PlayerCount = players;
                s.ScoreToPlayTo = points;
                s.Difficulty = difficulty;
                s.DoublingCube = cube;
                s.CrawfordRule = crawford;
            });
            StartMatch(game);
            return game;
        }

        private static void StartMatch(BoardGame game)
        {
            // NewGame sets up the match before the transition, and the 60 frames let the board
            // fade in so that it takes taps.
            game.Model.NewGame();
            game.StartTransition("gameModel");
            game.Step(60);
        }

        private static void RunUntil(BoardGame game, Func<bool> done, Action<BoardGame> act, int maxSteps = 200000)
        {
            // If done never holds within maxSteps, the final assertion fails the test instead of
            // looping forever. Every act passed here steps at least one frame per call.
            for (int i = 0; i < maxSteps && !done(); i++)
                act(game);
            Assert.True(done());
        }

        private static void OpeningRoll(BoardGame game)
        {
            // The opening-roll dialog must be up; Act then rolls, rerolls ties and waits until no
            // dialog is left.
            Assert.Same(game.Model.initialRollDialog, game.Model.ActiveChild);
            RunUntil(game, () => game.Model.ActiveChild == null, Act);
        }

        /// <summary>
        /// A legal first move of the current player.
        /// </summary>
        private static Move FirstMove(GameModelUI model)
        {
            GameState state = model.gameState;
            // Scans from the bar down to point 1, so a checker on the bar is tried first. The
            // first field holding a legal chain gives that chain's first move. The result is null
            // when no field has one.
            for (int field = GameState.BAR_FIELD_ID; field >= 1; field--)
            {
                if (state.GetCurrentPlayerPoint(field) > 0)
                {
                    List<List<Move>> chains = PossibleMoves.GetAvilableMoves(field, state);
                    if (chains.Count > 0)
                        return chains[0][0];
                }
            }
            return null;
        }

        /// <summary>
        /// Taps the move's checker, then its target.
        /// </summary>
        private static void MoveByTaps(BoardGame game, Move move)
        {
            GameState state = game.Model.gameState;
            // The tapped checker is the top one of its stack, index count - 1; for example, a
            // stack of 5 is tapped at index 4. The target uses the count before the move, the slot
            // where the arriving checker will sit.
            game.Tap(GameModelUI.GetFieldPosition(move.Player, move.From, state.GetPoint(move.Player, move.From) - 1));
            // a tutorial page that comes up takes the next tap
            if (game.Model.TutorialPaused)
                return;
            game.Tap(GameModelUI.GetFieldPosition(move.Player, move.To, state.GetPoint(move.Player, move.To)));
        }

        private static Vector2 ButtonCenter(GameModelUI model, int button)
        {
            // Button centers are in layout coordinates, ready for BoardGame.Tap to scale.
            return model.DrawMode.Buttons[button].Center;
        }

        private static bool HumanRollDue(GameModelUI model)
        {
            // A human roll is due only with no dialog open, on a human turn, in DiceRoll state,
            // with the dice not animating and no tutorial page holding the game.
            return model.ActiveChild == null && !model.IsAiTurn && model.modelState == ModelState.DiceRoll && !model.IsDiceRolling && !model.TutorialPaused;
        }

        /// <summary>
        /// One step of a player who plays by taps: roll, move, take a double, or wait a frame.
        /// </summary>
        private static void Act(BoardGame game)
        {
            // The branches are checked in order, and only the first that matches acts. A
            // take-or-drop dialog is always answered with Take, so no loop driven by Act ends a
            // round by a human drop.
            GameModelUI model = game.Model;
            // During the opening roll the roll button is tapped only when the state is InitialRoll
            // and the dice are still. Otherwise, while the dice animate or a result is shown, Act
            // just steps.
            if (model.ActiveChild == model.initialRollDialog)
            {
                if (model.modelState == ModelState.InitialRoll && !model.IsDiceRolling)
                    game.Tap(InitialRollButton);
                else
                    game.Step();
            }
            else if (model.ActiveChild is TakeOrDropDialog)
                game.Tap(TakeButton);
            else if (HumanRollDue(model))
                game.Tap(ButtonCenter(model, ROLL));
            else if (model.ActiveChild == null && !model.IsAiTurn && !model.TutorialPaused && model.modelState == ModelState.WaitForMove)
                MoveByTaps(game, FirstMove(model));
            else
                game.Step();
        }

        /// <summary>
        /// A network that rates every position the same: player 2 wins with the given chance.
        /// </summary>
        private static NeuralNetwork ConstantNet(bool player2Wins)
        {
            // The sizes match TDPlayer2's input, hidden and output counts. Only weight 0 of output
            // units 1 and 0 is set, to +20 and -20, with the signs swapped when player2Wins is
            // false.
            var net = new NeuralNetwork(TDPlayer2.NUM_INPUT, new[] { TDPlayer2.NUM_HIDDEN, TDPlayer2.NUM_OUTPUT });
            net.hidden[1][1].weights[0] = player2Wins ? 20 : -20;
            net.hidden[1][0].weights[0] = player2Wins ? -20 : 20;
            return net;
        }

        #endregion

        [Fact]
        public void OpeningRollDecidesWhoStartsAndClosesTheDialog()
        {
            BoardGame game = NewMatch();
            GameModelUI model = game.Model;
            Assert.Same(model.initialRollDialog, model.ActiveChild);

            // The tap starts the dice animation at once.
            game.Tap(InitialRollButton);
            Assert.True(model.IsDiceRolling);
            // Stops once the state leaves InitialRoll, or once the dice have stopped with values
            // shown; still being in InitialRoll then means the dice tied.
            RunUntil(game, () => model.modelState != ModelState.InitialRoll || !model.IsDiceRolling && model.gameState.DiceHops.Count > 0, g => g.Step());
            if (model.modelState == ModelState.InitialRoll)
            {
                // a tie: the dialog asks to roll again
                Assert.Equal(model.gameState.DiceHops[0], model.gameState.DiceHops[1]);
                // Act taps the roll button again until the tie is broken.
                RunUntil(game, () => model.modelState != ModelState.InitialRoll, Act);
            }
            Assert.Equal(ModelState.DisplayWhoFirst, model.modelState);
            Assert.Equal(model.CurrentDices, model.animatedDices);
            // The higher die starts: dice 5 and 2 give player 1 the first turn, and 2 and 5 give
            // it to player 2.
            Assert.Equal(model.CurrentDices[0] > model.CurrentDices[1] ? 1 : 2, model.gameState.CurrentPlayer);

            RunUntil(game, () => model.ActiveChild == null, g => g.Step());
            // Once the who-first dialog closes, a computer turn is already animating its move,
            // while a human turn waits for a tap.
            Assert.Equal(model.IsAiTurn ? ModelState.AnimateMove : ModelState.WaitForMove, model.modelState);
        }

        [Fact]
        public void TappingACheckerAndItsTargetMakesTheMove()
        {
            // With two players both sides move by taps, so Act and MoveByTaps serve whichever side
            // starts.
            BoardGame game = NewMatch(players: 2);
            GameModelUI model = game.Model;
            OpeningRoll(game);
            int player = model.gameState.CurrentPlayer;
            Move move = FirstMove(model);
            // Stack counts on the source and target before the taps, to check that exactly one
            // checker moved.
            int from = model.gameState.GetPoint(player, move.From), to = model.gameState.GetPoint(player, move.To);

            MoveByTaps(game, move);

            // gameState changes as soon as the target is tapped, before the animation. A tie is
            // rerolled, so the opening roll is never a double, and one die is left after the move.
            Assert.Equal(ModelState.AnimateMove, model.modelState);
            Assert.Equal(from - 1, model.gameState.GetPoint(player, move.From));
            Assert.Equal(to + 1, model.gameState.GetPoint(player, move.To));
            Assert.Single(model.gameState.DiceHops);
            RunUntil(game, () => model.modelState != ModelState.AnimateMove, g => g.Step());
            Assert.Equal(ModelState.WaitForMove, model.modelState);
            // After the animation the same player still has that remaining die to play.
            Assert.Equal(player, model.gameState.CurrentPlayer);
        }

        [Fact]
        public void OnePointMatchAgainstTheComputerEndsOnTheGameOverDialog()
        {
            BoardGame game = NewMatch(points: 1, difficulty: AIDifficulty.Expert);
            GameModelUI model = game.Model;
            bool computerMoved = false;

            RunUntil(game, () => model.ActiveChild is GameOverDialog, g =>
            {
                // Records whether the computer ever reached a move animation, which shows it
                // played at least one turn.
                computerMoved |= model.IsAiTurn && model.modelState == ModelState.AnimateMove;
                Act(g);
            });

            Assert.True(computerMoved);
            Assert.True(model.GameOver);
            Assert.False(model.GameInProgress);
            int winner = model.gameState.GetWinner();
            Assert.NotEqual(0, winner);
            // In a 1-point match the winner's score is at least 1; a gammon or backgammon scores
            // more.
            Assert.True((winner == 1 ? model.GameScore.FirstPlayerScore : model.GameScore.SecondPlayerScore) >= 1);
            // Only player 1, the human, adds to GamesWins, so a computer win leaves it at 0.
            Assert.Equal(winner == 1 ? 1 : 0, AppSettingsManager.AppSettings.GamesWins);
            Assert.Equal(1, AppSettingsManager.AppSettings.GamesPlayed);
        }

        [Fact]
        public void TwoPlayerRoundEndsOnTheRoundDialogAndContinues()
        {
            // No cube and a 5-point target mean one round scores 1 to 3 and cannot end the match.
            BoardGame game = NewMatch(players: 2, points: 5);
            GameModelUI model = game.Model;
            Assert.Null(model.ai);

            RunUntil(game, () => model.ActiveChild is GameOverDialog, Act);

            int winner = model.gameState.GetWinner();
            int score = winner == 1 ? model.GameScore.FirstPlayerScore : model.GameScore.SecondPlayerScore;
            Assert.InRange(score, 1, 3);
            // GameOver stays false, so the dialog offers Continue instead of ending the match.
            Assert.False(model.GameOver);

            game.Tap(ContinueButton);
            game.Step();
            Assert.Same(model.initialRollDialog, model.ActiveChild);
            Assert.Equal(ModelState.InitialRoll, model.modelState);
            Assert.Equal(score, winner == 1 ? model.GameScore.FirstPlayerScore : model.GameScore.SecondPlayerScore);
            // After Continue, RoundsPlayed counts both the finished round and the one just begun.
            Assert.Equal(2, AppSettingsManager.AppSettings.RoundsPlayed);
        }

        [Fact]
        public void UndoPutsTheMoveBack()
        {
            BoardGame game = NewMatch(players: 2);
            GameModelUI model = game.Model;
            OpeningRoll(game);
            // A copy of the position before the move, for comparison after the undo.
            var before = new GameState(model.gameState);

            MoveByTaps(game, FirstMove(model));
            RunUntil(game, () => model.modelState == ModelState.WaitForMove, g => g.Step());
            Assert.False(before.Equals(model.gameState));

            // A single tap on Undo restores the earlier position and leaves the model waiting for
            // a move again.
            game.Tap(ButtonCenter(model, UNDO));

            Assert.True(before.Equals(model.gameState));
            Assert.Equal(ModelState.WaitForMove, model.modelState);
        }

        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void HumanDoublesAndTheComputerTakesOrDrops(bool computerTakes)
        {
            BoardGame game = NewMatch(points: 5, difficulty: AIDifficulty.Expert, cube: true);
            GameModelUI model = game.Model;
            // Replacing ai after NewMatch swaps the computer's network; computerTakes picks which
            // way ConstantNet leans.
            model.ai = new TDPlayer2("TD AI", 2, ConstantNet(player2Wins: computerTakes));
            // Plays until a human roll is due, the point where the double button is offered.
            RunUntil(game, () => HumanRollDue(model), Act);
            int cube = model.gameState.DoubleCube;

            // Doubling first asks for confirmation; the computer's answer is already decided when
            // Yes is tapped.
            game.Tap(ButtonCenter(model, DOUBLE));
            Assert.Equal(ModelState.ConfirmDouble, model.modelState);
            Assert.IsType<ConfirmDoubleDialog>(model.ActiveChild);
            game.Tap(ConfirmYesButton);
            Assert.Equal(computerTakes ? ModelState.AiTakeDouble : ModelState.AiDropDouble, model.modelState);

            if (computerTakes)
            {
                RunUntil(game, () => model.modelState == ModelState.DiceRoll, g => g.Step());
                // A take doubles the cube, for example from 1 to 2. Player 1 then cannot double
                // again, so a second tap on the double button leaves the state at DiceRoll.
                Assert.Equal(2 * cube, model.gameState.DoubleCube);
                Assert.Equal(1, model.gameState.DoublePlayer);
                Assert.False(model.gameState.CanDouble(1));
                game.Tap(ButtonCenter(model, DOUBLE));
                Assert.Equal(ModelState.DiceRoll, model.modelState);
            }
            else
            {
                RunUntil(game, () => model.ActiveChild is GameOverDialog, g => g.Step());
                // A drop ends the round with player 2 as the dropper, and player 1 scores the
                // cube's value from before the double.
                Assert.Equal(2, model.gameState.DroppingPlayer);
                Assert.Equal(cube, model.GameScore.FirstPlayerScore);
                Assert.Equal(0, model.GameScore.SecondPlayerScore);
            }
        }

        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void ComputerDoublesAndTheHumanTakesOrDrops(bool humanTakes)
        {
            BoardGame game = NewMatch(points: 5, difficulty: AIDifficulty.Expert, cube: true);
            GameModelUI model = game.Model;
            // Leaning toward player 2, the computer offers a double on its own turn.
            model.ai = new TDPlayer2("TD AI", 2, ConstantNet(player2Wins: true));
            // Act is skipped once the offer appears, because Act would answer it with Take.
            RunUntil(game, () => model.ActiveChild is TakeOrDropDialog, g =>
            {
                if (!(model.ActiveChild is TakeOrDropDialog))
                    Act(g);
            });
            Assert.Equal(ModelState.TakeOrDrop, model.modelState);
            Assert.Equal(2, model.gameState.CurrentPlayer);

            game.Tap(humanTakes ? TakeButton : DropButton);

            if (humanTakes)
            {
                // After the human takes, the cube stands at 2 with DoublePlayer 2, and the
                // computer's roll starts at once.
                Assert.Equal(2, model.gameState.DoubleCube);
                Assert.Equal(2, model.gameState.DoublePlayer);
                Assert.Equal(ModelState.DiceRoll, model.modelState);
                Assert.True(model.IsDiceRolling);
                RunUntil(game, () => model.modelState != ModelState.DiceRoll, g => g.Step());
            }
            else
            {
                // A drop ends the round at once; one more frame shows the game-over dialog, with
                // player 2 scoring 1, the cube's value before the double.
                Assert.Equal(ModelState.RoundComplete, model.modelState);
                game.Step();
                Assert.IsType<GameOverDialog>(model.ActiveChild);
                Assert.Equal(1, model.GameScore.SecondPlayerScore);
            }
        }

        /// <summary>
        /// In both cases the loser has borne off nothing, once from point 13 and once from point 3,
        /// and both are asserted to score a gammon.
        /// </summary>
        [Theory]
        [InlineData(13)]
        [InlineData(3)]
        public void GammonScoresTwiceTheCube(int loserPoint)
        {
            BoardGame game = NewMatch(players: 2, points: 5, cube: true);
            GameModelUI model = game.Model;
            OpeningRoll(game);
            // A hand-built position: player 1 to move, cube at 2, DoublePlayer 2.
            var state = new GameState { CurrentPlayer = 1, DoubleCube = 2, DoublePlayer = 2 };
            Array.Clear(state.Checkers1);
            Array.Clear(state.Checkers2);
            state.Checkers1[GameState.OFF_FIELD_ID] = 14;
            // With 14 checkers off and the last one on point 1, bearing that checker off ends the
            // round.
            state.Checkers1[1] = 1;
            // the loser has borne off none, also with all its checkers home
            state.Checkers2[loserPoint] = 15;
            // Both the dice list and the shown dice are set by hand, because the model's state is
            // replaced directly.
            state.DiceHops.AddRange(new[] { 3, 5 });
            model.gameState = state;
            model.CurrentDices = new List<int> { 3, 5 };
            model.modelState = ModelState.WaitForMove;

            // Bears the checker off from point 1 with the 3.
            MoveByTaps(game, new Move(1, 1, GameState.OFF_FIELD_ID, 3));
            RunUntil(game, () => model.modelState != ModelState.AnimateMove, g => g.Step());
            Assert.Equal(ModelState.GammonCelebration, model.modelState);
            RunUntil(game, () => model.ActiveChild is GameOverDialog, g => g.Step());

            // A gammon scores twice the cube: 2 × 2 = 4, counted both in the round and in the
            // match score. 4 of 5 does not end the match.
            Assert.Equal(4, model.GameScore.FirstPlayerScore);
            Assert.Equal(4, model.GameScore.FirstPlayerCurrentRoundScore);
            Assert.Equal(1, AppSettingsManager.AppSettings.Gammons);
            Assert.False(model.GameOver);
        }

        [Fact]
        public void NobodyDoublesInTheCrawfordRound()
        {
            BoardGame game = NewMatch(points: 3, difficulty: AIDifficulty.Expert, cube: true, crawford: true);
            GameModelUI model = game.Model;
            model.ai = new TDPlayer2("TD AI", 2, ConstantNet(player2Wins: true));
            // At 2 of 3, player 1 is one point from the target, which makes the next round the
            // Crawford round.
            model.GameScore.FirstPlayerScore = 2;
            model.NewRound();
            Assert.True(model.GameScore.IsCrawfordRound);

            bool offered = false;
            // Plays until player 1's roll is due with RoundMoves at least 2, which gives the
            // computer, leaning toward a win, a turn in which it could offer. offered records any
            // TakeOrDrop state seen.
            RunUntil(game, () => HumanRollDue(model) && model.gameState.CurrentPlayer == 1 && model.RoundMoves >= 2, g =>
            {
                offered |= model.modelState == ModelState.TakeOrDrop;
                Act(g);
            });
            Assert.False(offered);
            // The double button does nothing here: the state stays at DiceRoll.
            game.Tap(ButtonCenter(model, DOUBLE));
            Assert.Equal(ModelState.DiceRoll, model.modelState);

            // the next round is no Crawford round: the human may double again
            model.NewRound();
            Assert.False(model.GameScore.IsCrawfordRound);
            RunUntil(game, () => HumanRollDue(model), Act);
            game.Tap(ButtonCenter(model, DOUBLE));
            // Outside the Crawford round, the same tap asks for confirmation again.
            Assert.Equal(ModelState.ConfirmDouble, model.modelState);
        }

        [Fact]
        public void TutorialRunsFromTheFirstPageToTheCongratulation()
        {
            // With TutorialPassed unset, the board opens in tutorial mode on its welcome dialog.
            BoardGame game = Launch();
            GameModelUI model = game.Model;
            Assert.True(model.TutorialMode);
            Assert.IsType<WelcomeDialog>(model.ActiveChild);

            game.Tap(WelcomeYesButton);
            Assert.Same(model.initialRollDialog, model.ActiveChild);
            // Act plays the opening roll; in the tutorial player 1 then moves first, and the first
            // page shows and holds the game.
            RunUntil(game, () => model.ActiveChild == null, Act);
            Assert.Equal(1, model.gameState.CurrentPlayer);
            Assert.Equal(TutorialFlow.BeginGameInfo1, model.CurrentFlow);
            Assert.True(model.showTutorialInfo);
            Assert.True(model.TutorialPaused);

            var pages = new List<TutorialFlow>();
            RunUntil(game, () => model.ActiveChild is CongratulationDialog, g =>
            {
                // Each tutorial page shown with no dialog open is recorded and then dismissed by a
                // tap in the middle of the board; at any other time Act plays on.
                if (model.showTutorialInfo && model.ActiveChild == null)
                {
                    pages.Add(model.CurrentFlow);
                    // paused while the page shows
                    ModelState state = model.modelState;
                    g.Step(30);
                    Assert.Equal(state, model.modelState);
                    // (800, 480) is the center of the 1600x960 layout.
                    g.Tap(new Vector2(800, 480));
                }
                else
                {
                    Act(g);
                }
            });

            // Exactly 34 pages must show, each once, in enum order starting at BeginGameInfo1.
            Assert.Equal(Enumerable.Range((int)TutorialFlow.BeginGameInfo1, 34).Select(i => (TutorialFlow)i), pages);
            game.Tap(CongratulationOkButton);
            Assert.True(AppSettingsManager.AppSettings.TutorialPassed);
            Assert.False(model.TutorialMode);

            // the next game starts at its opening roll, with no dialog left from the tutorial
            game.Settle();
            // The match started after the tutorial opens on its opening-roll dialog.
            StartMatch(game);
            Assert.Same(model.initialRollDialog, model.ActiveChild);
        }

        [Fact]
        public void DecliningTheTutorialLeavesTheFirstGameAtItsOpeningRoll()
        {
            BoardGame game = Launch();
            // Declining on the welcome dialog returns to the main menu.
            game.Tap(WelcomeNoButton);
            game.Settle();
            Assert.True(game.MainMenu.Visible);

            // The first real match still opens on its opening-roll dialog.
            StartMatch(game);
            Assert.Same(game.Model.initialRollDialog, game.Model.ActiveChild);
        }

        [Fact]
        public void QuittingTheTutorialLeavesTheNextGamesRollButton()
        {
            BoardGame game = Launch(s => s.PlayerCount = 2);
            GameModelUI model = game.Model;
            game.Tap(WelcomeYesButton);
            game.Back();
            // Back during the tutorial's opening roll opens a skip confirmation as that dialog's
            // child; its button 1 quits the tutorial, which returns to the main menu.
            game.Tap(Assert.IsType<SkipTutorialConfirmDialog>(model.initialRollDialog.ActiveChild), 1);
            game.Settle();
            Assert.True(game.MainMenu.Visible);

            StartMatch(game);
            // With at most 5000 steps, the match must reach a human roll with no dialog left over
            // from the tutorial.
            RunUntil(game, () => model.modelState == ModelState.DiceRoll && !model.IsDiceRolling && model.ActiveChild == null, Act, 5000);
            // The roll button works: the tap starts the dice.
            game.Tap(ButtonCenter(model, ROLL));
            Assert.True(model.IsDiceRolling);
        }

        [Theory]
        [InlineData(false)]
        [InlineData(true)]
        public void LosingFocusOrClosingSavesTheMatchAndTheNextStartResumesOnTheBoard(bool close)
        {
            BoardGame game = NewMatch(players: 2, points: 3);
            GameModelUI model = game.Model;
            OpeningRoll(game);
            MoveByTaps(game, FirstMove(model));
            RunUntil(game, () => model.modelState == ModelState.WaitForMove, g => g.Step());
            var saved = new GameState(model.gameState);

            // Both the exit handler and the focus-loss handler save the match and set
            // StartOnGameScreen.
            if (close)
                game.CloseWindow();
            else
                game.LoseFocus();
            Assert.True(AppSettingsManager.AppSettings.StartOnGameScreen);

            // A fresh game reads the saved settings from the same data folder, so it opens on the
            // board at the saved position.
            var next = new BoardGame();
            next.Settle();
            GameModelUI resumed = next.Model;
            Assert.True(resumed.Visible);
            Assert.True(saved.Equals(resumed.gameState));
            Assert.Equal(ModelState.WaitForMove, resumed.modelState);
            Assert.True(resumed.GameInProgress);

            Move move = FirstMove(resumed);
            // Moves still work on the resumed board.
            MoveByTaps(next, move);
            Assert.Equal(ModelState.AnimateMove, resumed.modelState);
        }

        [Fact]
        public void UndoAfterAResumeTakesBackTheLastMoveFirst()
        {
            BoardGame game = NewMatch(players: 2);
            GameModelUI model = game.Model;
            OpeningRoll(game);
            // a double keeps the turn open after two moves
            model.gameState.DiceHops.Clear();
            model.gameState.DiceHops.AddRange(new[] { 2, 2, 2, 2 });
            // The shown dice are set to match the four hops of the double.
            model.CurrentDices = new List<int> { 2, 2 };
            MoveByTaps(game, FirstMove(model));
            RunUntil(game, () => model.modelState == ModelState.WaitForMove, g => g.Step());
            var afterFirst = new GameState(model.gameState);
            MoveByTaps(game, FirstMove(model));
            RunUntil(game, () => model.modelState == ModelState.WaitForMove, g => g.Step());
            // Closing the window saves the position after both moves.
            game.CloseWindow();

            var next = new BoardGame();
            next.Settle();
            // The first Undo after the restart takes back only the second move, leaving the
            // position as it stood after the first.
            next.Tap(ButtonCenter(next.Model, UNDO));
            Assert.True(afterFirst.Equals(next.Model.gameState));
        }

        #region Rules the board rests on

        [Fact]
        public void TDPlayer2ChoosesAndDoublesByDifficulty()
        {
            // the network rates a position by player 1's checkers on the bar: a hit is worth 0.5
            var net = new NeuralNetwork(TDPlayer2.NUM_INPUT, new[] { TDPlayer2.NUM_HIDDEN, TDPlayer2.NUM_OUTPUT });
            // Input 192 feeds hidden unit 0 with weight 16, which output unit 1 takes at +16.
            net.hidden[0][0].weights[192] = 16;
            net.hidden[1][1].weights[0] = 16;
            net.hidden[1][1].weights[1] = -16;
            var ai = new TDPlayer2("TD AI", 2, net);

            // player 1 has a blot on its 5 point, which player 2 hits from its 24 point with a 4
            var state = new GameState { CurrentPlayer = 2 };
            state.Checkers1[6] = 4;
            state.Checkers1[5] = 1;
            state.DiceHops.AddRange(new[] { 4, 2 });
            var score = new GameScore();
            // Doubling is judged against a 5-point target with an empty score.
            AppSettingsManager.AppSettings.ScoreToPlayTo = 5;

            // Every difficulty is checked against the same position.
            foreach (AIDifficulty difficulty in Enum.GetValues(typeof(AIDifficulty)))
            {
                AppSettingsManager.AppSettings.Difficulty = difficulty;
                // The chain is applied to a copy, so state stays unchanged for the next
                // difficulty.
                var after = new GameState(state);
                foreach (Move move in ai.GetMoveChain(state))
                    after.ApplyMove(move);
                // Easy plays the move the network rates worst, the others the best
                Assert.Equal(difficulty == AIDifficulty.Easy ? 0 : 1, after.GetPoint(1, GameState.BAR_FIELD_ID));

                var hit = new GameState(state);
                hit.ApplyMove(new Move(2, 24, 20, 4));
                // 200 calls show any randomness: Expert always offers, Hard offers sometimes but
                // not always, and every other difficulty never offers.
                var offers = Enumerable.Range(0, 200).Select(i => ai.ShouldProposeDoubling(hit, score)).ToList();
                if (difficulty == AIDifficulty.Expert)
                    Assert.All(offers, Assert.True);
                else if (difficulty == AIDifficulty.Hard)
                    Assert.True(offers.Contains(true) && offers.Contains(false));
                else
                    Assert.All(offers, Assert.False);
            }
            AppSettingsManager.AppSettings.Difficulty = AIDifficulty.Expert;
            // Without the hit, even Expert does not offer in the original position.
            Assert.False(ai.ShouldProposeDoubling(state, score));
        }

        [Fact]
        public void CheckersOnTheBarMustEnterFirstAndBlockedPointsAreClosed()
        {
            var state = new GameState { CurrentPlayer = 1 };
            state.Checkers1[24] = 1;
            state.Checkers1[GameState.BAR_FIELD_ID] = 1;
            // Player 1 has one checker on the bar and one on point 24, with 6 and 3 to play.
            state.DiceHops.AddRange(new[] { 6, 3 });

            // player 2's six point is player 1's 19: a 6 cannot enter
            List<Move> moves = PossibleMoves.GetSingleMoves(state);
            // The only legal single move is the bar checker entering with the 3 on point 22.
            Move enter = Assert.Single(moves);
            Assert.Equal(GameState.BAR_FIELD_ID, enter.From);
            Assert.Equal(22, enter.To);
            // While a checker is on the bar, point 13 has no legal move.
            Assert.Empty(PossibleMoves.GetAvilableMoves(13, state));
        }

        [Fact]
        public void BearingOffNeedsAllCheckersHomeAndTheHighestPointForALargerDie()
        {
            var state = new GameState { CurrentPlayer = 1 };
            Array.Clear(state.Checkers1);
            state.Checkers1[4] = 1;
            state.Checkers1[2] = 1;
            state.Checkers1[GameState.OFF_FIELD_ID] = 13;
            // Player 1 has one checker on point 4, one on point 2 and 13 off, with 6 and 1 to
            // play.
            state.DiceHops.AddRange(new[] { 6, 1 });

            List<Move> off = PossibleMoves.GetSingleMoves(state).Where(m => m.To == GameState.OFF_FIELD_ID).ToList();
            Move fromFour = Assert.Single(off);
            // The 6 may bear off only the checker on 4, the highest point. The 1 cannot bear off
            // either checker, so exactly one off move is offered.
            Assert.Equal(4, fromFour.From);

            state.Checkers1[4] = 0;
            state.Checkers1[7] = 1;
            // With a checker on point 7 outside the home board, no bear-off move is allowed.
            Assert.DoesNotContain(PossibleMoves.GetSingleMoves(state), m => m.To == GameState.OFF_FIELD_ID);
        }

        [Fact]
        public void AHitSendsTheBlotToTheBar()
        {
            var state = new GameState { CurrentPlayer = 1 };
            // player 2's checker alone on its 20 point, player 1's 5 point
            state.Checkers2[19] = 0;
            state.Checkers2[20] = 1;
            state.DiceHops.AddRange(new[] { 1, 2 });

            // Player 1 moves from 6 to 5 with the 1, onto player 2's lone checker.
            state.ApplyMove(new Move(1, 6, 5, 1));

            Assert.Equal(1, state.GetPoint(1, 5));
            Assert.Equal(0, state.GetPoint(2, 20));
            Assert.Equal(1, state.GetPoint(2, GameState.BAR_FIELD_ID));
            // The hit checker goes to player 2's bar, and the used 1 leaves only the 2 in
            // DiceHops.
            Assert.Equal(new List<int> { 2 }, state.DiceHops);
        }

        [Fact]
        public void RoundEndScoresTheCubeAndEndsTheMatchAtTheTarget()
        {
            BoardGame game = Launch(s => s.TutorialPassed = true);
            GameModelUI model = game.Model;
            // Settings changed after launch take effect at NewGame.
            AppSettingsManager.AppSettings.ScoreToPlayTo = 3;
            AppSettingsManager.AppSettings.PlayerCount = 2;
            model.NewGame();

            // a drop scores the cube as it stood
            model.gameState.DoubleCube = 2;
            model.gameState.DroppingPlayer = 2;
            model.EndGame();
            // A drop with the cube at 2 scores 2 for player 1; 2 of 3 does not end the match.
            Assert.Equal(2, model.GameScore.FirstPlayerScore);
            Assert.False(model.GameOver);

            // a backgammon scores three times the cube and reaches the target
            model.NewRound();
            GameState state = model.gameState;
            Array.Clear(state.Checkers1);
            state.Checkers1[GameState.OFF_FIELD_ID] = 15;
            // Player 1 has all 15 checkers off while player 2 still has a checker on its 24 point.
            state.Checkers2[24] = 1;
            model.EndGame();
            Assert.Equal(3, model.GameScore.FirstPlayerCurrentRoundScore);
            // The backgammon scores 3 × cube 1 = 3 for the round, and 2 + 3 = 5 for the match,
            // past the target of 3.
            Assert.Equal(5, model.GameScore.FirstPlayerScore);
            Assert.True(model.GameOver);
            // The finished match counts as one game won and one backgammon.
            Assert.Equal(1, AppSettingsManager.AppSettings.GamesWins);
            Assert.Equal(1, AppSettingsManager.AppSettings.Backgammons);
        }

        #endregion
    }
}
