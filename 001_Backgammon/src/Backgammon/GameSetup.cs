/*
 * Runs the match-setup screen, where the player picks player count, AI difficulty, match length,
 * doubling cube and Crawford rule before starting a game. Initialize builds a 1600×960 layout of
 * twenty buttons whose order must match the index constants. Each press in ButtonSelected writes
 * straight into AppSettingsManager.AppSettings and then calls UpdateButtons, which swaps textures
 * so the current choice shows pressed. GetButtonState reads the same settings to make chosen or
 * irrelevant buttons non-clickable, and Draw paints the toggles, avatars, labels and two hint
 * bubbles. The bubbles fade by timers that Update advances each frame.
 */
using System;
using System.Linq;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework.Audio;
using Microsoft.Xna.Framework.Content;
using Microsoft.Xna.Framework.GamerServices;
using Microsoft.Xna.Framework.Input;
using Microsoft.Xna.Framework.Media;
using Salad;
using Backgammon.GameModel;
using Backgammon.GameModel.Players;
using Backgammon.Utils;

namespace Backgammon
{
    public class GameSetup : SaladGameComponent
    {
        /// <summary>
        /// Each constant is a position in the button list passed to InitializeDrawMode, so
        /// inserting or reordering a button there shifts every index after it.
        /// </summary>
        const int START_BUTTON = 0;
        const int ONE_PLAYER_BUTTON = 1;
        const int TWO_PLAYER_BUTTON = 2;
        const int PLAYER_INFO_1 = 3;
        const int PLAYER_INFO_2 = 4;
        const int EASY_BUTTON = 5;
        const int MEDIUM_BUTTON = 6;
        const int HARD_BUTTON = 7;
        const int EXPERT_BUTTON = 8;
        const int ONE_BUTTON = 9;
        const int THREE_BUTTON = 10;
        const int FIVE_BUTTON = 11;
        const int SEVEN_BUTTON = 12;
        const int ELEVEN_BUTTON = 13;
        const int FIFTEEN_BUTTON = 14;
        const int DOUBLING_CUBE_BUTTON = 15;
        const int CRAWFORD_RULE_BUTTON = 16;
        const int MAIN_MENU_BUTTON = 17;
        const int DOUBLING_CUBE_HINT_BUTTON = 18;
        const int CRAWFORD_RULE_HINT_BUTTON = 19;

        /// <summary>
        /// Looked up by the key "gameModel" on every access and cast, so whatever is registered
        /// under that key must be a GameModelUI or the cast throws.
        /// </summary>
        GameModelUI GameModel { get { return (GameModelUI)game["gameModel"]; } }
        /// <summary>
        /// Toggled by the doubling-cube question mark; while true, Draw shows that bubble and text
        /// fully opaque and ignores the fade timer.
        /// </summary>
        bool doublingCubeHintShow;
        /// <summary>
        /// Same as the doubling-cube flag, for the Crawford question mark; Draw reads it for the
        /// second bubble.
        /// </summary>
        bool crawdfordRuleHintShow;

        /// <summary>
        /// Per hint: First is the question-mark button index, Second is a flag Update flips while
        /// hovered, and Third is time since the last reset. Draw uses 1 − Third seconds as alpha: 0
        /// s is opaque, 0.25 s is 0.75, and from 1 s on the bubble no longer shows. Draw reads
        /// Hints[0] for the doubling cube and Hints[1] for Crawford, so the order here matters.
        /// </summary>
        Trio<int, bool, TimeSpan>[] Hints = new Trio<int, bool, TimeSpan>[]
        {
            new Trio<int, bool, TimeSpan>(DOUBLING_CUBE_HINT_BUTTON, false, TimeSpan.Zero),
            new Trio<int, bool, TimeSpan>(CRAWFORD_RULE_HINT_BUTTON, false, TimeSpan.Zero)
        };

        PlayerInfoDialog infoDialog;

        public GameSetup(SaladGame game) : base(game) { }

        /// <summary>
        /// Logical landscape resolution; every position and rectangle in this class is in this
        /// 1600×960 space.
        /// </summary>
        Salad.DrawMode landscapeDraw = new Salad.DrawMode(1600, 960);

        /// <summary>
        /// base.Initialize runs before the draw mode is set up. The list order fixes the indices
        /// used throughout, as the inline markers 3, 5, 10, 15 and 18 show.
        /// </summary>
        public override void Initialize()
        {
            base.Initialize();
            // The start button is the only one given a text label, taken from the "StartGame"
            // resource string. Buttons 15 and 16 are drawn at 0.85 scale.
            InitializeDrawMode(landscapeDraw, new GameButton(new Vector2(800, 885), "gamesetup/startbutton", null, game.GetResourceString("StartGame")),
                new GameButton(new Vector2(350, 180), "gamesetup/oneplayerbutton"),
                new GameButton(new Vector2(350, 330), "gamesetup/twoplayerbutton"),
                new GameButton(new Vector2(606, 266), "gamesetup/infochangebutton"), // 3
                new GameButton(new Vector2(990, 266), "gamesetup/infochangebutton"),
                new GameButton(new Vector2(535, 500), "gamesetup/easybutton"), //5
                new GameButton(new Vector2(710, 500), "gamesetup/mediumbutton"),
                new GameButton(new Vector2(887, 500), "gamesetup/hardbutton"),
                new GameButton(new Vector2(1061, 500), "gamesetup/expertbutton"),
                new GameButton(new Vector2(505, 665), "gamesetup/onebutton"),
                new GameButton(new Vector2(590, 665), "gamesetup/threebutton"), //10
                new GameButton(new Vector2(675, 665), "gamesetup/fivebutton"),
                new GameButton(new Vector2(505, 765), "gamesetup/sevenbutton"),
                new GameButton(new Vector2(590, 765), "gamesetup/elevenbutton"),
                new GameButton(new Vector2(675, 765), "gamesetup/fifteenbutton"),
                new GameButton(new Vector2(928, 665), "gamesetup/option", scale:.85f), //15
                new GameButton(new Vector2(928, 765), "gamesetup/option", scale:.85f),
                new GameButton(new Vector2(120, 80), "mainmenubutton"),
                new GameButton(new Vector2(1116, 636), "gamesetup/questionmark"), //18
                new GameButton(new Vector2(1116, 736), "gamesetup/questionmark"));
            // The info dialog is registered as a child so it is handled together with this screen.
            // ButtonSelected opens it with ChildFadeIn after setting which player to edit.
            infoDialog = new PlayerInfoDialog(game);
            RegisterChild(infoDialog);
            // Declares texture names this screen uses, including the pressed variants that
            // UpdateButtons switches to.
            RegisterDemandAssets(
				"gamesetup/option",
				"gamesetup/dialog",
				"gamesetup/easybutton",
                "gamesetup/easybuttonpressed",
				"gamesetup/elevenbuttonpressed",
				"gamesetup/expertbutton",
				"gamesetup/expertbuttonpressed",
				"gamesetup/fifteenbuttonpressed",
				"gamesetup/fivebuttonpressed",
				"gamesetup/hardbutton",
				"gamesetup/hardbuttonpressed",
				"gamesetup/mediumbutton",
				"gamesetup/mediumbuttonpressed",
				"gamesetup/offbutton",
				"gamesetup/onbutton",
				"gamesetup/onebuttonpressed",
				"gamesetup/oneplayerbutton",
				"gamesetup/oneplayerbuttonpressed",
				"gamesetup/sevenbuttonpressed",
                "gamesetup/startbutton",
				"gamesetup/threebuttonpressed",
				"gamesetup/twoplayerbutton",
				"gamesetup/twoplayerbuttonpressed",
                "gamesetup/infochangebutton",
                "gamesetup/taptochange",
                "gamesetup/bubble"
				);
        }

        /// <summary>
        /// Each time the screen becomes visible, the textures are rebuilt from the settings, which
        /// may have changed while it was hidden. Both hint timers are set to one second, so 1 − 1 =
        /// 0 alpha and neither bubble shows until hovered or clicked.
        /// </summary>
        protected override void OnVisibleChanged(object sender, EventArgs args)
        {
            base.OnVisibleChanged(sender, args);
            if (Visible)
            {
                UpdateButtons();
                Hints[0].Third = TimeSpan.FromSeconds(1);
                Hints[1].Third = TimeSpan.FromSeconds(1);
            }
        }

        /// <summary>
        /// Only forwards to the base class; it adds no behaviour.
        /// </summary>
        protected override void OnEnabledChanged(object sender, EventArgs args)
        {
            base.OnEnabledChanged(sender, args);
        }

        /// <summary>
        /// The hardware back button goes through the same path as the on-screen main-menu button,
        /// so the hint flags and textures are updated as well.
        /// </summary>
        internal override void OnBackButton()
        {
            ButtonSelected(MAIN_MENU_BUTTON);
        }

        /// <summary>
        /// Decides clickability and visibility from the current settings. The option already chosen
        /// in each group returns NonClickableNormal, so pressing it again does nothing. Any case
        /// not matched returns ClickableNormal, which covers START_BUTTON and MAIN_MENU_BUTTON.
        /// </summary>
        protected override GameButtonState GetButtonState(int button)
        {
            // The one/two player pair acts as a radio group: the selected count cannot be pressed
            // again.
            if(button == ONE_PLAYER_BUTTON && AppSettingsManager.AppSettings.PlayerCount == 1)
                return GameButtonState.NonClickableNormal;
            if (button == TWO_PLAYER_BUTTON && AppSettingsManager.AppSettings.PlayerCount == 2)
                return GameButtonState.NonClickableNormal;
            // The player panels are invisible hit areas over the avatars drawn in Draw. The second
            // panel cannot be clicked in one-player mode, where it shows the computer.
            if(button == PLAYER_INFO_1 || button == PLAYER_INFO_2)
            {
                if (button == PLAYER_INFO_2 && AppSettingsManager.AppSettings.PlayerCount == 1)
                    return GameButtonState.NonClickableInvisible;
                return GameButtonState.ClickableInvisible;
            }
            // Difficulty only applies against the AI, so all four buttons are greyed and disabled
            // in two-player mode. In one-player mode the unselected ones fall through to
            // ClickableNormal.
            if (button >= EASY_BUTTON && button <= EXPERT_BUTTON)
            {
                if (AppSettingsManager.AppSettings.PlayerCount == 2)
                    return GameButtonState.NonClickableGrey;
                if (button == EASY_BUTTON && AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Easy)
                    return GameButtonState.NonClickableNormal;
                if (button == MEDIUM_BUTTON && AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Medium)
                    return GameButtonState.NonClickableNormal;
                if (button == HARD_BUTTON && AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Hard)
                    return GameButtonState.NonClickableNormal;
                if (button == EXPERT_BUTTON && AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Expert)
                    return GameButtonState.NonClickableNormal;
            }
            else
            {
               // Match-length buttons: the one matching ScoreToPlayTo is disabled. For example,
               // with 7 selected only SEVEN_BUTTON returns NonClickableNormal.
               if (button == ONE_BUTTON && AppSettingsManager.AppSettings.ScoreToPlayTo == 1)
                    return GameButtonState.NonClickableNormal;
                if (button == THREE_BUTTON && AppSettingsManager.AppSettings.ScoreToPlayTo == 3)
                    return GameButtonState.NonClickableNormal;
                if (button == FIVE_BUTTON && AppSettingsManager.AppSettings.ScoreToPlayTo == 5)
                    return GameButtonState.NonClickableNormal;
                if (button == SEVEN_BUTTON && AppSettingsManager.AppSettings.ScoreToPlayTo == 7)
                    return GameButtonState.NonClickableNormal;
                if (button == ELEVEN_BUTTON && AppSettingsManager.AppSettings.ScoreToPlayTo == 11)
                    return GameButtonState.NonClickableNormal;
                if (button == FIFTEEN_BUTTON && AppSettingsManager.AppSettings.ScoreToPlayTo == 15)
                    return GameButtonState.NonClickableNormal;
                // The doubling-cube toggle is an invisible hit area that is disabled in a
                // one-point match. The DoublingCube value itself is kept; Draw only shows it
                // greyed.
                if(button == DOUBLING_CUBE_BUTTON)
                {
                    if (AppSettingsManager.AppSettings.ScoreToPlayTo == 1)
                        return GameButtonState.NonClickableInvisible;
                    return GameButtonState.ClickableInvisible;
                }
                // The Crawford toggle is only usable while the doubling cube is on in a match of
                // more than one point. Both toggles are invisible hit areas; their images are drawn in Draw.
                if(button == CRAWFORD_RULE_BUTTON)
                {
                    if (AppSettingsManager.AppSettings.DoublingCube && AppSettingsManager.AppSettings.ScoreToPlayTo > 1)
                        return GameButtonState.ClickableInvisible;
                    return GameButtonState.NonClickableInvisible;
                }
                // The question marks are invisible hit areas; their images are drawn near the end
                // of Draw, after the bubbles.
                if(button == DOUBLING_CUBE_HINT_BUTTON || button == CRAWFORD_RULE_HINT_BUTTON)
                    return GameButtonState.ClickableInvisible;
            }

            return GameButtonState.ClickableNormal;
        }

		/// <summary>
		/// Puts the pressed texture on exactly the selected button in each group and the normal
		/// texture on the rest. Any PlayerCount other than 1 is shown as two players. A
		/// ScoreToPlayTo or Difficulty outside the listed values matches no branch, so that group
		/// keeps its previous textures.
		/// </summary>
		private void UpdateButtons()
		{
		    if (AppSettingsManager.AppSettings.PlayerCount == 1)
		    {
				DrawMode.Buttons[ONE_PLAYER_BUTTON].ButtonTex = "gamesetup/oneplayerbuttonpressed";
				DrawMode.Buttons[TWO_PLAYER_BUTTON].ButtonTex = "gamesetup/twoplayerbutton";
		    }
		    else
		    {
				DrawMode.Buttons[ONE_PLAYER_BUTTON].ButtonTex = "gamesetup/oneplayerbutton";
				DrawMode.Buttons[TWO_PLAYER_BUTTON].ButtonTex = "gamesetup/twoplayerbuttonpressed";
		    }
			

            // Match length: one chain of branches, one per allowed value (1, 3, 5, 7, 11, 15).
            // Each branch sets all six textures so a previously pressed one is reset.
            if (AppSettingsManager.AppSettings.ScoreToPlayTo == 1)
            {
				DrawMode.Buttons[ONE_BUTTON].ButtonTex = "gamesetup/onebuttonpressed";
				DrawMode.Buttons[THREE_BUTTON].ButtonTex = "gamesetup/threebutton";
				DrawMode.Buttons[FIVE_BUTTON].ButtonTex = "gamesetup/fivebutton";
				DrawMode.Buttons[SEVEN_BUTTON].ButtonTex = "gamesetup/sevenbutton";
				DrawMode.Buttons[ELEVEN_BUTTON].ButtonTex = "gamesetup/elevenbutton";
				DrawMode.Buttons[FIFTEEN_BUTTON].ButtonTex = "gamesetup/fifteenbutton";
            }
            else if (AppSettingsManager.AppSettings.ScoreToPlayTo == 3)
            {
				DrawMode.Buttons[ONE_BUTTON].ButtonTex = "gamesetup/onebutton";
				DrawMode.Buttons[THREE_BUTTON].ButtonTex = "gamesetup/threebuttonpressed";
				DrawMode.Buttons[FIVE_BUTTON].ButtonTex = "gamesetup/fivebutton";
                DrawMode.Buttons[SEVEN_BUTTON].ButtonTex = "gamesetup/sevenbutton";
                DrawMode.Buttons[ELEVEN_BUTTON].ButtonTex = "gamesetup/elevenbutton";
                DrawMode.Buttons[FIFTEEN_BUTTON].ButtonTex = "gamesetup/fifteenbutton";
            }
            else if (AppSettingsManager.AppSettings.ScoreToPlayTo == 5)
            {
				DrawMode.Buttons[ONE_BUTTON].ButtonTex = "gamesetup/onebutton";
				DrawMode.Buttons[THREE_BUTTON].ButtonTex = "gamesetup/threebutton";
				DrawMode.Buttons[FIVE_BUTTON].ButtonTex = "gamesetup/fivebuttonpressed";
                DrawMode.Buttons[SEVEN_BUTTON].ButtonTex = "gamesetup/sevenbutton";
                DrawMode.Buttons[ELEVEN_BUTTON].ButtonTex = "gamesetup/elevenbutton";
                DrawMode.Buttons[FIFTEEN_BUTTON].ButtonTex = "gamesetup/fifteenbutton";
            }
            else if (AppSettingsManager.AppSettings.ScoreToPlayTo == 7)
            {
				DrawMode.Buttons[ONE_BUTTON].ButtonTex = "gamesetup/onebutton";
				DrawMode.Buttons[THREE_BUTTON].ButtonTex = "gamesetup/threebutton";
				DrawMode.Buttons[FIVE_BUTTON].ButtonTex = "gamesetup/fivebutton";
                DrawMode.Buttons[SEVEN_BUTTON].ButtonTex = "gamesetup/sevenbuttonpressed";
                DrawMode.Buttons[ELEVEN_BUTTON].ButtonTex = "gamesetup/elevenbutton";
                DrawMode.Buttons[FIFTEEN_BUTTON].ButtonTex = "gamesetup/fifteenbutton";
            }
            else if (AppSettingsManager.AppSettings.ScoreToPlayTo == 11)
            {
				DrawMode.Buttons[ONE_BUTTON].ButtonTex = "gamesetup/onebutton";
				DrawMode.Buttons[THREE_BUTTON].ButtonTex = "gamesetup/threebutton";
				DrawMode.Buttons[FIVE_BUTTON].ButtonTex = "gamesetup/fivebutton";
                DrawMode.Buttons[SEVEN_BUTTON].ButtonTex = "gamesetup/sevenbutton";
                DrawMode.Buttons[ELEVEN_BUTTON].ButtonTex = "gamesetup/elevenbuttonpressed";
                DrawMode.Buttons[FIFTEEN_BUTTON].ButtonTex = "gamesetup/fifteenbutton";
            }
            else if (AppSettingsManager.AppSettings.ScoreToPlayTo == 15)
            {
				DrawMode.Buttons[ONE_BUTTON].ButtonTex = "gamesetup/onebutton";
				DrawMode.Buttons[THREE_BUTTON].ButtonTex = "gamesetup/threebutton";
				DrawMode.Buttons[FIVE_BUTTON].ButtonTex = "gamesetup/fivebutton";
                DrawMode.Buttons[SEVEN_BUTTON].ButtonTex = "gamesetup/sevenbutton";
                DrawMode.Buttons[ELEVEN_BUTTON].ButtonTex = "gamesetup/elevenbutton";
                DrawMode.Buttons[FIFTEEN_BUTTON].ButtonTex = "gamesetup/fifteenbuttonpressed";
            }
            // Difficulty: the same pattern for the four AI levels.
            if (AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Easy)
            {
				DrawMode.Buttons[EASY_BUTTON].ButtonTex = "gamesetup/easybuttonpressed";
				DrawMode.Buttons[MEDIUM_BUTTON].ButtonTex = "gamesetup/mediumbutton";
				DrawMode.Buttons[HARD_BUTTON].ButtonTex = "gamesetup/hardbutton";
				DrawMode.Buttons[EXPERT_BUTTON].ButtonTex = "gamesetup/expertbutton";
            }
            else if (AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Medium)
            {
				DrawMode.Buttons[EASY_BUTTON].ButtonTex = "gamesetup/easybutton";
				DrawMode.Buttons[MEDIUM_BUTTON].ButtonTex = "gamesetup/mediumbuttonpressed";
				DrawMode.Buttons[HARD_BUTTON].ButtonTex = "gamesetup/hardbutton";
				DrawMode.Buttons[EXPERT_BUTTON].ButtonTex = "gamesetup/expertbutton";
            }
            else if (AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Hard)
            {
				DrawMode.Buttons[EASY_BUTTON].ButtonTex = "gamesetup/easybutton";
				DrawMode.Buttons[MEDIUM_BUTTON].ButtonTex = "gamesetup/mediumbutton";
				DrawMode.Buttons[HARD_BUTTON].ButtonTex = "gamesetup/hardbuttonpressed";
				DrawMode.Buttons[EXPERT_BUTTON].ButtonTex = "gamesetup/expertbutton";
            }
            else if (AppSettingsManager.AppSettings.Difficulty == AIDifficulty.Expert)
            {
				DrawMode.Buttons[EASY_BUTTON].ButtonTex = "gamesetup/easybutton";
				DrawMode.Buttons[MEDIUM_BUTTON].ButtonTex = "gamesetup/mediumbutton";
				DrawMode.Buttons[HARD_BUTTON].ButtonTex = "gamesetup/hardbutton";
				DrawMode.Buttons[EXPERT_BUTTON].ButtonTex = "gamesetup/expertbuttonpressed";
            }
        }

		/// <summary>
		/// Dispatches a press by index, updates the hint flags, then calls UpdateButtons last so
		/// textures match any setting just changed. The settings are written directly; nothing here
		/// saves them.
		/// </summary>
		public override void ButtonSelected(int button)
		{
		    if (button == START_BUTTON)
		    {
                // NewGame runs before the transition so the game screen is prepared from the
                // current settings when it appears.
                GameModel.NewGame();
		        game.StartTransition("gameModel");
		    }
		    else if (button == ONE_PLAYER_BUTTON)
		    {
                AppSettingsManager.AppSettings.PlayerCount = 1;
		    }
		    else if (button == TWO_PLAYER_BUTTON)
		    {
				AppSettingsManager.AppSettings.PlayerCount = 2;
		    }
            else if (button == PLAYER_INFO_1 || button == PLAYER_INFO_2)
            {
                // Converts the button index to a zero-based player: PLAYER_INFO_1 (3) − 3 = 0 and
                // PLAYER_INFO_2 (4) − 3 = 1.
                infoDialog.PlayerToEdit = button - PLAYER_INFO_1;
                infoDialog.ChildFadeIn();
            }
		    else if (button == EASY_BUTTON)
		    {
				AppSettingsManager.AppSettings.Difficulty = AIDifficulty.Easy;
		    }
		    else if (button == MEDIUM_BUTTON)
		    {
				AppSettingsManager.AppSettings.Difficulty = AIDifficulty.Medium;
		    }
		    else if (button == HARD_BUTTON)
		    {
				AppSettingsManager.AppSettings.Difficulty = AIDifficulty.Hard;
		    }
		    else if (button == EXPERT_BUTTON)
		    {
				AppSettingsManager.AppSettings.Difficulty = AIDifficulty.Expert;
		    }
		    else if (button == ONE_BUTTON)
		    {
				// Choosing a one-point match leaves DoublingCube and CrawfordRule unchanged.
				// GetButtonState and Draw then disable those toggles and draw them greyed.
				AppSettingsManager.AppSettings.ScoreToPlayTo = 1;
		    }
		    else if (button == THREE_BUTTON)
		    {
				AppSettingsManager.AppSettings.ScoreToPlayTo = 3;
		    }
		    else if (button == FIVE_BUTTON)
		    {
				AppSettingsManager.AppSettings.ScoreToPlayTo = 5;
		    }
		    else if (button == SEVEN_BUTTON)
		    {
				AppSettingsManager.AppSettings.ScoreToPlayTo = 7;
		    }
		    else if (button == ELEVEN_BUTTON)
		    {
				AppSettingsManager.AppSettings.ScoreToPlayTo = 11;
		    }
		    else if (button == FIFTEEN_BUTTON)
		    {
				AppSettingsManager.AppSettings.ScoreToPlayTo = 15;
		    }
            else if (button == DOUBLING_CUBE_BUTTON)
            {
                // The toggles flip their setting; GetButtonState only lets this run when the
                // toggle is enabled.
                AppSettingsManager.AppSettings.DoublingCube = !AppSettingsManager.AppSettings.DoublingCube;
            }
			else if (button == CRAWFORD_RULE_BUTTON)
			{
				AppSettingsManager.AppSettings.CrawfordRule = !AppSettingsManager.AppSettings.CrawfordRule;
			}
            else if (button == MAIN_MENU_BUTTON)
            {
                game.StartTransition("mainMenu");
            }
            else if (button == DOUBLING_CUBE_HINT_BUTTON)
            {
                // A click pins the bubble open; a second click unpins it, and it then fades by its
                // timer.
                doublingCubeHintShow = !doublingCubeHintShow;
            }
            else if (button == CRAWFORD_RULE_HINT_BUTTON)
            {
                crawdfordRuleHintShow = !crawdfordRuleHintShow;
            }
            // Same edge logic as Update, applied to the pressed button. If a hint is unflagged and
            // this press is its own question mark, its timer is reset to zero and it is flagged.
            // Any flagged hint is cleared, so pressing any other button lets its fade continue.
            foreach (Trio<int, bool, TimeSpan> hint in Hints)
            {
                if (!hint.Second && button == hint.First)
                {
                    hint.Third = TimeSpan.Zero;
                    hint.Second = true;
                }
                else if (hint.Second)
                {
                    hint.Second = false;
                }
            }

            UpdateButtons();
		}

        /// <summary>
        /// base.Update runs first so buttonHover is current before it is read.
        /// </summary>
        public override void Update(GameTime gameTime)
        {
            base.Update(gameTime);
            // While a question mark is hovered, the flag alternates every frame: set, which resets
            // Third to zero, then cleared, then set again. The timer therefore keeps restarting
            // and the bubble stays almost opaque. For example, at a 16 ms frame, alpha stays near
            // 0.98. Once the hover stops, Third grows by each frame's elapsed time and the bubble
            // fades out over one second.
            foreach (Trio<int, bool, TimeSpan> hint in Hints)
            {
                if (!hint.Second && buttonHover[hint.First])
                {
                    hint.Third = TimeSpan.Zero;
                    hint.Second = true;
                }
                else if (hint.Second)
                {
                    hint.Second = false;
                }
                // Added after any reset, so on a reset frame Third equals that frame's elapsed
                // time, not zero.
                hint.Third += gameTime.ElapsedGameTime;
            }
        }

        /// <summary>
        /// Draw order is the layering order: dialog background, buttons, labels, toggle images,
        /// hint bubbles, avatars and names, question marks, then headings and on/off captions on
        /// top.
        /// </summary>
        public override void Draw(GameTime gameTime)
        {
            base.Draw(gameTime);
            batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/dialog"), new Vector2(716, 425), Color.White);

            DrawAllButtons();

            // c is reused: first as the colour of the "Expert" label, later set again for the
            // on/off captions.
            Color c = new Color(103, 9, 14);

            // The four difficulty labels sit in 170-wide boxes 175 apart, roughly under the
            // difficulty buttons at x 535, 710, 887 and 1061.
            batch.DrawWrappedString(AssetHelper.GetBMFont("fonts/calibric"),
                                    new WrappedTextCall(game.GetResourceString("Easy"), new Rectangle(450, 525, 170, 27),
                                     FontMode.Center, VerticalAlign.Center, new Color(55, 97, 49)),
                                    new WrappedTextCall(game.GetResourceString("Medium"), new Rectangle(625, 525, 170, 27), FontMode.Center, VerticalAlign.Center, new Color(190, 97, 24)),                                   
									new WrappedTextCall(game.GetResourceString("Hard"), new Rectangle(800, 525, 170, 27), FontMode.Center, VerticalAlign.Center, new Color(152, 36, 47)),
									new WrappedTextCall(game.GetResourceString("Expert"), new Rectangle(975, 525, 170, 27), FontMode.Center, VerticalAlign.Center, c));

            // The rule-option area has three looks. In a match over one point with the cube on,
            // both toggles are live. With the cube off, the Crawford row is grey with its text at
            // half alpha. In a one-point match, both rows are grey and forced to show "off".
            if (AppSettingsManager.AppSettings.ScoreToPlayTo > 1)
            {
                batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/option"), DrawMode.Buttons[DOUBLING_CUBE_BUTTON].Center, Color.White);
                batch.DrawWrappedString(game.GetResourceString("DoublingCube"), new Rectangle(750, 650, 180, 30), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false, AssetHelper.GetBMFont("fonts/calibric"));
                if (AppSettingsManager.AppSettings.DoublingCube)
                {
					// The on image is placed 90 px right of the toggle centre and the off image
					// 120 px right, matching the "On" and "Off" captions drawn at x 944 and 1075.
					batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/onbutton"), DrawMode.Buttons[DOUBLING_CUBE_BUTTON].Center + new Vector2(90, 2), Color.White);

					batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/option"), DrawMode.Buttons[CRAWFORD_RULE_BUTTON].Center, Color.White);

					batch.DrawWrappedString(game.GetResourceString("CrawfordRule"), new Rectangle(750, 750, 180, 30),
						FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false,
						AssetHelper.GetBMFont("fonts/calibric"));  

                    if (AppSettingsManager.AppSettings.CrawfordRule)
                    {
                        batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/onbutton"), DrawMode.Buttons[CRAWFORD_RULE_BUTTON].Center + new Vector2(90, 2), Color.White);
                    }
                    else
                    {
						batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/offbutton"), DrawMode.Buttons[CRAWFORD_RULE_BUTTON].Center + new Vector2(120, 2), Color.White);                    
                    }
                }
                else
                {
					batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/offbutton"), DrawMode.Buttons[DOUBLING_CUBE_BUTTON].Center + new Vector2(120, 2), Color.White);

					batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/option"), DrawMode.Buttons[CRAWFORD_RULE_BUTTON].Center, Color.Gray);

					batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/offbutton"), DrawMode.Buttons[CRAWFORD_RULE_BUTTON].Center + new Vector2(120, 2), Color.Gray);

					batch.DrawWrappedString(game.GetResourceString("CrawfordRule"), new Rectangle(750, 750, 180, 30),
						FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor * 0.5f, false,
						AssetHelper.GetBMFont("fonts/calibric"));  
                }
            }
            else
            {
				batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/option"), DrawMode.Buttons[DOUBLING_CUBE_BUTTON].Center, Color.Gray);

				batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/offbutton"), DrawMode.Buttons[DOUBLING_CUBE_BUTTON].Center + new Vector2(120, 2), Color.Gray);

				batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/option"), DrawMode.Buttons[CRAWFORD_RULE_BUTTON].Center, Color.Gray);

				batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/offbutton"), DrawMode.Buttons[CRAWFORD_RULE_BUTTON].Center + new Vector2(120, 2), Color.Gray);

				batch.DrawWrappedString(game.GetResourceString("DoublingCube"), new Rectangle(750, 650, 180, 30),
					FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor * 0.5f, false,
					AssetHelper.GetBMFont("fonts/calibric"));  
				
				batch.DrawWrappedString(game.GetResourceString("CrawfordRule"), new Rectangle(750, 750, 180, 30),
					FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor * 0.5f, false,
					AssetHelper.GetBMFont("fonts/calibric"));  
            }

            // Bubble alpha is 1 when pinned, or else 1 − Third seconds. For example, 0.4 s after
            // the hover ends, the alpha is 0.6.
            batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/bubble"), new Vector2(1340, 685), Color.White * ((doublingCubeHintShow) ? 1 : (float)(1 - Hints[0].Third.TotalSeconds)));
            batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/bubble"), new Vector2(1340, 795), Color.White * ((crawdfordRuleHintShow) ? 1 : (float)(1 - Hints[1].Third.TotalSeconds)));

            // The description text uses the same alpha rule as its bubble, so text and bubble fade
            // together. The true argument here differs from the other labels, which pass false.
            batch.DrawWrappedString(game.GetResourceString("DoublingCubeDescription"), new Rectangle(1180, 635, 355, 100), 
                                    FontMode.LeftJustify, VerticalAlign.Center, (doublingCubeHintShow) ? BackgammonGame.TextColor : BackgammonGame.TextColor * (float)(1 - Hints[0].Third.TotalSeconds), true, AssetHelper.GetBMFont("fonts/calibric"));

            batch.DrawWrappedString(game.GetResourceString("CrawfordRuleDescription"), new Rectangle(1180, 745, 355, 100), 
                                    FontMode.LeftJustify, VerticalAlign.Center, (crawdfordRuleHintShow) ? BackgammonGame.TextColor : BackgammonGame.TextColor * (float)(1 - Hints[1].Third.TotalSeconds), true, AssetHelper.GetBMFont("fonts/calibric"));

            // The avatar texture is a strip of six equal frames. The source x is index × width/6;
            // for example, a 1200-pixel-wide strip gives 200-pixel frames, and index 2 starts at x
            // 400. The origin is half a frame, so the avatar is centred 24 px above the panel
            // centre.
            Texture2D avatars = AssetHelper.GetTexture("avatars/bigavatars");
            batch.Draw(avatars, DrawMode.Buttons[PLAYER_INFO_1].Center - new Vector2(0,24), new Rectangle(AppSettingsManager.AppSettings.AvatarIndex1 * (avatars.Width / 6), 0, avatars.Width / 6, avatars.Height), Color.White, 0f, new Vector2(avatars.Width / 6, avatars.Height) / 2f, 1f, SpriteEffects.None, 1f);
            batch.DrawWrappedString(game.GetResourceString("TapToChange"), new Rectangle(505, 362, 200, 18), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false,
						AssetHelper.GetBMFont("fonts/calibric"));  
            // A name is drawn only when set, 134 px below the panel centre, and fitted to 200 px
            // wide.
            if (AppSettingsManager.AppSettings.PlayerName1 != null)
            {
	            batch.DrawFittedString(AppSettingsManager.AppSettings.PlayerName1, DrawMode.Buttons[PLAYER_INFO_1].Center + new Vector2(0, 134),
		            FontMode.Center, 200, SaladGame.ACCENT_COLOR, "fonts/calibric");
            }

            // In one-player mode the second panel shows the robot image and the "Computer" label
            // instead of a second avatar. It gets no "tap to change" caption, matching the
            // disabled hit area from GetButtonState.
            if (AppSettingsManager.AppSettings.PlayerCount == 1)
            {
                batch.DrawAssetCentered(AssetHelper.GetTexture("avatars/bigrobot"), DrawMode.Buttons[PLAYER_INFO_2].Center - new Vector2(0, 24), Color.White);
                batch.DrawFittedString(game.GetResourceString("Computer"), DrawMode.Buttons[PLAYER_INFO_2].Center + new Vector2(0, 134),
                    FontMode.Center, 200, SaladGame.ACCENT_COLOR, "fonts/calibric");
            }
            else
            {

                batch.Draw(avatars, DrawMode.Buttons[PLAYER_INFO_2].Center - new Vector2(0, 24), new Rectangle(AppSettingsManager.AppSettings.AvatarIndex2 * (avatars.Width / 6), 0, avatars.Width / 6, avatars.Height), Color.White, 0f, new Vector2(avatars.Width / 6, avatars.Height) / 2f, 1f, SpriteEffects.None, 1f);
                batch.DrawWrappedString(game.GetResourceString("TapToChange"), new Rectangle(890, 362, 200, 18), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false,
                            AssetHelper.GetBMFont("fonts/calibric"));
                if (AppSettingsManager.AppSettings.PlayerName2 != null)
                {

                    batch.DrawFittedString(AppSettingsManager.AppSettings.PlayerName2, DrawMode.Buttons[PLAYER_INFO_2].Center + new Vector2(0, 134),
                        FontMode.Center, 200, SaladGame.ACCENT_COLOR, "fonts/calibric");
                }
            }
            
            // The question marks are drawn after the bubbles so they stay visible on top of a
            // faded or opaque bubble.
            batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/questionmark"), DrawMode.Buttons[DOUBLING_CUBE_HINT_BUTTON].Center, Color.White);
            batch.DrawAssetCentered(AssetHelper.GetTexture("gamesetup/questionmark"), DrawMode.Buttons[CRAWFORD_RULE_HINT_BUTTON].Center, Color.White);

            // The screen title is drawn in the bold font, in yellow.
            batch.DrawWrappedString(AssetHelper.GetBMFont("fonts/calibrib"),
                                    new WrappedTextCall(game.GetResourceString("GameSetup"), new Rectangle(580, 30, 430, 80), FontMode.Center, VerticalAlign.Center, Color.Yellow));
            batch.DrawWrappedString(AssetHelper.GetBMFont("fonts/calibric"),
                                    new WrappedTextCall(game.GetResourceString("PlayTo"), new Rectangle(460, 580, 270, 40), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor),
                                    new WrappedTextCall(game.GetResourceString("RuleOptions"), new Rectangle(730, 580, 390, 40), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor));

            c = new Color(60, 33, 18);

            // The "On" and "Off" captions are drawn for both rows in every state, even when the
            // toggle images underneath are greyed.
            batch.DrawWrappedString(AssetHelper.GetBMFont("fonts/calibric"),
                                    new WrappedTextCall(game.GetResourceString("On"), new Rectangle(944, 645, 45, 40), FontMode.Center, VerticalAlign.Center, c),
									new WrappedTextCall(game.GetResourceString("Off"), new Rectangle(1075, 645, 45, 40), FontMode.Center, VerticalAlign.Center, c),
									new WrappedTextCall(game.GetResourceString("On"), new Rectangle(945, 745, 45, 40), FontMode.Center, VerticalAlign.Center, c),
									new WrappedTextCall(game.GetResourceString("Off"), new Rectangle(1075, 745, 45, 40), FontMode.Center, VerticalAlign.Center, c));
        }
    }
}
