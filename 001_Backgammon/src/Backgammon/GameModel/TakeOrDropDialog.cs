/*
 * Modal pop-up that asks the player to take or drop an offered double. It shows both scores, the
 * match target and two doubling-cube faces. Everything is positioned relative to the game model's
 * board centre, converted into this component's scale, so the dialog follows the board. Buttons
 * are re-placed on resize and on every update. Either choice pops the dialog and then resumes the
 * game model through DoNext, with the last argument telling it whether the double was taken.
 */
using Backgammon.GameModel.Players;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using Salad;
using System;

namespace Backgammon.GameModel
{
    public class TakeOrDropDialog : SaladGameComponent
    {
        public GameModelUI GameModel
        {
            get {
                return (GameModelUI)game ["gameModel"];
            }
        }

        /// <summary>
        /// Button indices follow their order in the array given to InitializeDrawMode.
        /// </summary>
        private const int TAKE_BUTTON = 0;
        private const int DROP_BUTTON = 1;

        public TakeOrDropDialog(SaladGame game) : base(game)
        {
        }

        DrawMode landscapeDraw = new DrawMode(1600, 960);

        public override void Initialize()
        {
            base.Initialize();
            InitializeDrawMode(landscapeDraw, new GameButton[] {
                new GameButton(new Vector2(580, 694), "gamesetup/startbutton", null, game.GetResourceString("Take"), "fonts/calibria", null, false, "sounds/button"),
                new GameButton(new Vector2(1020, 694), "gamesetup/startbutton", null, game.GetResourceString("Drop"), "fonts/calibria", null, false, "sounds/button")
            });
            RegisterDemandAssets(new string[] { "gamemodel/takeordropdialog", "gamesetup/startbutton" });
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
        /// Each button's design-space centre is made relative to the design centre (800, 480) and
        /// moved onto the board location. For example, Take at (580, 694) becomes (-220, 214) plus
        /// the board transform.
        /// </summary>
        public override void OnResize()
        {
            base.OnResize();

            foreach (GameButton button in DrawMode.Buttons) {
                button.Center = button.OrigCenter - new Vector2(1600, 960) / 2 + GetBoardLocationTransform();
            }
        }

        /// <summary>
        /// Back is ignored, so the pop-up can only close through Take or Drop.
        /// </summary>
        internal override void OnBackButton()
        {
        }

        protected override GameButtonState GetButtonState(int button)
        {
            return GameButtonState.ClickableNormal;
        }

        public override void ButtonSelected(int button)
        {
            // The dialog is popped before DoNext runs. The two branches differ only in the last
            // argument: true for take, false for drop.
            if (button == TAKE_BUTTON) {
                ChildPopOut();
                GameModel.DoNext(null, false, false, true);
            } else if (button == DROP_BUTTON) {
                ChildPopOut();
                GameModel.DoNext(null, false, false, false);
            }
        }

        public override void Update(GameTime gameTime)
        {
            base.Update(gameTime);

            // DrawMode can be null before InitializeDrawMode has run. Re-placing the buttons every
            // frame keeps them aligned if the board centre or scales change between resizes.
            if (DrawMode != null) {
                foreach (GameButton button in DrawMode.Buttons) {
                    button.Center = button.OrigCenter - new Vector2(1600, 960) / 2 + GetBoardLocationTransform();
                }
            }
        }

        readonly static Vector2 AVATAR_POS_1 = new Vector2(666, 461);
        readonly static Vector2 AVATAR_POS_2 = new Vector2(932, 457);
        /// <summary>
        /// Anchors of the two doubling-cube faces, 664 pixels apart, one beside each button.
        /// </summary>
        readonly static Vector2 TAKE_POS = new Vector2(420, 500);
        readonly static Vector2 DROP_POS = new Vector2(420 + 664, 500);

        private const int NAME_SPACING = 132;

        /// <summary>
        /// Converts the board centre, shifted 52 pixels left, from the game model's draw scale into
        /// this dialog's scale. For example, a centre of (852, 480) with a model scale of 0.5 and
        /// an own scale of 1 gives (400, 240). If either draw mode is missing, the unscaled point
        /// is returned.
        /// </summary>
        private Vector2 GetBoardLocationTransform()
        {
            var trans = GameModel.BoardCenter - new Vector2(52, 0);

            if (DrawMode == null || GameModel.DrawMode == null) {
                return trans;
            }

            return new Vector2(trans.X * GameModel.DrawMode.Scale.X / DrawMode.Scale.X, trans.Y * GameModel.DrawMode.Scale.Y / DrawMode.Scale.Y);
        }

        private void DrawLabels()
        {
            batch.SaveContext();
            // The translation moves the design centre (800, 480) onto the board location, so the
            // fixed design coordinates below can stay unchanged. RestoreContext at the end stops
            // the translation from reaching the background or the buttons.
            batch.TranslateContext(GetBoardLocationTransform() - new Vector2(800, 480));

            batch.DrawWrappedString(game.GetResourceString("ConfirmTake"), new Rectangle(364, 189, 865, 165), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, true, new BMFont[] { AssetHelper.GetBMFont("fonts/calibric") });

            batch.DrawWrappedString(AssetHelper.GetBMFont("fonts/calibric"), new WrappedTextCall[] {
                new WrappedTextCall(game.GetResourceString("TakeValue"), new Rectangle(380, 390, 174, 115), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, true),
                new WrappedTextCall(game.GetResourceString("DropValue"), new Rectangle(1045, 390, 175, 115), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, true)
            });

            batch.DrawWrappedString(game.GetResourceString("PlayTo"), new Rectangle(755, 385, 90, 80), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, true, new BMFont[] { AssetHelper.GetBMFont("fonts/calibric") });
            batch.RestoreContext();
        }

        private void DrawPlayerInfo()
        {
            batch.SaveContext();
            batch.TranslateContext(GetBoardLocationTransform() - new Vector2(800, 480));

            batch.DrawAssetCentered(AssetHelper.GetTexture(ScoreHelper.PlayToTexString(GameModel.ScoreToPlayTo)), new Vector2(800, 509), Color.White);

            Texture2D avatarsTexture = AssetHelper.GetTexture("avatars/bigavatars");
            batch.Draw(avatarsTexture, AVATAR_POS_1, new Rectangle(AppSettingsManager.AppSettings.AvatarIndex1 * (avatarsTexture.Width / 6), 0, avatarsTexture.Width / 6, avatarsTexture.Height), Color.White, 0, new Vector2(avatarsTexture.Width / 6, avatarsTexture.Height) / 2, 0.75f, SpriteEffects.None, 1f);
            batch.DrawFittedString(GameModel.GameScore.FirstPlayerScore.ToString(), AVATAR_POS_1 + new Vector2(0, 128), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);

            if (AppSettingsManager.AppSettings.PlayerCount == 1) {
                avatarsTexture = AssetHelper.GetTexture("avatars/bigrobot");
                batch.Draw(avatarsTexture, AVATAR_POS_2, null, Color.White, 0, new Vector2(avatarsTexture.Width, avatarsTexture.Height) / 2, 0.75f, SpriteEffects.None, 1f);
            } else {
                batch.Draw(avatarsTexture, AVATAR_POS_2, new Rectangle(AppSettingsManager.AppSettings.AvatarIndex2 * (avatarsTexture.Width / 6), 0, avatarsTexture.Width / 6, avatarsTexture.Height), Color.White, 0, new Vector2(avatarsTexture.Width / 6, avatarsTexture.Height) / 2, 0.75f, SpriteEffects.None, 1f);
            }

            // The second score is placed NAME_SPACING below its avatar, while the first uses a
            // literal 128.
            batch.DrawFittedString(GameModel.GameScore.SecondPlayerScore.ToString(), AVATAR_POS_2 + new Vector2(0, NAME_SPACING), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);

            Texture2D doublingCube = AssetHelper.GetTexture("gamemodel/doublingcube");

            // The cube sheet holds five equal frames, indexed by the base-2 logarithm of a cube
            // value. The take side shows the doubled value and the drop side the current one. With
            // DoubleCube at 2, take uses log2(4) = frame 2 and drop uses frame 1.
            int exp = (int)Math.Log(2 * GameModel.gameState.DoubleCube, 2);
            batch.Draw(doublingCube, TAKE_POS, new Rectangle(exp * (doublingCube.Width / 5), 0, doublingCube.Width / 5, doublingCube.Height), Color.White);

            exp = (int)Math.Log(GameModel.gameState.DoubleCube, 2);
            batch.Draw(doublingCube, DROP_POS, new Rectangle(exp * (doublingCube.Width / 5), 0, doublingCube.Width / 5, doublingCube.Height), Color.White);
            batch.RestoreContext();
        }

        public override void Draw(GameTime gameTime)
        {
            base.Draw(gameTime);

            // The background is centred on the board location directly. The labels and player info
            // apply the same offset through a translated context.
            batch.DrawAssetCentered(AssetHelper.GetTexture("gamemodel/takeordropdialog"), GetBoardLocationTransform(), Color.White);
            DrawLabels();
            DrawPlayerInfo();
            DrawAllButtons();
        }
    }
}
