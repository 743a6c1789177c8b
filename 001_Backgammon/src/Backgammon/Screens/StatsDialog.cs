/*
 * Shows the stored play statistics from the app settings: rounds won and played, games won and
 * played, win rates for rounds and games, and counts of doubles, gammons and backgammons. The Okay
 * button closes the dialog. Clear Stats opens a confirmation dialog that is created and registered
 * as a child in Initialize. Nothing is cached: Draw reads every value from
 * AppSettingsManager.AppSettings on each frame, so changes made through the confirmation dialog or
 * elsewhere appear on the next draw. Win rates are computed during drawing with integer division.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Audio;
using Microsoft.Xna.Framework.Content;
using Microsoft.Xna.Framework.GamerServices;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework.Input;

using Salad;


namespace Backgammon.Screens
{
   public class StatsDialog : SaladGameComponent
   {
		
		#region Window buttons
		// button list
		private const int OK_BUTTON = 0; 
		/// <summary>
		/// Button indexes match the list order in Initialize: Okay at x 519 and Clear Stats at x
		/// 1081.
		/// </summary>
		private const int CLEAR_BUTTON = 1;
		#endregion
		
		#region Draw setup
		// Draw mode for the game screen
		private DrawMode mainDraw = new DrawMode(1600, 960);
		#endregion
		
		#region Child dialogs
		// Child dialog
		public ClearStatsConfirmDialog confirmDialog;
		#endregion
		
		public StatsDialog(SaladGame game):base(game)
      {
      }
		
		public override void Initialize()
      {
         base.Initialize();
         
         // initialize game buttons
			var gameButtons = new List<GameButton>
			{
				new GameButton(new Vector2(519, 740), "gamesetup/startbutton",  null, game.GetResourceString("Okay"), "fonts/calibria", null, false, "sounds/button"),
				new GameButton(new Vector2(1081, 740), "gamesetup/startbutton",  null, game.GetResourceString("ClearStats"), "fonts/calibria", null, false, "sounds/button")
			};
			
			
			// The confirmation dialog is built and registered as a child here, before any button
			// can be pressed; ButtonSelected relies on confirmDialog being non-null.
			confirmDialog = new ClearStatsConfirmDialog(game);
			RegisterChild(confirmDialog);
			
			InitializeDrawMode(mainDraw, gameButtons.ToArray());
			
			// Names the dialog background and the button texture, the two textures this screen
			// draws with.
			RegisterDemandAssets("stats/dialog", "gamesetup/startbutton");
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
			// Back closes the dialog like Okay; it never opens the clear confirmation.
			ButtonSelected(OK_BUTTON);
		}
		
		protected override GameButtonState GetButtonState(int button)
      {
			return GameButtonState.ClickableNormal;
		}
		
		public override void ButtonSelected(int button)
		{
			// close the dialog
			if (button == OK_BUTTON)
			{
				ChildPopOut();
			}
			// clear stats button
			else if (button == CLEAR_BUTTON)
			{
				// Only the child dialog is popped in; this dialog does not change any statistic
				// itself.
				confirmDialog.ChildPopIn();
			}
		}
		
		public override void Update(GameTime gameTime)
		{
			base.Update(gameTime);
		}

      public override void Draw(GameTime gameTime)
	   {
         // draw previous components
         base.Draw(gameTime);
         
         // The background is drawn first and the buttons next, so the title and all labels and
         // values are painted over them.
         batch.DrawAssetCentered(AssetHelper.GetTexture("stats/dialog"), new Vector2(800, 480), Color.White); 
         DrawAllButtons();
         batch.DrawWrappedString(game.GetResourceString("Statistics"), new Rectangle(490, 90, 620, 130), FontMode.Center, VerticalAlign.Center, BackgammonGame.TitleColor, false, AssetHelper.GetBMFont("fonts/calibrib"));
         
         // Three column headings: rounds on the left (x 290), games in the middle (x 643) and
         // other counts on the right (x 998).
         batch.DrawWrappedString(AssetHelper.GetBMFont("fonts/calibric"), new WrappedTextCall(game.GetResourceString("Rounds"), new Rectangle(290, 270, 310, 80), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
         															      new WrappedTextCall(game.GetResourceString("Games"), new Rectangle(643, 270, 310, 80), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
         															      new WrappedTextCall(game.GetResourceString("Other"), new Rectangle(998, 270, 310, 80), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false));
         															      
         	// Won and Played labels appear once under each of the two left columns, and each
         	// WinRate label sits in the lower part of its column. Their x positions line up with
         	// the value boxes drawn last.
         	batch.DrawWrappedString(AssetHelper.GetBMFont("fonts/calibric"), new WrappedTextCall(game.GetResourceString("Won"), new Rectangle(320, 460, 110, 35), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(game.GetResourceString("Won"), new Rectangle(674, 460, 110, 35), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(game.GetResourceString("Played"), new Rectangle(458, 460, 110, 35), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(game.GetResourceString("Played"), new Rectangle(813, 460, 110, 35), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),		    													      
			    													      new WrappedTextCall(game.GetResourceString("WinRate"), new Rectangle(317, 591, 252, 33), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(game.GetResourceString("WinRate"), new Rectangle(673, 592, 252, 33), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false));		    													      																					      
         															      

			// The right-justified labels end at about x 1222, so the counts drawn at x 1235 sit
			// just to their right.
			batch.DrawWrappedString(AssetHelper.GetBMFont("fonts/calibric"), new WrappedTextCall(game.GetResourceString("Doubles"), new Rectangle(994, 368, 228, 70), FontMode.RightJustify, VerticalAlign.Center, BackgammonGame.TextColor, true),
			    													      new WrappedTextCall(game.GetResourceString("Gammons"), new Rectangle(994, 458, 228, 70), FontMode.RightJustify, VerticalAlign.Center, BackgammonGame.TextColor, true),
			    													      new WrappedTextCall(game.GetResourceString("Backgammons"), new Rectangle(995, 544, 228, 70), FontMode.RightJustify, VerticalAlign.Center, BackgammonGame.TextColor, true));		    													      
         
         // A dash is shown instead of a percentage until at least one game has been played. This
         // also keeps the division below from dividing by zero.
         var gameWinRate = "-";
         
         if (AppSettingsManager.AppSettings.GamesPlayed > 0)
			{
				// Multiplying before dividing keeps integer precision: 2 wins of 3 games gives 200
				// / 3 = 66, shown as "66%". The fraction is truncated, not rounded.
				gameWinRate = (AppSettingsManager.AppSettings.GamesWins * 100 / AppSettingsManager.AppSettings.GamesPlayed).ToString() + "%";
			}
         
         // Same rule for rounds: with zero rounds played the dash stays.
         var roundWinRate = "-";
         
         if (AppSettingsManager.AppSettings.RoundsPlayed > 0)
			{
				// For example, 7 wins in 9 rounds gives 700 / 9 = 77, drawn as "77%".
				roundWinRate = (AppSettingsManager.AppSettings.RoundsWins*100/AppSettingsManager.AppSettings.RoundsPlayed).ToString() + "%";
			}
         // Round values sit in the left column and game values in the middle one, so roundWinRate
         // goes in the left box and gameWinRate in the middle box.
         batch.DrawWrappedString(AssetHelper.GetBMFont("fonts/calibric"), new WrappedTextCall(AppSettingsManager.AppSettings.RoundsWins.ToString(), new Rectangle(320, 384, 109, 74), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(AppSettingsManager.AppSettings.RoundsPlayed.ToString(), new Rectangle(458, 383, 109, 74), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(AppSettingsManager.AppSettings.GamesWins.ToString(), new Rectangle(674, 384, 109, 74), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(AppSettingsManager.AppSettings.GamesPlayed.ToString(), new Rectangle(814, 383, 109, 74), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(roundWinRate, new Rectangle(319, 511, 249, 78), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(gameWinRate, new Rectangle(675, 511, 249, 78), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(AppSettingsManager.AppSettings.Doubles.ToString(), new Rectangle(1235, 372, 65, 62), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(AppSettingsManager.AppSettings.Gammons.ToString(), new Rectangle(1235, 459, 65, 62), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false),
			    													      new WrappedTextCall(AppSettingsManager.AppSettings.Backgammons.ToString(), new Rectangle(1235, 548, 65, 62), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, false));		    													      
      }
	}
}
