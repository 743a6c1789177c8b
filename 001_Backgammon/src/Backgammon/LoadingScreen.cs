/*
 * Loading screen that, in a 480 by 800 portrait draw mode, draws only the localized title texture.
 */
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using Salad;

namespace Backgammon {
	public class LoadingScreen : SaladGameComponent
	{
		private const float LOGO_SCALE = 1;

		#region Fields

		private DrawMode portraitDraw = new DrawMode(480,800);
		
		#endregion
		
		public LoadingScreen(SaladGame game)
			: base(game) {
		}
		
		public override void Initialize() {
			base.Initialize();
			InitializeDrawMode(portraitDraw);
		}
		
		public override void Draw(GameTime gameTime) {
			base.Draw(gameTime);
			
			Texture2D backgammonTitle = AssetHelper.GetTexture("language/title");
			// The origin is the texture's center, so the title is centered on (240,400), the
			// middle of the 480 by 800 mode.
			batch.Draw(
				backgammonTitle, new Vector2(240, 400), null, Color.White, 0, new Vector2(backgammonTitle.Width/2, backgammonTitle.Height/2), LOGO_SCALE, SpriteEffects.None, 0);
		}
		
	}
}
