/*
 * Pop-up score card that draws the match target, both players' avatars and names, and each
 * player's current score over a dialog background. Its single Continue button, also reached
 * through the back button, dismisses it with ChildPopOut. Layout uses fixed coordinates in a
 * 1600×960 draw mode. Game state is read from the component registered as "gameModel" on every
 * access, so the card always shows the current values.
 */
using Backgammon.GameModel.Players;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using Salad;
using System;

namespace Backgammon.GameModel
{
    public class ScoreDialog : SaladGameComponent
    {
        /// <summary>
        /// Looked up by key and cast on each access. A registered component of another type makes
        /// the cast throw.
        /// </summary>
        public GameModelUI GameModel
        {
            get {
                return (GameModelUI)game ["gameModel"];
            }
        }

        /// <summary>
        /// Index of the only button passed to InitializeDrawMode; ButtonSelected compares against
        /// it.
        /// </summary>
        private const int CONTINUE_BUTTON = 0;

        public ScoreDialog(SaladGame game) : base(game)
        {
        }

        /// <summary>
        /// All hard-coded coordinates in this class are in this 1600×960 space, with (800, 480) at
        /// its centre.
        /// </summary>
        DrawMode landscapeDraw = new DrawMode(1600, 960);

        public override void Initialize()
        {
            base.Initialize();
            InitializeDrawMode(landscapeDraw, new GameButton[] {
                new GameButton(new Vector2(800, 660), "gamemodel/continuebutton", null, game.GetResourceString("Continue"), "fonts/calibria", null, false, "sounds/button")
            });
            RegisterDemandAssets(new string[] { "gamemodel/scoredialog", "gamemodel/continuebutton" });
        }

        protected override void OnVisibleChanged(object sender, EventArgs args)
        {
            base.OnVisibleChanged(sender, args);
        }

        protected override void OnEnabledChanged(object sender, EventArgs args)
        {
            base.OnEnabledChanged(sender, args);
        }

        /// <summary>
        /// Back acts exactly like pressing Continue.
        /// </summary>
        internal override void OnBackButton()
        {
            ButtonSelected(CONTINUE_BUTTON);
        }

        /// <summary>
        /// Continue is always clickable, since nothing on the card has to be chosen first.
        /// </summary>
        protected override GameButtonState GetButtonState(int button)
        {
            return GameButtonState.ClickableNormal;
        }

        public override void ButtonSelected(int button)
        {
            if (button == CONTINUE_BUTTON) {
                ChildPopOut();
            }
        }

        public override void Update(GameTime gameTime)
        {
            base.Update(gameTime);
        }

        /// <summary>
        /// Player one's avatar and score sit on the left, player two's on the right.
        /// </summary>
        readonly static Vector2 AVATAR_POS_1 = new Vector2(666, 430);
        readonly static Vector2 AVATAR_POS_2 = new Vector2(932, 426);
        readonly static Vector2 SCORE_POS_1 = new Vector2(492, 480);
        readonly static Vector2 SCORE_POS_2 = new Vector2(1104, 480);

        /// <summary>
        /// Vertical gap from the second avatar's centre to its name. The first player's name uses a
        /// literal 128 instead.
        /// </summary>
        private const int NAME_SPACING = 132;

        private void DrawPlayerInfo()
        {
            // The target texture name comes from ScoreHelper based on ScoreToPlayTo and is centred
            // between the two avatars.
            batch.DrawAssetCentered(AssetHelper.GetTexture(ScoreHelper.PlayToTexString(GameModel.ScoreToPlayTo)), new Vector2(800, 476), Color.White);

            Texture2D avatarsTexture = AssetHelper.GetTexture("avatars/bigavatars");
            // The avatar sheet is a horizontal strip of six equal frames, and AvatarIndex1 picks
            // the column. For a 1200-pixel-wide sheet with index 2, the source is x 400, width
            // 200. The origin is the frame's centre, and the frame is scaled to 0.75.
            batch.Draw(avatarsTexture, AVATAR_POS_1, new Rectangle(AppSettingsManager.AppSettings.AvatarIndex1 * (avatarsTexture.Width / 6), 0, avatarsTexture.Width / 6, avatarsTexture.Height), Color.White, 0, new Vector2(avatarsTexture.Width / 6, avatarsTexture.Height) / 2, 0.75f, SpriteEffects.None, 1f);
            // A name that was never set is skipped rather than drawn.
            if (AppSettingsManager.AppSettings.PlayerName1 != null) {
                batch.DrawFittedString(AppSettingsManager.AppSettings.PlayerName1, AVATAR_POS_1 + new Vector2(0, 128), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 30);
            }

            // With one human player, the right side shows the whole robot texture (a null source
            // rectangle) and the localized "Computer" label instead of a second avatar and name.
            if (AppSettingsManager.AppSettings.PlayerCount == 1) {
                avatarsTexture = AssetHelper.GetTexture("avatars/bigrobot");
                batch.Draw(avatarsTexture, AVATAR_POS_2, null, Color.White, 0, new Vector2(avatarsTexture.Width, avatarsTexture.Height) / 2, 0.75f, SpriteEffects.None, 1f);
                batch.DrawFittedString(game.GetResourceString("Computer"), AVATAR_POS_2 + new Vector2(0, NAME_SPACING), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 30);
            } else {
                batch.Draw(avatarsTexture, AVATAR_POS_2, new Rectangle(AppSettingsManager.AppSettings.AvatarIndex2 * (avatarsTexture.Width / 6), 0, avatarsTexture.Width / 6, avatarsTexture.Height), Color.White, 0, new Vector2(avatarsTexture.Width / 6, avatarsTexture.Height) / 2, 0.75f, SpriteEffects.None, 1f);
                if (AppSettingsManager.AppSettings.PlayerName2 != null) {
                    batch.DrawFittedString(AppSettingsManager.AppSettings.PlayerName2, AVATAR_POS_2 + new Vector2(0, NAME_SPACING), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 30);
                }
            }

            // Scores are read fresh from GameModel.GameScore each frame, so the card reflects the
            // latest result.
            batch.DrawFittedString(GameModel.GameScore.FirstPlayerScore.ToString(), SCORE_POS_1, FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
            batch.DrawFittedString(GameModel.GameScore.SecondPlayerScore.ToString(), SCORE_POS_2, FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
        }

        public override void Draw(GameTime gameTime)
        {
            base.Draw(gameTime);

            // The background goes first so that the labels, avatars and buttons drawn afterwards
            // appear over it.
            batch.DrawAssetCentered(AssetHelper.GetTexture("gamemodel/scoredialog"), new Vector2(800, 480), Color.White);

            batch.DrawWrappedString(game.GetResourceString("ScoreCard"), new Rectangle(419, 230, 755, 94), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false, new BMFont[] { AssetHelper.GetBMFont("fonts/calibric") });

            batch.DrawWrappedString(game.GetResourceString("PlayTo"), new Rectangle(754, 354, 91, 80), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, true, new BMFont[] { AssetHelper.GetBMFont("fonts/calibric") });

            // Both "Score" captions are drawn in one call with a shared font, one above each score
            // column.
            batch.DrawWrappedString(AssetHelper.GetBMFont("fonts/calibric"), new WrappedTextCall[] {
                new WrappedTextCall(game.GetResourceString("Score"), new Rectangle(430, 385, 130, 50), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
                new WrappedTextCall(game.GetResourceString("Score"), new Rectangle(1039, 385, 130, 50), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false)
            });

            DrawPlayerInfo();

            // Buttons are drawn last so they sit on top of everything else.
            DrawAllButtons();
        }
    }
}
