/*
 * Review prompt shown over the main menu, with an OK button that opens the app's store page and a
 * close button. OK marks the game as reviewed, which stops the main menu from fading this dialog
 * in again. The main menu's ShowingRateTask flag keeps OK from launching the store twice while it
 * is set. Both buttons and the back key then pop the dialog out.
 */
using Android.App;
using Android.Content;
using Android.Net;
using Android.Util;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using Salad;

namespace Backgammon {
	public class ReviewDialog : SaladGameComponent {

		/// <summary>
		/// Looks up the main menu component registered under that key each time it is read.
		/// </summary>
		public MainMenu MainMenu => (MainMenu) game["mainMenu"];
		
		#region Constants
		
		public const int OKAY_BUTTON = 0;
		/// <summary>
		/// Index of the top-right close button, second in the array given to InitializeDrawMode.
		/// </summary>
		public const int CLOSE_BUTTON = 1;
		
		#endregion
		
		#region Fields
		
		public DrawMode landscapeDraw = new DrawMode(1600,960);

		#endregion
		
		public ReviewDialog(SaladGame game)
			: base(game) {
		}
		
		#region Initialization
		
		public override void Initialize() {
			base.Initialize();
			InitializeDrawMode(landscapeDraw,
				new[] {
					new GameButton(new Vector2(800,595), "mainmenu/reviewyes", null, game.GetResourceString("ReviewYes"), "fonts/calibria"),
					new GameButton(new Vector2(1080,295), "closebutton", null, null, null, null, false, "sounds/button", 0.75f),
					
				}
			);
			RegisterDemandAssets("mainmenu/reviewdialog", "mainmenu/reviewyes");
		}
						
		#endregion
		#region Input Handling
		
		/// <summary>
		/// Back behaves like the close button and records no review.
		/// </summary>
		internal override void OnBackButton() {
			base.OnBackButton();
			ButtonSelected(CLOSE_BUTTON);
		}
		
		protected override void OnVisibleChanged(object sender, System.EventArgs args) {
			base.OnVisibleChanged(sender, args);
		}

		public override void ButtonSelected(int button) {
			switch (button) {
				case OKAY_BUTTON:
					if (!MainMenu.ShowingRateTask) {
						AppSettingsManager.AppSettings.ReviewedGameAlready = true;
						var intent = new Intent(Intent.ActionView, Uri.Parse("amzn://apps/android?p=" + Application.Context.PackageName));
						intent.AddFlags(ActivityFlags.NewTask);
						Application.Context.StartActivity(intent);
						MainMenu.ShowingRateTask = true;
					}
					ChildPopOut();
					break;
				case CLOSE_BUTTON:
					ChildPopOut();
					break;
			}
		}
		
		#endregion
		#region Updating and Rendering
		
		public override void Draw(GameTime gameTime) {
			base.Draw(gameTime);
			
			batch.DrawAssetCentered(
				AssetHelper.GetTexture("mainmenu/reviewdialog"),
				new Vector2(800,480), Color.White
			);
			
			// Title and body text are wrapped into rectangles inside the dialog background, which
			// is centered at (800,480).
			batch.DrawWrappedString(game.GetResourceString("ReviewTitle"),
			                        new Rectangle(531,300, 535,115), FontMode.Center,
			                        VerticalAlign.Center, BackgammonGame.TitleColor, false,
			                        AssetHelper.GetBMFont("fonts/calibrib"));
			batch.DrawWrappedString(game.GetResourceString("ReviewText"),
			                        new Rectangle(531,410, 535,130), FontMode.Center,
			                        VerticalAlign.Center, BackgammonGame.TextColor, true,
			                        AssetHelper.GetBMFont("fonts/calibric"));
			DrawAllButtons();
		}
		
		#endregion
	}
}
