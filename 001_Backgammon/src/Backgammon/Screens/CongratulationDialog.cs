/*
 * Shows a modal message when the tutorial ends, with a single Okay button. Pressing it records the
 * tutorial as passed, ends the current game in the shared game model, closes the dialog and starts
 * the transition to the main menu. Initialize builds the button, and Draw paints the dialog
 * texture, two localized texts and the button. The back key is routed through the same Okay
 * handling.
 */
using System;

using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

using Salad;

using Backgammon.GameModel;

namespace Backgammon.Screens
{
   public class CongratulationDialog : SaladGameComponent
   {
		#region Window buttons
		// button list
		private const int OK_BUTTON = 0;
		#endregion
		
		#region Private members
		// game model
		private GameModelUI GameModel { get { return (GameModelUI)game["gameModel"]; } }
		#endregion
		
		#region Draw setup
		// Draw mode for the game screen
		private DrawMode landscapeDraw = new DrawMode(1600, 960);
		#endregion
		
		public CongratulationDialog(SaladGame game):base(game)
      {
      }
		
		public override void Initialize()
      {
         base.Initialize();
         
         // initialize game buttons
			var gameButtons = new GameButton[]
			{
				new GameButton(new Vector2(800, 660), "largewidebutton",  null, game.GetResourceString("Okay"), "fonts/calibria", null, false, "sounds/button")
			};
			
			InitializeDrawMode(landscapeDraw, gameButtons);
		}

		/// <summary>
		/// The back key acts exactly like pressing Okay, so it also ends the tutorial.
		/// </summary>
		internal override void OnBackButton() 
		{
			ButtonSelected(OK_BUTTON);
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
			// Every button index gets the same state, so the Okay button is never drawn disabled.
			return GameButtonState.ClickableNormal;
		}
		
		public override void ButtonSelected(int button)
		{
			// Back to main menu
			if (button == OK_BUTTON)
			{

				AppSettingsManager.AppSettings.TutorialPassed = true;

				// The three model flags are set together, leaving the model with no running game
				// and with tutorial mode off.
				GameModel.GameInProgress = false;
				GameModel.GameOver = true;
				GameModel.TutorialMode = false;
				// The dialog is popped out before the transition to "mainMenu" starts.
				ChildPopOut();
				game.StartTransition("mainMenu");
			}
		}

      public override void Draw(GameTime gameTime)
	   {
         // draw previous components
         base.Draw(gameTime);
			
         // 800, 480 is the centre of the 1600 by 960 layout, so the dialog texture sits in the
         // middle of the screen.
         batch.DrawAssetCentered(AssetHelper.GetTexture("dialog"), new Vector2(800, 480), Color.White); 
         
         batch.DrawWrappedString(game.GetResourceString("Congratulations"), new Rectangle(460, 220, 674, 150), FontMode.Center, VerticalAlign.Top, BackgammonGame.TitleColor, true, AssetHelper.GetBMFont("fonts/calibrib"));
         batch.DrawWrappedString(game.GetResourceString("PassedTutorial"), new Rectangle(460, 370, 674, 200), FontMode.Center, VerticalAlign.Top, BackgammonGame.TextColor, true, AssetHelper.GetBMFont("fonts/calibric"));
         DrawAllButtons();
      }
   }
}
