/*
 * Opens the tutorial by asking whether the player wants to learn the game. Yes (BEGIN_BUTTON)
 * closes this dialog, sets the game model's CurrentFlow to TutorialFlow.InitRoll and pops in the
 * model's initialRollDialog, so the tutorial continues there. No (SKIP_BUTTON) marks the tutorial
 * passed, sets the AI difficulty to Medium, clears the game-in-progress flag, closes the dialog
 * and starts the transition to the main menu. The back key also takes the No path.
 */
using System;

using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

using Salad;

using Backgammon.GameModel;
using Backgammon.GameModel.Players;



namespace Backgammon.Screens
{
   public class WelcomeDialog : SaladGameComponent
   {
		#region Window buttons
		// button list
		private const int SKIP_BUTTON = 0;
		/// <summary>
		/// The index constants follow the button array order: the "No" button at x 650 is index 0
		/// and "Yes" at x 950 is index 1.
		/// </summary>
		private const int BEGIN_BUTTON = 1;
		#endregion
		
		#region Private members
		// game model
		private GameModelUI GameModel { get { return (GameModelUI)game["gameModel"]; } }
		#endregion
		
		#region Draw setup
		// Draw mode for the game screen
		private DrawMode landscapeDraw = new DrawMode(1600, 960);
		#endregion
		
		public WelcomeDialog(SaladGame game):base(game)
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
			// Back means skip, so it ends the tutorial rather than starting it.
			ButtonSelected(SKIP_BUTTON);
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
			// Both buttons are always clickable.
			return GameButtonState.ClickableNormal;
		}
		
		public override void ButtonSelected(int button)
		{
			// Begin tutorial
			if (button == BEGIN_BUTTON)
			{
				// This dialog is removed before the flow is set and the initial roll dialog is
				// shown, leaving the roll dialog on top.
				ChildPopOut();
				GameModel.CurrentFlow = TutorialFlow.InitRoll;
				GameModel.initialRollDialog.ChildPopIn();
			}
			else if (button == SKIP_BUTTON)
			{
				AppSettingsManager.AppSettings.TutorialPassed = true;
				// Skipping also sets the difficulty to Medium in the app settings.
				AppSettingsManager.AppSettings.Difficulty = AIDifficulty.Medium;

				GameModel.GameInProgress = false;
				ChildPopOut();
				game.StartTransition("mainMenu");
			}
		}

      public override void Draw(GameTime gameTime)
	   {
         // draw previous components
         base.Draw(gameTime);

         // As in the other dialogs, 800, 480 centres the texture in the 1600 by 960 layout.
         batch.DrawAssetCentered(AssetHelper.GetTexture("dialog"), new Vector2(800, 480), Color.White); 
         
         batch.DrawWrappedString(game.GetResourceString("WelcomeToBackgammon"), new Rectangle(460, 220, 674, 200), FontMode.Center, VerticalAlign.Center, BackgammonGame.TitleColor, true, AssetHelper.GetBMFont("fonts/calibrib"));
         batch.DrawWrappedString(game.GetResourceString("WantToLearn"), new Rectangle(460, 425, 674, 170), FontMode.Center, VerticalAlign.Center, BackgammonGame.TextColor, true, AssetHelper.GetBMFont("fonts/calibric"));
         
         DrawAllButtons();
      }
   }
}
