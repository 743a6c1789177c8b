/*
 * Runs the opening screen where both sides roll to decide who moves first, showing the match
 * length, each side's avatar and name, and the dice. It keeps no roll state of its own: each frame
 * it drives the game model stored under "gameModel" and closes itself once the model has moved
 * past the initial roll and who-first states. Roll calls the model's RollDice, while the close
 * path either pauses a tutorial behind a confirmation dialog or returns to the main menu. Dice
 * images come from one sheet of six columns and two rows.
 */
using System;

using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Audio;
using Microsoft.Xna.Framework.Content;
using Microsoft.Xna.Framework.GamerServices;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework.Media;
using Salad;
using Backgammon.Screens;

namespace Backgammon.GameModel
{
    /// <summary>
    /// The dialog where both players roll to see who goes first.
    /// </summary>
    public class InitialRollDialog : SaladGameComponent
    {
        //regular coords
        private static readonly Vector2 INITIAL_DICE_POS_1 = new Vector2(420, 328);
        private static readonly Vector2 INITIAL_DICE_POS_2 = new Vector2(1084, 328);

        private static readonly Vector2 AVATAR_POS_1 = new Vector2(666, 396);
        private static readonly Vector2 AVATAR_POS_2 = new Vector2(932, 392);

        /// <summary>
        /// These indices must match the order of the buttons passed to InitializeDrawMode, where
        /// the Roll button comes first and the close button second.
        /// </summary>
        private const int ROLL_BUTTON = 0;
        private const int CLOSE_BUTTON = 1;

        private const int NAME_SPACING = 130;

        SkipTutorialConfirmDialog confirmDialog;

        /// <summary>
        /// Looked up and cast on every access, so it follows whatever model is stored under that
        /// key; the cast throws InvalidCastException if the entry is another type.
        /// </summary>
        public GameModelUI GameModel { get { return (GameModelUI)game["gameModel"]; } }

        /// <summary>
        /// Layout uses a 1600 by 960 coordinate space, so points such as (800, 480) sit at the
        /// centre.
        /// </summary>
        DrawMode landscapeDraw = new DrawMode(1600, 960);


        public InitialRollDialog(SaladGame game)
            : base(game)
        {

        }


        public override void Initialize()
        {
            base.Initialize();
            this.InitializeDrawMode(landscapeDraw, new GameButton(new Vector2(800, 666), "gamemodel/initialrollbutton", null, game.GetResourceString("Roll"), "fonts/calibria"), new GameButton(new Vector2(1260, 180), "closebutton"));
            confirmDialog = new SkipTutorialConfirmDialog(game);
            // Registered as a child so the confirmation dialog can pop in over this one when
            // closing in tutorial mode.
            RegisterChild(confirmDialog);
            RegisterDemandAssets("gamemodel/firstrolldialog", "gamemodel/initialrollbutton");
        }

        protected override void OnVisibleChanged(object sender, EventArgs args)
        {
            base.OnVisibleChanged(sender, args);
        }

        protected override void OnEnabledChanged(object sender, EventArgs args)
        {
            base.OnEnabledChanged(sender, args);
        }

        internal override void OnBackButton()
        {
            // The back button goes through the same close handling, so it too pauses a tutorial or
            // returns to the main menu.
            this.ButtonSelected(CLOSE_BUTTON);
        }

        protected override GameButtonState GetButtonState(int button)
        {

            if (button == ROLL_BUTTON)
            {
                // Roll is greyed while the dice animate or the who-first result is showing, which
                // stops a second roll starting before the first has finished.
                if (GameModel.modelState == ModelState.DisplayWhoFirst || GameModel.IsDiceRolling)
                {
                    return GameButtonState.NonClickableGrey;
                }
            }
            if (button == CLOSE_BUTTON)
            {
                // The close button is never shown or clickable, so the back button is the only way
                // into the close handling.
                return GameButtonState.NonClickableInvisible;
            }
            return GameButtonState.ClickableNormal;
        }

        public override void ButtonSelected(int button)
        {
            if (button == ROLL_BUTTON)
            {
                GameModel.RollDice();
            }
            else if (button == CLOSE_BUTTON)
            {
                // In tutorial mode the tutorial is paused and the player is asked to confirm,
                // leaving this dialog open; otherwise the dialog closes and the main menu
                // transition starts.
                if (GameModel.TutorialMode)
                {
                    this.GameModel.TutorialPaused = true;
                    confirmDialog.ChildPopIn();
                }
                else
                {
                    ChildPopOut();
                    game.StartTransition("mainMenu");
                }
            }
        }

        public override void Update(GameTime gameTime)
        {
            base.Update(gameTime);
            // Both model updates run every frame while this dialog is active, which is what
            // advances the rolling animation and the timed who-first display.
            this.GameModel.UpdateRollAnimation(gameTime);
            this.GameModel.UpdateDisplayWhoFirst(gameTime);
            // Once the model is in neither the initial roll nor the who-first state, the opening
            // roll is over and the dialog removes itself, first turning on the tutorial info in
            // tutorial mode.
            if (GameModel.modelState != ModelState.DisplayWhoFirst && GameModel.modelState != ModelState.InitialRoll)
            {
                if (GameModel.TutorialMode)
			    {
					GameModel.showTutorialInfo = true;
			    }
                ChildPopOut();
            }

        }

        private void DrawPlayerInfo()
        {
            batch.DrawAssetCentered(AssetHelper.GetTexture(ScoreHelper.PlayToTexString(GameModel.ScoreToPlayTo)), new Vector2(800, 444), Color.White);

            Texture2D avatars = AssetHelper.GetTexture("avatars/bigavatars");
            // The avatar sheet is split into six equal cells and the saved avatar index picks one;
            // index 2 on a 600 pixel sheet uses x 200 to 300. The origin is half a cell, so the
            // cell is centred on the position at 0.75 scale.
            batch.Draw(avatars, AVATAR_POS_1, new Rectangle(AppSettingsManager.AppSettings.AvatarIndex1 * (avatars.Width / 6), 0, avatars.Width / 6, avatars.Height), Color.White, 0, new Vector2(avatars.Width / 6, avatars.Height) / 2, 0.75f, SpriteEffects.None, 1);
            if (AppSettingsManager.AppSettings.PlayerName1 != null)
            {
                batch.DrawFittedString(AppSettingsManager.AppSettings.PlayerName1, AVATAR_POS_1 + new Vector2(0, 126), Salad.FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 30);
            }

            // With one player the second side is the computer, drawn with its own robot image and
            // a localized label instead of a saved avatar and name.
            if (AppSettingsManager.AppSettings.PlayerCount == 1)
            {
                //draw a fake player
                avatars = AssetHelper.GetTexture("avatars/bigrobot");
                batch.Draw(avatars, AVATAR_POS_2, null, Color.White, 0, new Vector2(avatars.Width, avatars.Height) / 2, 0.75f, SpriteEffects.None, 1);

                batch.DrawFittedString(game.GetResourceString("Computer"), AVATAR_POS_2 + new Vector2(0, 130), Salad.FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 30);

            }
            else
            {
                avatars = AssetHelper.GetTexture("avatars/bigavatars");
                batch.Draw(avatars, AVATAR_POS_2, new Rectangle(AppSettingsManager.AppSettings.AvatarIndex2 * (avatars.Width / 6), 0, avatars.Width / 6, avatars.Height), Color.White, 0, new Vector2(avatars.Width / 6, avatars.Height) / 2, 0.75f, SpriteEffects.None, 1);
                if (AppSettingsManager.AppSettings.PlayerName2 != null)
                {
                    batch.DrawFittedString(AppSettingsManager.AppSettings.PlayerName2, AVATAR_POS_2 + new Vector2(0, 130), Salad.FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 30);
                }
            }

        }

        public override void Draw(GameTime gameTime)
        {
            base.Draw(gameTime);
            batch.DrawAssetCentered(AssetHelper.GetTexture("gamemodel/firstrolldialog"), new Vector2(800, 480), Color.White);
            batch.DrawWrappedString(game.GetResourceString("RollToSee"), new Rectangle(380, 200, 835, 75), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false, AssetHelper.GetBMFont("fonts/calibric"));
            batch.DrawWrappedString(game.GetResourceString("PlayTo"), new Rectangle(752, 319, 93, 79), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, true, AssetHelper.GetBMFont("fonts/calibric"));

            DrawPlayerInfo();

            DrawAllButtons();

            Texture2D dice = AssetHelper.GetTexture("gamemodel/dice");
            if (GameModel.modelState == ModelState.DisplayWhoFirst)
            {
                // CurrentPlayer sets both labels at once: when it is 1 the left side reads as
                // going first and the right as second, and the reverse otherwise.
                batch.DrawWrappedString(game.GetResourceString(GameModel.gameState.CurrentPlayer == 1 ? "WillGoFirst" : "WillGoSecond"), new Rectangle(388, 425, 160, 100), FontMode.Center, VerticalAlign.Top, BackgammonGame.TextColor, true, AssetHelper.GetBMFont("fonts/calibric"));
                batch.DrawWrappedString(game.GetResourceString(GameModel.gameState.CurrentPlayer != 1 ? "WillGoFirst" : "WillGoSecond"), new Rectangle(1050, 425, 160, 100), FontMode.Center, VerticalAlign.Top, BackgammonGame.TextColor, true, AssetHelper.GetBMFont("fonts/calibric"));
            }
            else
            {
                if (GameModel.IsDiceRolling)
                {
                    // While rolling, the frame counter cycles through all twelve cells of the dice
                    // sheet, six per row; a counter of 20 gives frame 8, column 2, row 1.
                    int frame = this.GameModel.diceFrameCounter % 12;
                    int column = frame % 6;
                    int row = frame / 6;

                    batch.Draw(dice, INITIAL_DICE_POS_1, new Rectangle(column * (dice.Width / 6), row * (dice.Height / 2), dice.Width / 6, dice.Height / 2), Color.White);
                    batch.Draw(dice, INITIAL_DICE_POS_2, new Rectangle(column * (dice.Width / 6), row * (dice.Height / 2), dice.Width / 6, dice.Height / 2), Color.White);
                    // Returning here skips the settled faces below, so only the tumbling frames
                    // are drawn during the roll.
                    return;
                }
                //now they're done, ask them to roll again if needed
                if (GameModel.gameState.DiceHops != null && GameModel.gameState.DiceHops.Count > 0)
                {
                    batch.DrawWrappedString(game.GetResourceString("RollAgain"), new Rectangle(388, 425, 160, 100), FontMode.Center, VerticalAlign.Top, BackgammonGame.TextColor, true, AssetHelper.GetBMFont("fonts/calibric"));
                    batch.DrawWrappedString(game.GetResourceString("RollAgain"), new Rectangle(1050, 425, 160, 100), FontMode.Center, VerticalAlign.Top, BackgammonGame.TextColor, true, AssetHelper.GetBMFont("fonts/calibric"));
                }
            }

            //do dice animation here
            for (int i = 0; i < GameModel.animatedDices.Count; i++)
            {
                // The first die goes on the left and every later index on the right.
                Vector2 pos = INITIAL_DICE_POS_1;
                if (i == 1)
                    pos = INITIAL_DICE_POS_2;
                int column = 0;
                int row = 0;
                // Each face value maps to a fixed cell of the dice sheet, so a 4 uses column 5 of
                // row 1; any value other than 1 to 5 falls to column 3 of row 1.
                if (GameModel.animatedDices[i] == 1)
                {
                    column = 3;
                    row = 0;
                }
                else if (GameModel.animatedDices[i] == 2)
                {
                    column = 5;
                    row = 0;
                }
                else if (GameModel.animatedDices[i] == 3)
                {
                    column = 1;
                    row = 0;
                }
                else if (GameModel.animatedDices[i] == 4)
                {
                    column = 5;
                    row = 1;
                }
                else if (GameModel.animatedDices[i] == 5)
                {
                    column = 1;
                    row = 1;
                }
                else
                {
                    column = 3;
                    row = 1;
                }

                // A cell is one sixth of the sheet wide and one half high, so column and row turn
                // directly into pixel offsets.
                batch.Draw(dice, pos, new Rectangle(column * (dice.Width / 6), row * (dice.Height / 2), dice.Width / 6, dice.Height / 2), Color.White);
            }
        }
    }
}
