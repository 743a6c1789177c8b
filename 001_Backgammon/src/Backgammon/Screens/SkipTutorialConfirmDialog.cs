/*
 * Asks the player to confirm leaving the tutorial, with No and Yes buttons. No closes the dialog
 * and clears the model's TutorialPaused flag so the tutorial goes on. Yes marks the tutorial
 * passed, ends the current game in the shared game model, closes the dialog and starts the
 * transition to the main menu. The back key takes the No path.
 */
using System;

using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

using Salad;

using Backgammon.GameModel;

namespace Backgammon.Screens
{
   public class SkipTutorialConfirmDialog : SaladGameComponent
   {
		#region Window buttons
		// button list
		private const int NO_BUTTON = 0; 
		/// <summary>
		/// Indexes follow the order of the button array in Initialize: No at x 650 on the left, Yes
		/// at x 950 on the right.
		/// </summary>
		private const int YES_BUTTON = 1;
		#endregion
		
		#region Private members
		// game model
		private GameModelUI GameModel { get { return (GameModelUI)game["gameModel"]; } }
		#endregion
		
		#region Draw setup
		// Draw mode for the game screen
		private DrawMode landscapeDraw = new DrawMode(1600, 960);
		#endregion
		
		
		public SkipTutorialConfirmDialog(SaladGame game):base(game)
      {
      }
		
		public override void Initialize()
      {
         base.Initialize();
         
         // initialize game buttons
			var gameButtons = new GameButton[]
			{
				new GameButton(new Vector2(650, 660), "largebutton",  null, game.GetResourceString("No"), "fonts/calibria", null, false, "sounds/button"),
				new GameButton(new Vector2(950, 660), "largebutton",  null, game.GetResourceString("Yes"), "fonts/calibria", null, false, "sounds/button")
			};
			
			InitializeDrawMode(landscapeDraw, gameButtons);
		}

		internal override void OnBackButton() 
		{
			// Back is treated as No, so the tutorial resumes rather than ending.
			ButtonSelected(NO_BUTTON);
		}
		
		
		protected override void OnVisibleChanged(object sender, EventArgs args)
		{
			base.OnVisibleChanged(sender, args);
		}
		
		protected override void OnEnabledChanged(object sender, EventArgs args)
		{
			base.OnEnabledChanged(sender, args);
		}
		
		
		public override void Update(GameTime gameTime)
		{
			base.Update(gameTime);
		}
		
		protected override GameButtonState GetButtonState(int button)
		{
			// Both buttons report the same clickable state whatever the index.
			return GameButtonState.ClickableNormal;
		}
		
		public override void ButtonSelected(int button)
		{
			// Back to continue game
			if (button == NO_BUTTON)
			{
				// The pause flag is cleared only after this dialog has been removed.
				ChildPopOut();
				GameModel.TutorialPaused = false;
			}
			// Quit tutorial
			else if (button == YES_BUTTON)
			{

				// Skipping counts as passing: the same flag is set as when the tutorial is
				// finished.
				AppSettingsManager.AppSettings.TutorialPassed = true;

				GameModel.GameInProgress = false;
				GameModel.GameOver = true;
				GameModel.TutorialMode = false;
				ChildPopOut();
				game.StartTransition("mainMenu");
			}
		}

      public override void Draw(GameTime gameTime)
	   {
         // draw previous components
         base.Draw(gameTime);
			
         batch.DrawAssetCentered(AssetHelper.GetTexture("dialog"), new Vector2(800, 480), Color.White); 
         
         // A single message, vertically centered in a 674 by 380 box, takes the place of the title
         // and body text used by the other dialogs.
         batch.DrawWrappedString(game.GetResourceString("QuitTutorial"), new Rectangle(460, 220, 674, 380), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, true, AssetHelper.GetBMFont("fonts/calibric"));
         
         DrawAllButtons();
      }
   }
}
