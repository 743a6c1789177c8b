/*
 * Shows the game's instructions as a child screen with a single back button. When the screen
 * becomes visible, it builds an HTML page from localized resource strings and passes it, with the
 * current draw mode, to the main activity to display. When the screen becomes hidden, it asks the
 * activity to hide that page. The back button and the hardware back key both leave by popping this
 * screen out. Draw renders only the button, so the text is shown by the activity rather than drawn
 * here.
 */
using System.Text;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using Salad;

namespace Backgammon {
	/// <summary>
	/// The instructions screen
	/// </summary>
	public class InstructionsScreen : SaladGameComponent {
		
		#region Constants
		
		/// <summary>
		/// Index into the draw mode's button array; it matches the position of the only button
		/// passed to InitializeDrawMode.
		/// </summary>
		private const int BACK_BUTTON = 0;
		private const int HEIGHT = 1300;

		private double MARGIN => 100*DrawMode.Scale.X;
		
		#endregion
		
		
		#region Fields
		
		/// <summary>
		/// The drawing mode for this game
		/// </summary>
		private readonly DrawMode landscapeDraw = new DrawMode(1366,768);
		
		#endregion
		
		public InstructionsScreen(SaladGame game)
			: base(game) {
			this.game = game;
		}
		
		#region Initialization
		
		public override void Initialize() {
			base.Initialize();
			InitializeDrawMode(landscapeDraw,
				new[] {
					new GameButton(new Vector2(65,55), "mainmenubutton", null, null, null, null, false, "sounds/button", 0.75f)
				}
			);
			RegisterDemandAssets("instructiontitle");
		}
		
		#endregion
		#region Input Handling
		
		internal override void OnBackButton() {
			ChildPopOut();
		}

		protected override void OnVisibleChanged(object sender, System.EventArgs args) {
			base.OnVisibleChanged(sender, args);
			if (Visible) {
				// The page is a level-two title, then six level-three header and paragraph pairs
				// keyed InstrHeader1..6 and InstrPara1..6, then a contact paragraph that wraps a
				// mail link between InstrContact1 and InstrContact2.
				string s = new StringBuilder()
						.Append("<h2>").Append(game.GetResourceString("InstrTitle")).Append("</h2>")

						.Append("<h3>").Append(game.GetResourceString("InstrHeader1")).Append("</h3>")
						.Append("<p>").Append(game.GetResourceString("InstrPara1")).Append("</p>")

						.Append("<h3>").Append(game.GetResourceString("InstrHeader2")).Append("</h3>")
						.Append("<p>").Append(game.GetResourceString("InstrPara2")).Append("</p>")

						.Append("<h3>").Append(game.GetResourceString("InstrHeader3")).Append("</h3>")
						.Append("<p>").Append(game.GetResourceString("InstrPara3")).Append("</p>")

						.Append("<h3>").Append(game.GetResourceString("InstrHeader4")).Append("</h3>")
						.Append("<p>").Append(game.GetResourceString("InstrPara4")).Append("</p>")

						.Append("<h3>").Append(game.GetResourceString("InstrHeader5")).Append("</h3>")
						.Append("<p>").Append(game.GetResourceString("InstrPara5")).Append("</p>")

						.Append("<h3>").Append(game.GetResourceString("InstrHeader6")).Append("</h3>")
						.Append("<p>").Append(game.GetResourceString("InstrPara6")).Append("</p>")

						.Append("<p>").Append(game.GetResourceString("InstrContact1")).Append("<br/>")
						.Append("<a href='mailto:support@dicehouse.example'>support@dicehouse.example</a><br/>")
						.Append(game.GetResourceString("InstrContact2")).Append("</p>")

						.ToString();
					MainActivity.Instance.ShowInstructions(s, DrawMode);
			} else {
				// Every change to hidden removes the page, so it does not stay on screen after
				// this screen leaves.
				MainActivity.Instance.HideInstructions();
			}
		}

		public override void ButtonSelected(int button) {
			switch (button) {
				case BACK_BUTTON:
					OnBackButton();
					break;
			}
		}
		
		#endregion Input Handling
		
		#region Updating and Rendering

		public override void Draw(GameTime gameTime) {
			base.Draw(gameTime);
			DrawAllButtons();
		}

		public override void Update(GameTime gameTime) {
			base.Update(gameTime);
		}

		#endregion
	}
}
