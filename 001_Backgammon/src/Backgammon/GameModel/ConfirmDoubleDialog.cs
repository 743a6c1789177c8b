/*
 * Shows a yes/no prompt asking the player to confirm a double, laid out on a 1600x960 landscape
 * canvas. Initialize registers the two buttons and the dialog texture, and Draw renders the
 * centred panel, the prompt text and the buttons. ButtonSelected passes the answer to the shared
 * game model and closes the dialog.
 */
using System;
using Microsoft.Xna.Framework;
using Salad;

namespace Backgammon.GameModel
{
    public class ConfirmDoubleDialog : SaladGameComponent
    {

        /// <summary>
        /// These index into the button array built in Initialize, so Yes must stay first and No
        /// second.
        /// </summary>
        const int YES_BUTTON = 0;
        const int NO_BUTTON = 1;
        const int NAME_SPACING = 130;

        public GameModelUI GameModel
        {
            // Looked up by key on every access, and the cast throws InvalidCastException if the
            // entry is not a GameModelUI.
            get { return (GameModelUI)(game["gameModel"]); }
        }

        private DrawMode landscapeDraw = new DrawMode(1600, 960);
        public ConfirmDoubleDialog(SaladGame game) : base(game)
        {
        }

        public override void Initialize()
        {
            base.Initialize();
            // Both buttons sit 150 units either side of x 800, the horizontal centre of the
            // 1600-wide canvas.
            InitializeDrawMode(landscapeDraw, new GameButton[]
            {
                new GameButton(new Vector2(650, 610),
                    "largebutton",
                    null,
                    game.GetResourceString("Yes")),
                new GameButton(new Vector2(950, 610),
                    "largebutton",
                    null,
                    game.GetResourceString("No")),
            });
            RegisterDemandAssets("gamemodel/confirmdoubledialog");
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
            // The back button counts as declining the double.
            ButtonSelected(NO_BUTTON);
        }

        protected override Salad.GameButtonState GetButtonState(int button)
        {
            // Returns the same state for every index, so both buttons are always clickable.
            return Salad.GameButtonState.ClickableNormal;
        }

        public override void ButtonSelected(int button)
        {
            if (button == YES_BUTTON)
            {
                // Yes closes the dialog before calling DoNext, while No calls DoNext first. The
                // two DoNext calls differ only in their third argument.
                ChildPopOut();
                GameModel.DoNext(null, false, true, false);
                // The take-or-drop dialog opens only when aiPlayerIndex differs from 3 minus
                // CurrentPlayer. For example, with CurrentPlayer 1 it opens unless aiPlayerIndex
                // is 2.
                if (GameModel.aiPlayerIndex != (3 - GameModel.gameState.CurrentPlayer))
                {
                    GameModel.takeOrDropDialog.ChildPopInNoFade();
                }
            }
            else if (button == NO_BUTTON)
            {
                GameModel.DoNext(null, false, false, false);
                ChildPopOut();
            }
        }

        public override void Update(GameTime gameTime)
        {
            base.Update(gameTime);
        }

        public override void Draw(GameTime gameTime)
        {
            base.Draw(gameTime);
            // The point 800,480 is the centre of the 1600x960 canvas.
            batch.DrawAssetCentered(AssetHelper.GetTexture("gamemodel/confirmdoubledialog"), new Vector2(800, 480), Color.White);

            // The text box spans x 494 to 1098 and y 283 to 537, which keeps it above the buttons
            // at y 610.
            batch.DrawWrappedString(game.GetResourceString("ConfirmDouble"), new Rectangle(494, 283, 604, 254), FontMode.Center,
                VerticalAlign.Center, BackgammonGame.TextColor, true, new[] { AssetHelper.GetBMFont("fonts/calibric") });

            DrawAllButtons();
        }
        
    }
}
