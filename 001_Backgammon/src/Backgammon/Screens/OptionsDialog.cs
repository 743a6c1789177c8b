/*
 * Lets the player pick a board theme and each player's checker colour, writing every choice
 * straight into the app settings and saving at once. Thirteen buttons share one id space built in
 * Initialize: close, four theme slots, then four checker colours for each player. GetButtonState,
 * ButtonSelected and Draw turn an id into a setting value by subtracting the first id of its
 * group. A colour held by one player shows greyed in the other player's row. Draw lays selection
 * rings, board previews and highlights over the button positions.
 */
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using System;
using Salad;
using System.Collections.Generic;
using System.Linq;
using Backgammon.GameModel;

namespace Backgammon.Screens
{
	public class OptionsDialog : SaladGameComponent
	{
		#region IDialog implementation
		
		public OptionsDialog (SaladGame game)
			: base (game)
		{
		}

		#endregion
		
		// buttons
		private const int CLOSE_BUTTON = 0;
		/// <summary>
		/// Theme ids 1 to 4 map to Background values 0 to 3, which also pick the textures board0 to
		/// board3.
		/// </summary>
		private const int THEME_BUTTON_1 = 1;
		private const int THEME_BUTTON_2 = 2;
		private const int THEME_BUTTON_3 = 3;
		private const int THEME_BUTTON_4 = 4;
		
		private const int PLAYER_ONE_FIRST_CHECKER_BUTTON = 5;
		/// <summary>
		/// Each checker group spans four ids: player one uses 5 to 8 and player two uses 9 to 12.
		/// Within a group the colours follow the button arrays: white, black, brown, red.
		/// </summary>
		private const int PLAYER_ONE_LAST_CHECKER_BUTTON = PLAYER_ONE_FIRST_CHECKER_BUTTON + 3;
		private const int PLAYER_TWO_FIRST_CHECKER_BUTTON = PLAYER_ONE_LAST_CHECKER_BUTTON + 1;
		private const int PLAYER_TWO_LAST_CHECKER_BUTTON = PLAYER_TWO_FIRST_CHECKER_BUTTON + 3;
		
		private DrawMode mainDraw = new DrawMode (1600, 960);
		
		public override void Initialize ()
		{
			base.Initialize ();
			
			// close button
			List<GameButton> allButtons = new List<GameButton> () {
				new GameButton (new Vector2 (1360, 105), "closebutton", null, null, null, null, false, "sounds/button", 1f),
			};
			
			// theme buttons
			GameButton[] buttons = new GameButton[] {
				new GameButton (new Vector2 (410, 470), "options/select", null, null, null, null, false, "sounds/button", 1f), // theme 1
				new GameButton (new Vector2 (670, 470), "options/select", null, null, null, null, false, "sounds/button", 1f), // theme 2
				new GameButton (new Vector2 (930, 470), "options/select", null, null, null, null, false, "sounds/button", 1f), // theme 3
				new GameButton (new Vector2 (1190, 470), "options/select", null, null, null, null, false, "sounds/button", 1f), // theme 4
			};
			
			//player 1 checkers
			
			GameButton[] p1buttons = new GameButton[] {
				new GameButton (new Vector2 (322, 756), "gamemodel/checkerwhite", null, null, null, null, false, "sounds/button", 0.5f),
				new GameButton (new Vector2 (422, 756), "gamemodel/checkerblack", null, null, null, null, false, "sounds/button", 0.5f),
				new GameButton (new Vector2 (522, 756), "gamemodel/checkerbrown", null, null, null, null, false, "sounds/button", 0.5f),
				new GameButton (new Vector2 (622, 756), "gamemodel/checkerred", null, null, null, null, false, "sounds/button", 0.5f),
			};
			//player 2 
			GameButton[] p2buttons = new GameButton[] {
				new GameButton (new Vector2 (980, 756), "gamemodel/checkerwhite", null, null, null, null, false, "sounds/button", 0.5f),
				new GameButton (new Vector2 (1080, 756), "gamemodel/checkerblack", null, null, null, null, false, "sounds/button", 0.5f),
				new GameButton (new Vector2 (1180, 756), "gamemodel/checkerbrown", null, null, null, null, false, "sounds/button", 0.5f),
				new GameButton (new Vector2 (1280, 756), "gamemodel/checkerred", null, null, null, null, false, "sounds/button", 0.5f),
			};
			
			// The order of these AddRange calls fixes the ids and must match the constants above.
			// Close is 0, themes are 1 to 4, player one is 5 to 8 and player two is 9 to 12.
			allButtons.AddRange(buttons);
			allButtons.AddRange(p1buttons);
			allButtons.AddRange(p2buttons);
			
			InitializeDrawMode (mainDraw, allButtons.ToArray ());
			
			RegisterDemandAssets (new string[] { 
				 "options/optionsdialog",
				"options/select",
				
				"gamemodel/board0",
				"gamemodel/board1",
				"gamemodel/board2",
				"gamemodel/board3"				
			});
		}

        protected override void OnVisibleChanged(object sender, EventArgs args)
        {
            base.OnVisibleChanged(sender, args);
        }

        protected override void OnEnabledChanged(object sender, EventArgs args)
        {
            base.OnEnabledChanged(sender, args);
        }
		
		
		internal override void OnBackButton ()
		{
			// Back is the close button: it closes the dialog.
			ButtonSelected (CLOSE_BUTTON);
		}
		
		protected override GameButtonState GetButtonState (int button)
		{
			if (button == CLOSE_BUTTON)
			{
				return GameButtonState.ClickableNormal;
			}
			
			if(button >= PLAYER_ONE_FIRST_CHECKER_BUTTON && button <= PLAYER_ONE_LAST_CHECKER_BUTTON)
			{
				// Subtracting the group start turns the id into a colour index. For example, id 7
				// is index 2, brown, and greys out if player two already has brown.
				if (AppSettingsManager.AppSettings.SecondPlayerChecker == (button - PLAYER_ONE_FIRST_CHECKER_BUTTON))
				{
					return GameButtonState.NonClickableGrey; // alread picked for player 2
				}
				return GameButtonState.ClickableNormal;
			}
			
			if (button >= PLAYER_TWO_FIRST_CHECKER_BUTTON && button <= PLAYER_TWO_LAST_CHECKER_BUTTON)
			{
				// The same mapping applies for player two: id 9 is index 0, white, and greys out
				// if player one holds white.
				if (AppSettingsManager.AppSettings.FirstPlayerChecker == (button - PLAYER_TWO_FIRST_CHECKER_BUTTON))
				{
					return GameButtonState.NonClickableGrey; // alread picked for player 1
				}
				return GameButtonState.ClickableNormal;
			}	
			
			// Only the theme buttons reach this line. They stay clickable in the invisible state,
			// and Draw paints board previews and the highlight at their centres instead.
			return GameButtonState.ClickableInvisible;
		}

        public override void ButtonSelected(int button)
        {
            if (button == CLOSE_BUTTON)
            {
                ChildPopOut();
            }
            else if (button >= THEME_BUTTON_1 && button <= THEME_BUTTON_4)
            {
                // For example, id 3 stores Background 2. Every choice is saved as soon as it is
                // clicked, so closing the dialog needs no further save.
                AppSettingsManager.AppSettings.Background = button - THEME_BUTTON_1;
                AppSettingsManager.SaveSettings();
            }
            else if(button >= PLAYER_ONE_FIRST_CHECKER_BUTTON  && button <= PLAYER_ONE_LAST_CHECKER_BUTTON)
            {
                // The stored value is the colour index; for example, id 6 stores 1, black.
                AppSettingsManager.AppSettings.FirstPlayerChecker = button - PLAYER_ONE_FIRST_CHECKER_BUTTON;
                AppSettingsManager.SaveSettings();
            }
			else if(button >= PLAYER_TWO_FIRST_CHECKER_BUTTON && button <= PLAYER_TWO_LAST_CHECKER_BUTTON)
            {
                // For example, id 12 stores 3, red.
                AppSettingsManager.AppSettings.SecondPlayerChecker = button - PLAYER_TWO_FIRST_CHECKER_BUTTON;
                AppSettingsManager.SaveSettings();
            }
        }
		
		
		public override void Update (GameTime gameTime)
		{		
			base.Update (gameTime);
		}
		
		public override void Draw (GameTime gameTime)
		{
			base.Draw (gameTime);
			
			batch.DrawAssetCentered(AssetHelper.GetTexture("options/optionsdialog"), new Vector2(800, 480), Color.White);
			
			// draw the player checker selections
			for (int i = 0; i < 4; i++)
			{
				// These rings are drawn before DrawAllButtons, so they lie under the checker
				// buttons. Player one's ring uses selected0 and player two's uses selected1.
				if(AppSettingsManager.AppSettings.FirstPlayerChecker == i)
				{
					batch.DrawAssetCentered(AssetHelper.GetTexture("gamemodel/selected0"), this.DrawMode.Buttons[PLAYER_ONE_FIRST_CHECKER_BUTTON + i].Center, Color.White); 
				}
				if(AppSettingsManager.AppSettings.SecondPlayerChecker == i)
				{
					batch.DrawAssetCentered(AssetHelper.GetTexture("gamemodel/selected1"), this.DrawMode.Buttons[PLAYER_TWO_FIRST_CHECKER_BUTTON + i].Center, Color.White); 
				}
			}
			
			// Buttons are drawn between the two loops, so the checker rings sit under the checkers
			// while the theme previews sit over the theme buttons.
			DrawAllButtons();
			
			// draw our baby theme previews
			for(int i = 0; i < 4; i++)
			{
				Texture2D bg = AssetHelper.GetTexture("gamemodel/board" + i);
				// Each board preview is centred on its theme button and scaled unevenly, to 15% of
				// its width and 21% of its height.
				batch.Draw(bg, this.DrawMode.Buttons[THEME_BUTTON_1 + i].Center, null, Color.White, 0, new Vector2(bg.Width, bg.Height) / 2, new Vector2(0.15f, 0.21f), SpriteEffects.None, 1f);
				// The current theme gets the select frame drawn over its preview.
				if(AppSettingsManager.AppSettings.Background == i)
				{
					batch.DrawAssetCentered(AssetHelper.GetTexture("options/select"), this.DrawMode.Buttons[THEME_BUTTON_1 + i].Center, Color.White);	
				}
			}
			
			batch.DrawWrappedString(game.GetResourceString("ThemeSettings"), new Rectangle(300, 135, 1000, 100), FontMode.Center, VerticalAlign.Center,  BackgammonGame.TitleColor, false, AssetHelper.GetBMFont("fonts/calibrib"));
			
			// The font is fetched once and reused for the three labels below.
			BMFont bmFont = AssetHelper.GetBMFont("fonts/calibric");
			
			batch.DrawWrappedString(game.GetResourceString("BackgroundTheme"), new Rectangle(300, 270, 1000, 50), FontMode.Center, VerticalAlign.Center,  BackgammonGame.TextColor, false, bmFont);
			batch.DrawWrappedString(game.GetResourceString("Player1Piece"), new Rectangle(245, 635, 450, 50), FontMode.Center, VerticalAlign.Center,  BackgammonGame.TextColor, false, bmFont);
			batch.DrawWrappedString(game.GetResourceString("Player2Piece"), new Rectangle(900, 635, 450, 50), FontMode.Center, VerticalAlign.Center,  BackgammonGame.TextColor, false, bmFont);
		}
	}
}
