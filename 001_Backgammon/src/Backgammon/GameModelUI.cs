/*
 * Draws a backgammon match on a 1600x960 virtual screen and turns touches into moves on the
 * GameModel base. Each Update frame places the Roll and Double buttons and lets the base update
 * any open dialog. UpdateBoard then advances timed model states through DoNext, opens the dialog
 * that matches the state, runs the tutorial pages and handles taps. A human move goes through two
 * taps: HandleBoardTap first stores a field and its chains, then sends the chosen chain's first
 * move to DoNext and queues the rest in pendingMoves, where the computer's chains also go.
 * stateTime is reset on every state change and times every wait and the checker animation.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework.Input.Touch;

using Salad;

using Backgammon.GameModel;
using Backgammon.Screens;
using Backgammon2;

namespace Backgammon
{
    /// <summary>
    /// The board screen: draws the match, turns taps into moves, drives the model through its
    /// states, plays the computer's side, opens the in-game dialogs and runs the tutorial.
    /// Coordinates are units of the 1600x960 draw mode. Points are drawn in player 1's numbering:
    /// 1-6 bottom right, 7-12 bottom left, 13-18 top left, 19-24 top right.
    /// </summary>
    public class GameModelUI : GameModel.GameModel
    {
        #region Constants

        // button ids, in the order given to InitializeDrawMode
        private const int ROLL_BUTTON = 0;
        /// <summary>
        /// These ids index DrawMode.Buttons and are the values ButtonSelected and GetButtonState
        /// receive.
        /// </summary>
        private const int DOUBLE_BUTTON = 1;
        private const int UNDO_BUTTON = 2;
        private const int MENU_BUTTON = 3;

        /// <summary>
        /// The board texture is stretched to BOARD_SIZE around this centre in Draw; the checkers
        /// are placed by the separate absolute constants below.
        /// </summary>
        private static readonly Vector2 BOARD_CENTER = new Vector2(852, 480);
        private static readonly Vector2 BOARD_SIZE = new Vector2(1300, 900);
        /// <summary>
        /// Horizontal distance between neighbouring points in GetCheckerPosition; HitTestField
        /// takes half of it (45) on each side of a point's centre.
        /// </summary>
        private const float POINT_WIDTH = 90;
        /// <summary>
        /// Vertical step between stacked checkers, 6 units more than the drawn size below, so
        /// stacked checkers show a small gap.
        /// </summary>
        private const float CHECKER_SIZE = 80;
        private const float CHECKER_DRAW_SIZE = 74;
        /// <summary>
        /// A point draws at most five checker slots; GetCheckerPosition clamps any higher index
        /// onto the fifth slot, where DrawStack puts the overflow piece.
        /// </summary>
        private const int MAX_STACK = 5;
        /// <summary>
        /// Y of the first checker on the top row; stacks grow downward from here, and from BOTTOM_Y
        /// upward, toward the middle at 480.
        /// </summary>
        private const float TOP_Y = 70;
        private const float BOTTOM_Y = 890;
        /// <summary>
        /// X of the bar between the two board halves, which lie at 275-725 and 875-1325;
        /// HitTestField accepts 30 units either side.
        /// </summary>
        private const float BAR_X = 800;
        /// <summary>
        /// Column of the bear-off trays and of the doubling cube.
        /// </summary>
        private const float TRAY_X = 1445;
        /// <summary>
        /// Borne-off pieces are drawn 20 units apart, so player 1's i-th piece sits at y = 900 -
        /// 20i.
        /// </summary>
        private const float HOME_PIECE_STEP = 20;
        private const float DICE_SIZE = 70;
        /// <summary>
        /// Column of the avatars, names and scores, and of the Undo and menu buttons.
        /// </summary>
        private const float PANEL_X = 100;

        /// <summary>
        /// All times below are in seconds and are compared with rollTime, whoFirstTime or
        /// stateTime.
        /// </summary>
        private const float ROLL_TIME = 0.8f;
        /// <summary>
        /// diceFrameCounter rises once per 0.05 s, so a 0.8 s roll counts through 16 animation
        /// steps.
        /// </summary>
        private const float DICE_FRAME_TIME = 0.05f;
        private const float WHO_FIRST_TIME = 1.5f;
        private const float MOVE_TIME = 0.35f;
        private const float AI_MOVE_DELAY = 0.3f;
        private const float LAST_MOVE_DELAY = 1f;
        private const float SWITCH_DELAY = 0.8f;
        private const float MESSAGE_TIME = 1.5f;
        private const float CELEBRATION_TIME = 2f;

        #endregion

        #region Fields used by the dialogs

        public InitialRollDialog initialRollDialog;
        public TakeOrDropDialog takeOrDropDialog;
        /// <summary>
        /// Set by UpdateRollAnimation to the whole number of DICE_FRAME_TIME steps since the roll
        /// started.
        /// </summary>
        public int diceFrameCounter;
        /// <summary>
        /// After a roll ends it holds at most the first two values of CurrentDices; it is emptied
        /// when a roll starts and in ResetBoardUI.
        /// </summary>
        public List<int> animatedDices = new List<int>();
        /// <summary>
        /// True while a tutorial page is shown over the board.
        /// </summary>
        public bool showTutorialInfo;

        #endregion

        #region Private members

        /// <summary>
        /// Created in Initialize and registered as children; each is shown with ChildPopIn, and
        /// while any is open ActiveChild is non-null and the board waits.
        /// </summary>
        private ConfirmDoubleDialog confirmDoubleDialog;
        private ScoreDialog scoreDialog;
        private GameOverDialog gameOverDialog;
        private WelcomeDialog welcomeDialog;
        private SkipTutorialConfirmDialog skipTutorialDialog;
        private CongratulationDialog congratulationDialog;

        /// <summary>
        /// Touch positions are turned into these units by DrawMode.ToVirtual in GetTap.
        /// </summary>
        private readonly DrawMode boardDraw = new DrawMode(1600, 960);

        /// <summary>
        /// Seconds since RollDice; UpdateRollAnimation ends the roll once it reaches ROLL_TIME.
        /// </summary>
        private float rollTime;
        private float whoFirstTime;
        /// <summary>
        /// Seconds spent in the current modelState; UpdateBoard sets it back to zero on the frame
        /// the state changes.
        /// </summary>
        private float stateTime;
        private ModelState lastState;
        /// <summary>
        /// Keeps the game-over dialog from opening again after it is closed while the state is
        /// still RoundComplete.
        /// </summary>
        private bool roundDialogShown;
        /// <summary>
        /// Whether a dialog was open on the previous frame, so UpdateBoard can find the frame on
        /// which one closed.
        /// </summary>
        private bool childWasOpen;

        /// <summary>
        /// The rest of a chain (the computer's, or the human's when one tap covers several dice),
        /// played one move at a time.
        /// </summary>
        private Queue<Move> pendingMoves = new Queue<Move>();

        /// <summary>
        /// The current player's own field number (HitTestField converts it), or null when nothing
        /// is selected.
        /// </summary>
        private int? selectedField;
        /// <summary>
        /// Chains from PossibleMoves for selectedField; the To of a chain's last move is where that
        /// chain ends.
        /// </summary>
        private List<List<Move>> availableMoves = new List<List<Move>>();

        #endregion

        public GameModelUI(SaladGame game) : base(game)
        {
        }

        public Vector2 BoardCenter { get { return BOARD_CENTER; } }

        /// <summary>
        /// True from RollDice until UpdateRollAnimation has run ROLL_TIME and told the model to
        /// roll.
        /// </summary>
        public bool IsDiceRolling { get; private set; }

        public override void Initialize()
        {
            // The base runs first; the buttons and dialogs below are added after it.
            base.Initialize();
            // The order of these buttons must match the id constants; the centres given here for
            // Roll and Double are replaced every frame by PlaceButtons.
            InitializeDrawMode(boardDraw,
                new GameButton(new Vector2(1100, 480), "gamemodel/initialrollbutton", null, game.GetResourceString("Roll"), "fonts/calibria"),
                new GameButton(new Vector2(1100, 600), "button", null, game.GetResourceString("Double"), "fonts/calibria"),
                new GameButton(new Vector2(PANEL_X, 530), "button", null, "Undo", "fonts/calibria"),
                new GameButton(new Vector2(PANEL_X, 420), "mainmenubutton"));

            initialRollDialog = new InitialRollDialog(game);
            takeOrDropDialog = new TakeOrDropDialog(game);
            confirmDoubleDialog = new ConfirmDoubleDialog(game);
            scoreDialog = new ScoreDialog(game);
            gameOverDialog = new GameOverDialog(game);
            welcomeDialog = new WelcomeDialog(game);
            skipTutorialDialog = new SkipTutorialConfirmDialog(game);
            congratulationDialog = new CongratulationDialog(game);
            RegisterChild(initialRollDialog);
            RegisterChild(takeOrDropDialog);
            RegisterChild(confirmDoubleDialog);
            RegisterChild(scoreDialog);
            RegisterChild(gameOverDialog);
            RegisterChild(welcomeDialog);
            RegisterChild(skipTutorialDialog);
            RegisterChild(congratulationDialog);

            // The textures that AssetHelper.GetTexture fetches by these names during Draw and
            // DrawTutorialPage.
            RegisterDemandAssets("gamemodel/dice", "gamemodel/doublingcube", "gamemodel/selected0", "gamemodel/selected1",
                "avatars/bigavatars", "avatars/bigrobot", "smalldialog", "button", "mainmenubutton");
        }

        #region Model overrides

        public override void NewGame()
        {
            // The base sets up the new game first; the tutorial then overrides players, flow and
            // counters.
            base.NewGame();
            if (TutorialMode)
            {
                // The tutorial is played against the computer, as a one-player game.
                PlayerCount = 1;
                // In the tutorial the computer is always player 2; DrawPlayers shows the robot
                // avatar for that index.
                ai = new TDPlayer2("TD AI", 2, new NeuralNetwork("train700300.txt"));
                aiPlayerIndex = 2;
                // While the flow is Idle, OpenDialogs shows the welcome dialog in place of the
                // opening roll dialog.
                CurrentFlow = TutorialFlow.Idle;
                // With an empty history the Undo button stays hidden, since GetButtonState
                // requires history.Count > 0.
                history.Clear();
                RoundMoves = 0;
                RoundTime = TimeSpan.Zero;
            }
            // Clears the per-board UI state so nothing from the previous game carries over.
            ResetBoardUI();
        }

        public override void NewRound()
        {
            base.NewRound();
            ResetBoardUI();
        }

        public override void Undo()
        {
            // The base restores the position; the queued chain and the selection belong to the
            // undone position and are dropped.
            base.Undo();
            pendingMoves.Clear();
            selectedField = null;
        }

        public override void LoadSettings(Dictionary<string, object> dict)
        {
            base.LoadSettings(dict);
            // Loaded settings can replace the match, so the board's transient state is reset to
            // match.
            ResetBoardUI();
        }

        public override void AiRoll()
        {
            // The computer's roll also goes through the animation; the model rolls only when
            // UpdateRollAnimation calls DoNext.
            RollDice();
        }

        public override void AiMove(List<Move> move)
        {
            // GameModel plays the first move of the chain itself; the rest follows one by one.
            pendingMoves = new Queue<Move>(move.Skip(1));
        }

        public override void AiProposeDoubling()
        {
            // Opens the take-or-drop dialog for the human without the fade used by ChildPopIn.
            takeOrDropDialog.ChildPopInNoFade();
        }

        /// <summary>
        /// Puts the board into its idle state: not rolling, no selection, no queued moves, no
        /// tutorial page and no pause, and timers back at zero.
        /// </summary>
        private void ResetBoardUI()
        {
            IsDiceRolling = false;
            animatedDices.Clear();
            pendingMoves.Clear();
            selectedField = null;
            availableMoves.Clear();
            roundDialogShown = false;
            showTutorialInfo = false;
            // a tutorial quit while paused leaves the flag set; the next game is not paused
            TutorialPaused = false;
            // With stateTime at zero, the first wait of the new game or round gets its full delay.
            stateTime = whoFirstTime = 0;
        }

        #endregion

        #region Dice

        /// <summary>
        /// Starts the roll animation; when it ends the model rolls (the opening roll or a turn's
        /// roll).
        /// </summary>
        public void RollDice()
        {
            // A second tap or call during a roll is ignored, so the animation is not restarted.
            if (IsDiceRolling)
                return;
            IsDiceRolling = true;
            rollTime = 0;
            diceFrameCounter = 0;
            // Clears the previous roll's values so they are not shown while the new roll animates.
            animatedDices.Clear();
        }

        /// <summary>
        /// Run every board frame. At 60 frames per second, after 0.37 s diceFrameCounter is 7 (0.37
        /// / 0.05 floored), and after 48 frames rollTime reaches 0.8 and the roll ends.
        /// </summary>
        public void UpdateRollAnimation(GameTime gameTime)
        {
            if (!IsDiceRolling)
                return;
            rollTime += (float)gameTime.ElapsedGameTime.TotalSeconds;
            diceFrameCounter = (int)(rollTime / DICE_FRAME_TIME);
            if (rollTime < ROLL_TIME)
                return;

            // The flag is cleared first so states reached through DoNext see the roll as finished,
            // and whoFirstTime is zeroed so DisplayWhoFirst counts from the end of the roll.
            IsDiceRolling = false;
            whoFirstTime = 0;
            DoNext();
            // The dice values exist only after DoNext has rolled, so animatedDices is filled after
            // it.
            animatedDices.Clear();
            animatedDices.AddRange(CurrentDices.Take(2));
        }

        /// <summary>
        /// Only counts in DisplayWhoFirst once no roll animates; after WHO_FIRST_TIME (1.5 s) it
        /// moves the model on.
        /// </summary>
        public void UpdateDisplayWhoFirst(GameTime gameTime)
        {
            if (modelState != ModelState.DisplayWhoFirst || IsDiceRolling)
                return;
            whoFirstTime += (float)gameTime.ElapsedGameTime.TotalSeconds;
            if (whoFirstTime >= WHO_FIRST_TIME)
                DoNext();
        }

        #endregion

        #region Update

        private bool IsHumanTurn { get { return !IsAiTurn; } }

        /// <summary>
        /// The Double button needs the cube enabled, a round that is not the Crawford round, and
        /// the game state allowing the current player to double.
        /// </summary>
        private bool CanHumanDouble
        {
            get
            {
                return DoublingCube && !GameScore.IsCrawfordRound && gameState.CanDouble(gameState.CurrentPlayer);
            }
        }

        /// <summary>
        /// Roll and Double sit on the current player's half.
        /// </summary>
        private void PlaceButtons()
        {
            // Before a game exists the buttons stand on player 1's side at x 1100; player 2's side
            // is x 500.
            float centerX = gameState != null && gameState.CurrentPlayer == 2 ? 500 : 1100;
            DrawMode.Buttons[ROLL_BUTTON].Center = new Vector2(centerX, 430);
            DrawMode.Buttons[DOUBLE_BUTTON].Center = new Vector2(centerX, 540);
        }

        public override void Update(GameTime gameTime)
        {
            // Done before the base update so the buttons match the current player when the base
            // handles this frame.
            PlaceButtons();
            // an open dialog is updated here in the board's place
            base.Update(gameTime);
            // a dialog's button that left the board opens nothing on it in the same frame
            if (Enabled)
                UpdateBoard(gameTime);
            // Done again because a state change during this frame can hand the turn to the other
            // player.
            PlaceButtons();
        }

        /// <summary>
        /// Advances the states that wait for no one, and takes the taps on the board.
        /// </summary>
        private void UpdateBoard(GameTime gameTime)
        {
            float elapsed = (float)gameTime.ElapsedGameTime.TotalSeconds;

            // The frame of a state change counts as zero, so each wait in UpdateBoard starts fresh
            // when its state is entered.
            if (modelState != lastState)
            {
                lastState = modelState;
                stateTime = 0;
            }
            else
            {
                stateTime += elapsed;
            }

            // Dialogs are modal: the board waits while one is open, and ignores the tap that
            // closed it.
            bool childOpen = ActiveChild != null;
            // True only on the first frame after a dialog has closed.
            bool justClosed = childWasOpen && !childOpen;
            childWasOpen = childOpen;
            // childWasOpen is stored before this return, so the closing frame is still detected
            // after a run of frames with a dialog open.
            if (childOpen || gameState == null)
                return;

            // A dialog opened here is marked as open so that its later closing is seen as
            // justClosed.
            OpenDialogs();
            if (ActiveChild != null)
            {
                childWasOpen = true;
                return;
            }

            // The tap that closed a dialog can arrive on the frame after it, so no tap is read
            // then.
            Vector2? tap = justClosed ? null : GetTap();

            // A shown tutorial page pauses everything below, the roll animation included.
            if (TutorialMode && UpdateTutorial(tap))
                return;

            UpdateRollAnimation(gameTime);

            switch (modelState)
            {
                case ModelState.WaitForMove:
                    // Queued moves and the computer's moves are played one per entry into
                    // WaitForMove, each after AI_MOVE_DELAY, because stateTime restarts every time
                    // the state comes back.
                    if (pendingMoves.Count > 0 || IsAiTurn)
                    {
                        if (stateTime >= AI_MOVE_DELAY)
                            PlayPendingMove();
                    }
                    else if (tap.HasValue)
                    {
                        HandleBoardTap(tap.Value);
                    }
                    break;
                // Each wait below moves the model on with DoNext once stateTime reaches that
                // state's delay.
                case ModelState.AnimateMove:
                    if (stateTime >= MOVE_TIME)
                        DoNext();
                    break;
                case ModelState.LastMoveDelay:
                    if (stateTime >= LAST_MOVE_DELAY)
                        DoNext();
                    break;
                case ModelState.SwitchToNextPlayer:
                    if (stateTime >= SWITCH_DELAY)
                        DoNext();
                    break;
                // The human starts a roll with the Roll button, so only the computer's roll is
                // started here.
                case ModelState.DiceRoll:
                    // The computer's roll starts by itself (AiRoll, or after a resume).
                    if (IsAiTurn && !IsDiceRolling)
                        RollDice();
                    break;
                case ModelState.AnimateDouble:
                    if (stateTime >= AI_MOVE_DELAY)
                        DoNext();
                    break;
                case ModelState.AiTakeDouble:
                case ModelState.AiDropDouble:
                    if (stateTime >= MESSAGE_TIME)
                        DoNext();
                    break;
                case ModelState.GammonCelebration:
                case ModelState.BackgammonCelebration:
                    if (stateTime >= CELEBRATION_TIME)
                        DoNext();
                    break;
                // Nothing advances here; OpenDialogs shows the game-over dialog, or the tutorial
                // shows its page.
                case ModelState.RoundComplete:
                    break;
            }
        }

        /// <summary>
        /// Opens the dialog that belongs to the model's state, if it is not open yet.
        /// </summary>
        private void OpenDialogs()
        {
            // This runs only while no dialog is open, so a dialog closed while its state remains
            // is opened again on the next frame.
            switch (modelState)
            {
                case ModelState.InitialRoll:
                case ModelState.DisplayWhoFirst:
                    // The welcome dialog replaces the opening roll while the tutorial has not
                    // started its flow.
                    if (TutorialMode && CurrentFlow == TutorialFlow.Idle)
                        welcomeDialog.ChildPopIn();
                    else
                        initialRollDialog.ChildPopIn();
                    break;
                case ModelState.ConfirmDouble:
                    confirmDoubleDialog.ChildPopIn();
                    break;
                case ModelState.TakeOrDrop:
                    takeOrDropDialog.ChildPopInNoFade();
                    break;
                case ModelState.RoundComplete:
                    // In the tutorial the round's end is covered by tutorial pages, which
                    // IsTutorialPageDue makes due on RoundComplete.
                    if (!TutorialMode && !roundDialogShown)
                    {
                        roundDialogShown = true;
                        gameOverDialog.ChildPopIn();
                    }
                    break;
            }
        }

        /// <summary>
        /// Plays the next queued move, or lets the computer choose a chain when nothing is queued
        /// on its turn.
        /// </summary>
        private void PlayPendingMove()
        {
            if (pendingMoves.Count == 0)
            {
                // the computer's turn after a resume: it chooses its chain again
                List<Move> chain = ai.GetMoveChain(gameState);
                AiMove(chain);
                // The chain's first move goes straight to the model, and AiMove has queued the
                // rest.
                DoNext(chain[0]);
                return;
            }
            Move next = pendingMoves.Dequeue();
            // Each queued move is checked again against the single moves legal in the current
            // position, matching From, To and DiceUsed.
            bool legal = PossibleMoves.GetSingleMoves(gameState).Any(m => m.From == next.From && m.To == next.To && m.DiceUsed == next.DiceUsed);
            if (legal)
            {
                DoNext(next);
            }
            else
            {
                // Any mismatch drops the rest of the chain: on the human's turn taps are taken
                // again, and on the computer's turn the next frame finds the queue empty and asks
                // for a new chain.
                pendingMoves.Clear();
            }
        }

        /// <summary>
        /// This frame's new tap in board units, or null.
        /// </summary>
        private Vector2? GetTap()
        {
            // Only a touch in the Pressed state counts, so a held or moving finger gives one tap,
            // not one per frame.
            foreach (TouchLocation touch in game.Touches)
            {
                if (touch.State == TouchLocationState.Pressed)
                    return DrawMode.ToVirtual(touch.Position);
            }
            return null;
        }

        private void HandleBoardTap(Vector2 pos)
        {
            // The avatar panels above and below the Undo and menu band (y 370 to 570) in the left
            // strip open the score dialog.
            if (pos.X < 200 && (pos.Y < 370 || pos.Y > 570))
            {
                scoreDialog.ChildPopIn();
                return;
            }

            int field = HitTestField(pos);
            // With a checker already selected, a tap on a reachable field completes the move.
            if (selectedField.HasValue && field >= 0)
            {
                // shortest chain that ends on the tapped field
                List<Move> chain = availableMoves.Where(c => c[c.Count - 1].To == field).OrderBy(c => c.Count).FirstOrDefault();
                if (chain != null)
                {
                    selectedField = null;
                    availableMoves.Clear();
                    // The rest of the chain is played by PlayPendingMove, one move per
                    // AI_MOVE_DELAY.
                    pendingMoves = new Queue<Move>(chain.Skip(1));
                    DoNext(chain[0]);
                    return;
                }
            }

            // Any other tap drops the selection first and then may select the tapped field.
            selectedField = null;
            availableMoves.Clear();
            // field > 0 leaves out the bear-off tray (0) and misses (-1); a field is selectable
            // only if the current player has checkers there and at least one chain starts from it.
            if (field > 0 && gameState.GetCurrentPlayerPoint(field) > 0)
            {
                List<List<Move>> moves = PossibleMoves.GetAvilableMoves(field, gameState);
                if (moves.Count > 0)
                {
                    selectedField = field;
                    availableMoves = moves;
                }
            }
        }

        public override void ButtonSelected(int button)
        {
            if (button == ROLL_BUTTON)
            {
                RollDice();
            }
            else if (button == DOUBLE_BUTTON)
            {
                // Double advances the model with no move and the second argument set to true.
                DoNext(null, true);
            }
            else if (button == UNDO_BUTTON)
            {
                Undo();
            }
            else if (button == MENU_BUTTON)
            {
                OnBackButton();
            }
        }

        protected override GameButtonState GetButtonState(int button)
        {
            // Roll, Double and Undo are usable only on the human's turn, with no dialog open and
            // the tutorial not paused.
            bool idle = ActiveChild == null && !TutorialPaused && gameState != null && IsHumanTurn;
            if (button == ROLL_BUTTON || button == DOUBLE_BUTTON)
            {
                // Roll and Double appear only before a roll in DiceRoll, and Double also requires
                // CanHumanDouble.
                if (idle && modelState == ModelState.DiceRoll && !IsDiceRolling && (button == ROLL_BUTTON || CanHumanDouble))
                    return GameButtonState.ClickableNormal;
                return GameButtonState.NonClickableInvisible;
            }
            if (button == UNDO_BUTTON)
            {
                // Undo is hidden while a chain from one tap is still being played, so it cannot
                // undo in the middle of that chain.
                if (idle && (modelState == ModelState.WaitForMove || modelState == ModelState.LastMoveDelay) && history.Count > 0 && pendingMoves.Count == 0)
                    return GameButtonState.ClickableNormal;
                return GameButtonState.NonClickableInvisible;
            }
            // The menu button is always clickable.
            return GameButtonState.ClickableNormal;
        }

        /// <summary>
        /// Leaving the board keeps the match to resume; in the tutorial it asks first.
        /// </summary>
        internal override void OnBackButton()
        {
            if (TutorialMode)
            {
                // The tutorial stays paused while the confirm dialog is open; ResetBoardUI clears
                // the flag when a new game or round starts.
                TutorialPaused = true;
                skipTutorialDialog.ChildPopIn();
            }
            else
            {
                game.StartTransition("mainMenu");
            }
        }

        #endregion

        #region Tutorial

        /// <summary>
        /// Pages after which play goes on until the next page's moment comes.
        /// </summary>
        private static readonly TutorialFlow[] TutorialWaitPages = { TutorialFlow.MoveChecker, TutorialFlow.OpponentMove, TutorialFlow.RollingDiece2, TutorialFlow.BearingOffPieces3 };

        /// <summary>
        /// Relies on the enum order: every value from BeginGameInfo1 up to, but not including,
        /// Finish is a page.
        /// </summary>
        private static bool IsTutorialPage(TutorialFlow flow)
        {
            return flow >= TutorialFlow.BeginGameInfo1 && flow < TutorialFlow.Finish;
        }

        /// <summary>
        /// Whether the moment for the page has come: the end of the first turn, the player's next
        /// roll, bearing off, the round's end.
        /// </summary>
        private bool IsTutorialPageDue(TutorialFlow flow)
        {
            // At the round's end every page is due, whatever moment it waits for.
            if (modelState == ModelState.RoundComplete)
                return true;
            switch (flow)
            {
                case TutorialFlow.EndOfTurnInfo1:
                    // Due when the human's first turn reaches its last-move delay or the turn has
                    // passed to the computer.
                    return modelState == ModelState.LastMoveDelay || IsAiTurn;
                case TutorialFlow.RollingDiece1:
                    return IsHumanTurn && modelState == ModelState.DiceRoll && !IsDiceRolling;
                case TutorialFlow.BearingOffPieces1:
                    // Due once all the human's checkers are at or below START_HOME_ID, so bearing
                    // off can begin.
                    return IsHumanTurn && modelState == ModelState.WaitForMove && gameState.GetMaxPoint(gameState.CurrentPlayer) <= GameState.START_HOME_ID;
                case TutorialFlow.MultipointGame:
                    // MultipointGame is never due during play; only the RoundComplete check above
                    // shows it.
                    return false;
                default:
                    // Every other page follows the previous one at once.
                    return true;
            }
        }

        /// <summary>
        /// Shows the tutorial's pages; a tap goes to the next one. Returns true while the game is
        /// paused for a page.
        /// </summary>
        private bool UpdateTutorial(Vector2? tap)
        {
            // When a page appears, the selection and this frame's tap are dropped so that the same
            // tap does not also close it.
            if (!showTutorialInfo && IsTutorialPage(CurrentFlow) && IsTutorialPageDue(CurrentFlow))
            {
                showTutorialInfo = true;
                selectedField = null;
                tap = null;
            }
            // TutorialPaused mirrors whether a page is shown, which also hides the board buttons
            // through GetButtonState.
            TutorialPaused = showTutorialInfo;
            if (!showTutorialInfo)
                return false;

            // A tap moves to the next page; after a wait page play resumes until the next page
            // becomes due, otherwise the next page shows at once.
            if (tap.HasValue)
            {
                if (TutorialWaitPages.Contains(CurrentFlow))
                    showTutorialInfo = false;
                CurrentFlow++;
                // Passing the last page ends the tutorial with the congratulation dialog.
                if (CurrentFlow == TutorialFlow.Finish)
                {
                    showTutorialInfo = false;
                    congratulationDialog.ChildPopIn();
                }
                TutorialPaused = showTutorialInfo;
            }
            // True even on the frame a page closes, so play resumes only on the next frame.
            return true;
        }

        #endregion

        #region Board geometry

        /// <summary>
        /// Centre of the n-th checker (from the edge) on a point, in player 1's numbering.
        /// </summary>
        private static Vector2 GetCheckerPosition(int point, int index)
        {
            // Example centres: point 1 at x 1325, 6 at 875, 7 at 725, 12 at 275, 13 at 275, 18 at
            // 725, 19 at 875, 24 at 1325.
            float x;
            if (point <= 6)
                x = 1325 - POINT_WIDTH * (point - 1);
            else if (point <= 12)
                x = 725 - POINT_WIDTH * (point - 7);
            else if (point <= 18)
                x = 275 + POINT_WIDTH * (point - 13);
            else
                x = 875 + POINT_WIDTH * (point - 19);
            // Indexes from 4 upward all share the fifth slot, where DrawStack draws the overflow
            // piece.
            int slot = Math.Min(index, MAX_STACK - 1);
            // Points 1-12 stack up from the bottom (slot 4 at y 570) and 13-24 down from the top
            // (slot 4 at y 390).
            if (point <= 12)
                return new Vector2(x, BOTTOM_Y - CHECKER_SIZE * slot);
            return new Vector2(x, TOP_Y + CHECKER_SIZE * slot);
        }

        /// <summary>
        /// Turns a player's own field number (0 off, 1-24, 25 bar) into player 1's numbering.
        /// </summary>
        private static int ToBoardPoint(int player, int field)
        {
            // Mirrors player 2's fields (with BAR_FIELD_ID 25, field 1 becomes point 24); the
            // mapping is its own inverse, so HitTestField uses it to convert back. Off and bar
            // pass through unchanged.
            if (player == 2 && field >= 1 && field <= GameState.NUM_FIELDS)
                return GameState.BAR_FIELD_ID - field;
            return field;
        }

        private static Vector2 GetBarPosition(int player, int index)
        {
            // Player 1's bar checkers stack downward from y 600 and player 2's upward from y 360,
            // 60 units apart.
            return player == 1 ? new Vector2(BAR_X, 600 + 60 * index) : new Vector2(BAR_X, 360 - 60 * index);
        }

        private static Vector2 GetOffPosition(int player, int index)
        {
            // Player 1's tray fills upward from y 900 and player 2's downward from y 60; the index
            // is not clamped.
            return player == 1 ? new Vector2(TRAY_X, 900 - HOME_PIECE_STEP * index) : new Vector2(TRAY_X, 60 + HOME_PIECE_STEP * index);
        }

        /// <summary>
        /// Where the index-th checker of a player's field sits.
        /// </summary>
        internal static Vector2 GetFieldPosition(int player, int field, int index)
        {
            // Bar stacks are clamped to five slots like points, while the tray is not.
            if (field == GameState.BAR_FIELD_ID)
                return GetBarPosition(player, Math.Min(index, MAX_STACK - 1));
            if (field == GameState.OFF_FIELD_ID)
                return GetOffPosition(player, index);
            return GetCheckerPosition(ToBoardPoint(player, field), index);
        }

        /// <summary>
        /// The current player's field under a tap: 1-24, 25 the bar, 0 the bear-off tray, -1 none.
        /// </summary>
        private int HitTestField(Vector2 pos)
        {
            // The bar and tray columns are tested before the points; the bar band (770-830) lies
            // between the two halves, so no point column overlaps it.
            if (Math.Abs(pos.X - BAR_X) <= 30 && pos.Y > 30 && pos.Y < 930)
                return GameState.BAR_FIELD_ID;
            if (Math.Abs(pos.X - TRAY_X) <= 50 && pos.Y > 30 && pos.Y < 930)
                return GameState.OFF_FIELD_ID;
            if (pos.Y < 30 || pos.Y > 930)
                return -1;
            for (int point = 1; point <= GameState.NUM_FIELDS; point++)
            {
                // the bottom row reaches up to the middle of the board, the top row down to it
                Vector2 edge = GetCheckerPosition(point, 0);
                // A point's column is its centre ± 45, and the board splits at y 480: points 1-12
                // take the lower half and 13-24 the upper. The result is in the current player's
                // own numbering.
                if (Math.Abs(pos.X - edge.X) <= POINT_WIDTH / 2 && (point <= 12) == (pos.Y >= 480))
                    return ToBoardPoint(gameState.CurrentPlayer, point);
            }
            return -1;
        }

        #endregion

        #region Draw

        private void DrawScaled(Texture2D tex, Vector2 center, Rectangle? source, float width, Color color)
        {
            // The scale is the target width over the source width and is used for both axes, so
            // the height keeps the texture's proportions; the origin is the centre.
            int w = source.HasValue ? source.Value.Width : tex.Width;
            int h = source.HasValue ? source.Value.Height : tex.Height;
            batch.Draw(tex, center, source, color, 0, new Vector2(w, h) / 2, width / w, SpriteEffects.None, 1f);
        }

        private int CheckerStyle(int player)
        {
            // The checker style chosen in the settings for player 1 or for player 2.
            return player == 1 ? AppSettingsManager.AppSettings.FirstPlayerChecker : AppSettingsManager.AppSettings.SecondPlayerChecker;
        }

        /// <summary>
        /// A stack of checkers; more than five show as an overflow piece with the count.
        /// </summary>
        private void DrawStack(int player, int field, int count)
        {
            // Borne-off pieces use the home texture, unscaled, one per piece along the tray.
            if (field == GameState.OFF_FIELD_ID)
            {
                Texture2D home = CheckersHelper.GetCheckerHomeTexture(CheckerStyle(player));
                for (int i = 0; i < count; i++)
                    batch.DrawAssetCentered(home, GetOffPosition(player, i), Color.White);
                return;
            }

            Texture2D checker = CheckersHelper.GetCheckerTexture(CheckerStyle(player));
            // Example: 7 checkers draw four normal checkers and, in the fifth slot, the overflow
            // piece labelled 7.
            for (int i = 0; i < Math.Min(count, MAX_STACK); i++)
            {
                Vector2 pos = GetFieldPosition(player, field, i);
                if (i == MAX_STACK - 1 && count > MAX_STACK)
                {
                    DrawScaled(CheckersHelper.GetOverflowTexture(CheckerStyle(player)), pos, null, CHECKER_DRAW_SIZE, Color.White);
                    batch.DrawFittedString(count.ToString(), pos, FontMode.Center, (int)CHECKER_SIZE, CheckersHelper.GetOverflowColor(CheckerStyle(player)), "fonts/calibric", (int)CHECKER_SIZE);
                }
                else
                {
                    DrawScaled(checker, pos, null, CHECKER_DRAW_SIZE, Color.White);
                }
            }
        }

        private void DrawCheckers()
        {
            // While a move animates, the moved checker is drawn on its way instead of on its field.
            Move moving = modelState == ModelState.AnimateMove && gameState.CurrentMoves.Count > 0 ? gameState.CurrentMoves[gameState.CurrentMoves.Count - 1] : null;

            for (int player = 1; player <= 2; player++)
            {
                for (int field = 0; field <= GameState.BAR_FIELD_ID; field++)
                {
                    int count = gameState.GetPoint(player, field);
                    if (moving != null && moving.Player == player && moving.To == field)
                        count--;
                    if (count > 0)
                        DrawStack(player, field, count);
                }
            }

            if (moving != null)
            {
                // The start slot is the count now left on the source field, that is the slot the
                // checker has just left; the end slot is the top of the destination.
                Vector2 from = GetFieldPosition(moving.Player, moving.From, gameState.GetPoint(moving.Player, moving.From));
                Vector2 to = GetFieldPosition(moving.Player, moving.To, gameState.GetPoint(moving.Player, moving.To) - 1);
                // Example: 0.175 s into AnimateMove gives t = 0.5, halfway along the curve; later
                // frames are held at 1.
                float t = MathHelper.Clamp(stateTime / MOVE_TIME, 0, 1);
                // Both control points are shifted 120 units toward the board's middle, so the
                // checker arcs inward from its row and lands from the same side.
                Vector2 lift = new Vector2(0, from.Y > 480 ? -120 : 120);
                Vector2 pos = BezierCurveHelper.GetPoint(t, from, from + lift, to + lift, to);
                DrawScaled(CheckersHelper.GetCheckerTexture(CheckerStyle(moving.Player)), pos, null, CHECKER_DRAW_SIZE, Color.White);
            }
        }

        /// <summary>
        /// Rings the checkers that can move, or, once one is chosen, it and the fields it can reach.
        /// </summary>
        private void DrawPossibleMoves()
        {
            // Hints are shown only while the human is choosing a move, no chain is being played,
            // and dice remain.
            if (modelState != ModelState.WaitForMove || !IsHumanTurn || pendingMoves.Count > 0 || gameState.DiceHops.Count == 0)
                return;
            int player = gameState.CurrentPlayer;
            Texture2D ring = AssetHelper.GetTexture("gamemodel/selected0");
            Texture2D target = AssetHelper.GetTexture("gamemodel/selected1");

            if (selectedField.HasValue)
            {
                int field = selectedField.Value;
                // Rings the top checker of the selected field.
                DrawScaled(ring, GetFieldPosition(player, field, gameState.GetPoint(player, field) - 1), null, CHECKER_SIZE + 10, Color.White);
                foreach (int to in PossibleMoves.FlatMovesTo(availableMoves))
                    DrawScaled(target, GetFieldPosition(player, to, to == 0 ? gameState.GetPoint(player, 0) : gameState.GetPoint(player, to)), null, CHECKER_SIZE + 10, Color.White);
                return;
            }

            // Without a selection, each chain is cut to its first move, so every field with at
            // least one legal starting move is ringed at 60% opacity. The loop includes the bar.
            var firstMoves = new List<List<Move>>();
            for (int field = 1; field <= GameState.BAR_FIELD_ID; field++)
            {
                if (gameState.GetPoint(player, field) > 0)
                    firstMoves.AddRange(PossibleMoves.GetAvilableMoves(field, gameState).Select(c => c.Take(1).ToList()));
            }
            foreach (int from in PossibleMoves.FlatMovesFrom(firstMoves))
                DrawScaled(ring, GetFieldPosition(player, from, gameState.GetPoint(player, from) - 1), null, CHECKER_SIZE + 10, Color.White * 0.6f);
        }

        /// <summary>
        /// The dice sheet has 6 columns and 2 rows; the frame of a face is the one the opening
        /// roll dialog uses.
        /// </summary>
        private static Rectangle GetDiceFrame(Texture2D dice, int face)
        {
            // Indexed by face; any value outside 1-6 uses entry 0. Example: face 4 gives column 1,
            // row 0, the cell at x = width/6, y = 0.
            int[] column = { 3, 3, 5, 1, 5, 1, 3 };
            int[] row = { 1, 0, 0, 0, 1, 1, 1 };
            int f = face >= 1 && face <= 6 ? face : 0;
            return new Rectangle(column[f] * (dice.Width / 6), row[f] * (dice.Height / 2), dice.Width / 6, dice.Height / 2);
        }

        private void DrawDice()
        {
            Texture2D dice = AssetHelper.GetTexture("gamemodel/dice");
            // the dice lie on the right half for player 1 and on the left half for player 2
            float centerX = gameState.CurrentPlayer == 2 ? 500 : 1100;
            // While rolling, both dice show the same cycling cell: frame = counter % 12, so frame
            // 7 is column 1, row 1.
            if (IsDiceRolling && modelState == ModelState.DiceRoll)
            {
                int frame = diceFrameCounter % 12;
                Rectangle source = new Rectangle(frame % 6 * (dice.Width / 6), frame / 6 * (dice.Height / 2), dice.Width / 6, dice.Height / 2);
                DrawScaled(dice, new Vector2(centerX - 50, 480), source, DICE_SIZE, Color.White);
                DrawScaled(dice, new Vector2(centerX + 50, 480), source, DICE_SIZE, Color.White);
                return;
            }
            // No dice show before the roll, during the opening roll or at the round's end.
            if (modelState == ModelState.DiceRoll || modelState == ModelState.InitialRoll || modelState == ModelState.RoundComplete)
                return;

            // DiceHops holds the values still to be played; each die's value is removed from a
            // copy once, so equal values are matched one die at a time.
            List<int> left = new List<int>(gameState.DiceHops);
            int count = CurrentDices.Count;
            for (int i = 0; i < count; i++)
            {
                // Example: dice [3, 5] with hops [5] draw the 3 grey and the 5 white.
                bool unused = left.Remove(CurrentDices[i]);
                // Dice are centred on centerX and spaced 90 units apart; two dice sit at centerX -
                // 45 and centerX + 45.
                Vector2 pos = new Vector2(centerX + (i - (count - 1) / 2f) * (DICE_SIZE + 20), 480);
                DrawScaled(dice, pos, GetDiceFrame(dice, CurrentDices[i]), DICE_SIZE, unused ? Color.White : Color.Gray * 0.6f);
            }
        }

        private void DrawCube()
        {
            if (!DoublingCube)
                return;
            Texture2D cube = AssetHelper.GetTexture("gamemodel/doublingcube");
            // The cube sits beside the player who may double next: the opponent of the last doubler.
            float y = gameState.DoublePlayer == 1 ? 400 : gameState.DoublePlayer == 2 ? 560 : 480;
            // The sheet has five cells, one per power of two: a cube value of 1 gives cell 0 and 8
            // gives cell 3.
            int exp = (int)Math.Log(gameState.DoubleCube, 2);
            DrawScaled(cube, new Vector2(TRAY_X, y), new Rectangle(exp * (cube.Width / 5), 0, cube.Width / 5, cube.Height), 70, Color.White);
        }

        private void DrawPlayers()
        {
            Texture2D avatars = AssetHelper.GetTexture("avatars/bigavatars");
            for (int player = 1; player <= 2; player++)
            {
                // Player 1's panel is on the lower half and player 2's on the upper, like their
                // bear-off trays.
                float y = player == 1 ? 650 : 150;
                // The name of the player whose turn it is uses the title colour.
                Color nameColor = gameState.CurrentPlayer == player ? BackgammonGame.TitleColor : BackgammonGame.TextColor;
                string name;
                if (player == aiPlayerIndex)
                {
                    DrawScaled(AssetHelper.GetTexture("avatars/bigrobot"), new Vector2(PANEL_X, y), null, 140, Color.White);
                    name = game.GetResourceString("Computer");
                }
                else
                {
                    int index = player == 1 ? AppSettingsManager.AppSettings.AvatarIndex1 : AppSettingsManager.AppSettings.AvatarIndex2;
                    // The avatar sheet has six cells in a row, indexed by the player's chosen
                    // avatar.
                    DrawScaled(avatars, new Vector2(PANEL_X, y), new Rectangle(index * (avatars.Width / 6), 0, avatars.Width / 6, avatars.Height), 140, Color.White);
                    name = player == 1 ? AppSettingsManager.AppSettings.PlayerName1 : AppSettingsManager.AppSettings.PlayerName2;
                }
                // A missing name draws nothing, but the score below it is still drawn.
                if (name != null)
                    batch.DrawFittedString(name, new Vector2(PANEL_X, y + 105), FontMode.Center, 190, nameColor, "fonts/calibric", 40);
                int score = player == 1 ? GameScore.FirstPlayerScore : GameScore.SecondPlayerScore;
                // Shown as the points won over the points the match is played to.
                batch.DrawFittedString(score + " / " + ScoreToPlayTo, new Vector2(PANEL_X, y + 150), FontMode.Center, 190, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
            }
        }

        /// <summary>
        /// The line shown over the board for states that wait without input.
        /// </summary>
        private string GetStateMessage()
        {
            switch (modelState)
            {
                case ModelState.AiTakeDouble:
                    return game.GetResourceString("AiTake");
                case ModelState.AiDropDouble:
                    return game.GetResourceString("AiDrop");
                case ModelState.GammonCelebration:
                    return game.GetResourceString("Gammons");
                case ModelState.BackgammonCelebration:
                    return game.GetResourceString("Backgammons");
                case ModelState.SwitchToNextPlayer:
                    // Passing the turn with dice still unused means no move was legal, which is
                    // what this message reports.
                    return gameState.DiceHops.Count > 0 ? game.GetResourceString("NoValidMoves") : null;
                case ModelState.TakeOrDrop:
                case ModelState.ConfirmDouble:
                    return game.GetResourceString("Double");
            }
            // Before a roll in the Crawford round the board notes that doubling is not allowed.
            if (GameScore.IsCrawfordRound && modelState == ModelState.DiceRoll)
                return game.GetResourceString("CrawfordRule");
            return null;
        }

        private void DrawTutorialPage()
        {
            if (!showTutorialInfo || !IsTutorialPage(CurrentFlow))
                return;
            if (CurrentFlow == TutorialFlow.ShowBlockFields)
            {
                // the points the opponent holds with two or more checkers
                Texture2D target = AssetHelper.GetTexture("gamemodel/selected1");
                for (int field = 1; field <= GameState.NUM_FIELDS; field++)
                {
                    // Marks every point where the opponent has two or more checkers.
                    if (gameState.GetOpponentPoint(field) > 1)
                        DrawScaled(target, GetFieldPosition(gameState.CurrentPlayer, field, 0), null, CHECKER_SIZE + 10, Color.White);
                }
            }
            // Pages BeginGameInfo1..Backgammons2 carry the texts tutorial1..tutorial33 in order;
            // ShowBlockFields marks the points over the text of BlockedFields.
            int page = CurrentFlow - TutorialFlow.BeginGameInfo1 + (CurrentFlow < TutorialFlow.ShowBlockFields ? 1 : 0);
            // the page lies on the half of the board away from the dice
            Vector2 center = new Vector2(gameState.CurrentPlayer == 2 ? 1100 : 500, 480);
            Texture2D panel = AssetHelper.GetTexture("smalldialog");
            // The panel texture is stretched to 560x300 regardless of its own proportions.
            batch.Draw(panel, center, null, Color.White, 0, new Vector2(panel.Width, panel.Height) / 2, new Vector2(560f / panel.Width, 300f / panel.Height), SpriteEffects.None, 1f);
            batch.DrawWrappedString(game.GetResourceString("tutorial" + page), Extensions.CalculateRectangle(center, 520, 260), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, true, AssetHelper.GetBMFont("fonts/calibric"));
        }

        public override void Draw(GameTime gameTime)
        {
            // The base draws first, and without a game state nothing else is drawn.
            base.Draw(gameTime);
            if (gameState == null)
                return;

            Texture2D board = AssetHelper.GetTexture("gamemodel/board" + AppSettingsManager.AppSettings.Background);
            // The board is stretched to 1300x900; the settings' Background value picks the
            // texture.
            batch.Draw(board, BOARD_CENTER, null, Color.White, 0, new Vector2(board.Width, board.Height) / 2, new Vector2(BOARD_SIZE.X / board.Width, BOARD_SIZE.Y / board.Height), SpriteEffects.None, 1f);

            // The order sets the layers: checkers, then hints over them, then dice, cube, players
            // and the message, with buttons and the tutorial page on top.
            DrawCheckers();
            DrawPossibleMoves();
            DrawDice();
            DrawCube();
            DrawPlayers();

            string message = GetStateMessage();
            if (message != null)
                batch.DrawWrappedString(message, new Rectangle(gameState.CurrentPlayer == 2 ? 840 : 240, 450, 520, 60), FontMode.Center, VerticalAlign.Center, BackgammonGame.TitleColor, false, AssetHelper.GetBMFont("fonts/calibrib"));

            // Placed again so the buttons are drawn on the side of the current player after this
            // frame's update.
            PlaceButtons();
            DrawAllButtons();

            DrawTutorialPage();
        }

        #endregion
    }
}
