/*
 * Asks the player to confirm wiping the saved statistics, using an 800x480 layout with a No and a
 * Yes button. The button ids are their positions in the array given to InitializeDrawMode.
 * Choosing Yes zeroes every statistics counter in the app settings and saves them before the
 * dialog pops itself off. Choosing No, or pressing back, only pops it.
 */
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using System;
using Salad;

namespace Backgammon.Screens
{
    public class ClearStatsConfirmDialog : SaladGameComponent
    {

        #region IDialog implementation

        public ClearStatsConfirmDialog(SaladGame game)
            : base(game)
        {
        }

        #endregion

        // buttons
        private const int NO_BUTTON = 0;
        /// <summary>
        /// Ids index the button array built in Initialize, so No must stay first and Yes second.
        /// </summary>
        private const int YES_BUTTON = 1;
        private DrawMode landscapeDraw = new DrawMode(800, 480);

        public override void Initialize()
        {
            base.Initialize();

            // no, cancel button
            // yes, clear button

            InitializeDrawMode(landscapeDraw, new GameButton[]  {
                    new GameButton(new Vector2(300,335), "button", null, game.GetResourceString("No"), "fonts/calibria"),
                    new GameButton(new Vector2(500,335), "button", null, game.GetResourceString("Yes"), "fonts/calibria"),
                }
            );
        }
		
		internal override void OnBackButton ()
		{
			// Back is No: it cancels without clearing anything.
			ButtonSelected (NO_BUTTON);
		}

		protected override void OnVisibleChanged (object sender, EventArgs args)
		{
			base.OnVisibleChanged (sender, args);
		}

		protected override void OnEnabledChanged (object sender, EventArgs args)
		{
			base.OnEnabledChanged (sender, args);		
		}

		public override void Update (GameTime gameTime)
		{
			base.Update (gameTime);
		}

		#region IDialog implementation

		/// <summary>
		/// Neither button ever greys out or hides, so both choices are always available.
		/// </summary>
		protected override GameButtonState GetButtonState (int button)
		{
			return GameButtonState.ClickableNormal;
		}

		public override void ButtonSelected (int button)
		{
			if (button == NO_BUTTON)
			{
				ChildPopOut ();
			}
			else if (button == YES_BUTTON)
			{
                // All seven counters are zeroed in memory first and then persisted by the single
                // SaveSettings call, so the reset only lasts once that call has run.
                AppSettingsManager.AppSettings.GamesPlayed = 0;
                AppSettingsManager.AppSettings.RoundsPlayed = 0;
                AppSettingsManager.AppSettings.GamesWins = 0;
                AppSettingsManager.AppSettings.RoundsWins = 0;
                AppSettingsManager.AppSettings.Gammons = 0;
                AppSettingsManager.AppSettings.Backgammons = 0;
                AppSettingsManager.AppSettings.Doubles = 0;
                AppSettingsManager.SaveSettings();

                ChildPopOut();
			}
		}

		public override void Draw (GameTime gameTime)
		{
			base.Draw (gameTime);

			// (400, 240) is the centre of the 800x480 layout, and the message wraps inside a
			// 361x190 box whose top-left corner is (217, 99).
			batch.DrawAssetCentered (AssetHelper.GetTexture ("smalldialog"), new Vector2 (400, 240), Color.White);			
			batch.DrawWrappedString (game.GetResourceString("ClearStatsConfirm"), new Rectangle (217, 99, 361, 190), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, true, AssetHelper.GetBMFont ("fonts/calibric"));			
			
			// Buttons are drawn last so they sit over the dialog art and text.
			DrawAllButtons ();
		}

		#endregion
    }
}
