/*
 * Shown at the end of a round or a whole game, it reads the shared game model from the game's
 * "gameModel" entry and each player's name and avatar from the app settings. It draws both
 * players' round score, doubles, dice total and overall score side by side. The model's GameOver
 * flag decides the title and which of two buttons on the same spot is live. Play again goes to
 * game setup, and continue starts a new round on the same model. Main menu and the back key both
 * go to the main menu. Every exit pops the dialog before moving on.
 */
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Content;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework.Input.Touch;
using Android.Content;
using Newtonsoft.Json;
using Salad;
using System;
using Backgammon.GameModel;

namespace Backgammon.Screens
{
	public class GameOverDialog : SaladGameComponent
	{
		// buttons
		private const int PLAY_AGAIN_BUTTON = 0;
		/// <summary>
		/// Ids are positions in the button array built in Initialize. Play again and continue share
		/// the spot (1150, 895), which works because GetButtonState never shows both at once.
		/// </summary>
		private const int MAIN_MENU_BUTTON = 1;
		private const int CONTINUE_BUTTON = 2;
		
		private const int NAME_SPACING = 130;
		
		/// <summary>
		/// All positions in this file are in this 1600x960 layout, whose centre (800, 480) is where
		/// the dialog art is placed.
		/// </summary>
		private DrawMode landscapeDraw = new DrawMode (1600, 960);
		
		public GameOverDialog (SaladGame game)
			: base (game)
		{
		}
		
		public override void Initialize ()
		{
			base.Initialize ();
			InitializeDrawMode (landscapeDraw, new GameButton[] {
				new GameButton (new Vector2(1150, 895), "gamesetup/startbutton", null, game.GetResourceString ("PlayAgain"), "fonts/calibria", null, false, "sounds/button", 1f, 1), // play again
				new GameButton (new Vector2(450, 895), "gamesetup/startbutton", null, game.GetResourceString ("MainMenu"), "fonts/calibria", null, false, "sounds/button", 1f, 1), // main menu
				new GameButton (new Vector2(1150, 895), "gamesetup/startbutton", null, game.GetResourceString ("Continue"), "fonts/calibria", null, false, "sounds/button", 1f, 1), // continue button
			});
			
			RegisterDemandAssets (new string[] { "gameover/dialog", "gamesetup/startbutton"});
		}
		
		protected override void OnVisibleChanged (object sender, EventArgs args)
		{
			base.OnVisibleChanged (sender, args);
		}
		
		protected override void OnEnabledChanged (object sender, EventArgs args)
		{
			base.OnEnabledChanged (sender, args);		
		}
		
		internal override void OnBackButton ()
		{
			// Back behaves like main menu, so it leaves the game rather than continuing it.
			ButtonSelected (MAIN_MENU_BUTTON);
		}

        /// <summary>
        /// Looked up and cast on every access, so it reflects whatever model is stored under
        /// "gameModel" at the time of the call.
        /// </summary>
        public GameModelUI GameModel
        {
            get
            {
                return (GameModelUI)game["gameModel"];
            }
        }

		#region IDialog implementation
		
		protected override GameButtonState GetButtonState (int button)
		{
			// GameOver picks which of the two overlapping buttons is live. While the game is still
			// running only continue shows, and once it is over only play again shows. Main menu
			// falls through and is always clickable.
			if (button == CONTINUE_BUTTON) {
				if (GameModel.GameOver) {
					return GameButtonState.NonClickableInvisible;
				}
				return GameButtonState.ClickableNormal;
			}
			if (button == PLAY_AGAIN_BUTTON) {
				if (!GameModel.GameOver) {
					return GameButtonState.NonClickableInvisible;
				}
				return GameButtonState.ClickableNormal;
			}
			return GameButtonState.ClickableNormal;
		}

		public override void ButtonSelected (int button)
		{
			
			// Each branch pops the dialog first and only then starts the transition or the new
			// round.
			if (button == PLAY_AGAIN_BUTTON) {
				ChildPopOut ();
				
				game.StartTransition ("gameSetup");
			} else if (button == MAIN_MENU_BUTTON) {
				ChildPopOut ();
				
				game.StartTransition ("mainMenu");
			} else if(button == CONTINUE_BUTTON) {
				ChildPopOut ();
                // Continue keeps the same model, and with it the overall scores, and asks it for
                // the next round.
                GameModel.NewRound();
			}
		}
		
		#endregion
		
		public override void Update (GameTime gameTime)
		{
			base.Update (gameTime);
		}
		
		/// <summary>
		/// Centres of the left and right player columns. The numbers drawn in Draw use the same x
		/// values, 426 and 1172.
		/// </summary>
		private static readonly Vector2 AVATAR_POS_1 = new Vector2 (426, 226);
		private static readonly Vector2 AVATAR_POS_2 = new Vector2 (1172, 222);
		
		private void DrawPlayerInfo ()
		{			
			// draw player 1
			Texture2D tex = AssetHelper.GetTexture ("avatars/bigavatars");
			// The avatar sheet holds six frames side by side, and the source rectangle picks frame
			// AvatarIndex1. For example, a 600-pixel-wide sheet with index 2 gives a source x of
			// 200 and a width of 100. The origin is the frame's centre, and the frame is scaled to
			// 0.75.
			batch.Draw (tex, AVATAR_POS_1, new Rectangle (AppSettingsManager.AppSettings.AvatarIndex1 * (tex.Width / 6), 0, tex.Width / 6, tex.Height), Color.White, 0f, new Vector2 (tex.Width / 6, tex.Height) / 2, 0.75f, SpriteEffects.None, 1f);
			
			// A missing name is simply skipped, while the avatar is still drawn.
			if (AppSettingsManager.AppSettings.PlayerName1 != null) {
				batch.DrawFittedString (AppSettingsManager.AppSettings.PlayerName1, AVATAR_POS_1 + new Vector2 (0, 126), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 30);
				
			}
			
			// draw player 2
			if (AppSettingsManager.AppSettings.PlayerCount == 1) {
				// With one player, the right column shows the robot picture, drawn whole, and the
				// localized Computer label in place of a second avatar and name.
				tex = AssetHelper.GetTexture ("avatars/bigrobot");
				batch.Draw (tex, AVATAR_POS_2, null, Color.White, 0f, new Vector2 (tex.Width, tex.Height) / 2, 0.75f, SpriteEffects.None, 1f);
				batch.DrawFittedString (game.GetResourceString ("Computer"), AVATAR_POS_2 + new Vector2 (0, 130), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 30);
			} else {
				// tex still holds the avatar sheet here, because it is reassigned only in the
				// one-player branch. Frame AvatarIndex2 is therefore cut the same way as player
				// one's.
				batch.Draw (tex, AVATAR_POS_2, new Rectangle (AppSettingsManager.AppSettings.AvatarIndex2 * (tex.Width / 6), 0, tex.Width / 6, tex.Height), Color.White, 0f, new Vector2 (tex.Width / 6, tex.Height) / 2, 0.75f, SpriteEffects.None, 1f);
				if (AppSettingsManager.AppSettings.PlayerName2 != null)
					batch.DrawFittedString (AppSettingsManager.AppSettings.PlayerName2, AVATAR_POS_2 + new Vector2 (0, 130), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 30);
			}
		}
		
		public override void Draw (GameTime gameTime)
		{
			base.Draw (gameTime);
			
			batch.SaveContext ();
			// Everything up to RestoreContext is shifted up 50 pixels. The buttons are drawn after
			// the restore, so they keep their unshifted positions.
			batch.TranslateContext (new Vector2 (0, -50));
			batch.DrawAssetCentered (AssetHelper.GetTexture ("gameover/dialog"), new Vector2 (800, 480), Color.White);
			// The title uses the same GameOver flag that chooses between play again and continue.
			batch.DrawWrappedString(game.GetResourceString(this.GameModel.GameOver ? "GameOver" : "RoundOver"), new Rectangle(516, 81, 564, 110), FontMode.Center, VerticalAlign.Center,  BackgammonGame.TitleColor, false, AssetHelper.GetBMFont("fonts/calibrib"));
			batch.DrawWrappedString(game.GetResourceString("PlayTo"), new Rectangle(697, 215, 206, 58), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false, AssetHelper.GetBMFont("fonts/calibric"));
			
			// Labels
			batch.DrawWrappedString(AssetHelper.GetBMFont("fonts/calibric"), new WrappedTextCall(game.GetResourceString("RoundScore"), new Rectangle(570, 385, 464, 100), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false), new WrappedTextCall(game.GetResourceString("RoundDoubles"), new Rectangle(570, 504, 464, 100), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false), new WrappedTextCall(game.GetResourceString("RoundDiceTotal"), new Rectangle(570, 623, 464, 100), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false), new WrappedTextCall(game.GetResourceString("OverallScore"), new Rectangle(570, 753, 464, 100), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false));
			
			// Play to texture
			batch.DrawAssetCentered (AssetHelper.GetTexture (ScoreHelper.PlayToTexString (GameModel.ScoreToPlayTo)), new Vector2 (800, 315), Color.White);
			
			// Avatars and names are drawn inside the shifted context, like the rest of the panel.
			DrawPlayerInfo();
			
			// Round Scores
			batch.DrawFittedString (GameModel.GameScore.FirstPlayerCurrentRoundScore.ToString (), new Vector2 (426, 440), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
			// Values come in pairs, with the first player at x 426 and the second at x 1172. Each
			// value sits roughly 55 pixels below the top of its label box: labels start at 385,
			// 504, 623 and 753, values at 440, 560, 680 and 810.
			batch.DrawFittedString (GameModel.GameScore.SecondPlayerCurrentRoundScore.ToString (), new Vector2 (1172, 440), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
			
			// Round Doubles
			batch.DrawFittedString (GameModel.GameScore.CurrentRoundStats.FirstPlayerDouble.ToString (), new Vector2 (426, 560), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
			batch.DrawFittedString (GameModel.GameScore.CurrentRoundStats.SecondPlayerDouble.ToString (), new Vector2 (1172, 560), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
			
			// Round Total Dice
			batch.DrawFittedString (GameModel.GameScore.CurrentRoundStats.FirstPlayerTotalDice.ToString (), new Vector2 (426, 680), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
			batch.DrawFittedString (GameModel.GameScore.CurrentRoundStats.SecondPlayerTotalDice.ToString (), new Vector2 (1172, 680), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
			
			// Game Scores
			batch.DrawFittedString (GameModel.GameScore.FirstPlayerScore.ToString (), new Vector2 (426, 810), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
			batch.DrawFittedString (GameModel.GameScore.SecondPlayerScore.ToString (), new Vector2 (1172, 810), FontMode.Center, 150, SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
			// Pairs with the SaveContext above, so anything drawn after this line ignores the
			// 50-pixel shift.
			batch.RestoreContext ();
			
			// Buttons come last so they sit over the dialog art.
			DrawAllButtons ();
		}
	}
}
