/*
 * Dialog for editing the name and avatar of one of two players, chosen by PlayerToEdit, where 0
 * means the first player and any other value the second. Reads and writes go straight to the app
 * settings, so each change takes effect at once, and OK or back simply pops the dialog out. Six
 * avatar buttons in a three by two grid highlight and disable the current choice. Picking one
 * stores its index and, until the player has typed a name, also replaces the name with that
 * avatar's default name. Tapping the invisible name button opens the on-screen keyboard.
 */
using Android.App;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.GamerServices;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework.Input.Touch;
using Salad;

namespace Backgammon {
	public class PlayerInfoDialog : SaladGameComponent {
		
		#region Constants
		
		/// <summary>
		/// Indexed by avatar index, so its order must match the six frames of the avatar sprite
		/// sheets drawn in Draw.
		/// </summary>
		public static string[] AvatarNames = new [] {
		 "Greg",
		 "Dina",
		 "Alex",
		 "Jenny",
		 "Sid",
		 "Candy"
		};
		
		private const int OK_BUTTON = 0;
		private const int NAME_BUTTON = 1;
		/// <summary>
		/// Avatar buttons occupy indices 2 to 7, so avatar i maps to button AVATAR_1 + i.
		/// </summary>
		private const int AVATAR_1 = 2;
		private const int AVATAR_2 = 3;
		private const int AVATAR_3 = 4;
		private const int AVATAR_4 = 5;
		private const int AVATAR_5 = 6;
		private const int AVATAR_6 = 7;
		
		private GameModelUI GameModel => (GameModelUI) game["gameModel"];
		
		#endregion
		
		#region Properties

		public int PlayerToEdit = 0;

		public string CurrentName {
			get {
				if (PlayerToEdit == 0) {
					return AppSettingsManager.AppSettings.PlayerName1;
				} else {
					return AppSettingsManager.AppSettings.PlayerName2;
				}
				
			}
		}
		#endregion

		public int CurrentAvatarIndex {
			get {
				int index = 0;
				if (PlayerToEdit == 0) {
					index = AppSettingsManager.AppSettings.AvatarIndex1;
				} else {
					index = AppSettingsManager.AppSettings.AvatarIndex2;
				}
				return index;
			}
		}
		#region Fields
		
		private DrawMode landscapeDraw = new DrawMode(1600,960);
		
		#endregion

		public PlayerInfoDialog(SaladGame game)
			: base(game) {
		}
		#region Initialization

		public override void Initialize() {
			base.Initialize();
			InitializeDrawMode(landscapeDraw,
				new[] {
					new GameButton(new Vector2(800,890), "gamesetup/startbutton", null, game.GetResourceString("Ok"), "fonts/calibria"),
					new GameButton(new Vector2(800,150), "avatars/namebutton"),
					new GameButton(new Vector2(480,350), "avatarback1"),
					new GameButton(new Vector2(800,350), "avatarback1"),
					new GameButton(new Vector2(1120,350), "avatarback1"),
					new GameButton(new Vector2(480,640), "avatarback1"),
					new GameButton(new Vector2(800,640), "avatarback1"),
					new GameButton(new Vector2(1120,640), "avatarback1"),
				}
			);
			RegisterDemandAssets("avatars/avatardialog", "avatars/namebutton");
		}

		protected override void OnVisibleChanged(object sender, System.EventArgs args) {
			base.OnVisibleChanged(sender, args);
			if (Visible) {
				UpdateButtons();
			}
		}

		private void UpdateButtons() {
			// Only the current avatar's button gets the second background texture. The other five
			// are reset to the first, so an earlier highlight does not remain.
			for (int i = 0; i < 6; i++) {
				if (i == CurrentAvatarIndex) {
					DrawMode.Buttons[AVATAR_1 + i].ButtonTex = "avatarback2";
				} else {
					DrawMode.Buttons[AVATAR_1 + i].ButtonTex = "avatarback1";
				}
				
			}
		}

		protected override void OnEnabledChanged(object sender, System.EventArgs args) {
			base.OnEnabledChanged(sender, args);
		}
		
		#endregion
		#region Input Handling
		
		internal override void OnBackButton() {
			ButtonSelected(OK_BUTTON);
		}

		protected override GameButtonState GetButtonState(int button) {
			// The name button is clickable but not drawn, since Draw renders the current name at
			// the same spot.
			if (button == NAME_BUTTON) {
				return GameButtonState.ClickableInvisible;
			}
			if (button >= AVATAR_1 && button <= AVATAR_6) {
				// The current avatar's button is drawn but cannot be pressed again.
				if (button == AVATAR_1 + CurrentAvatarIndex) {
					return GameButtonState.NonClickableNormal;
				}
			}
			return GameButtonState.ClickableNormal;
		}

		public override void ButtonSelected(int button) {
			switch (button) {
				case OK_BUTTON :
					ChildPopOut();
					break;
				case NAME_BUTTON :
					Guide.BeginShowKeyboardInput(PlayerToEdit == 0 ? PlayerIndex.One : PlayerIndex.Two, game.GetResourceString("ChangeName"), game.GetResourceString("EnterName"),
						PlayerToEdit == 0 ? AppSettingsManager.AppSettings.PlayerName1 : AppSettingsManager.AppSettings.PlayerName2, result => {
							string name = Guide.EndShowKeyboardInput(result);
							// A null or empty result leaves the name unchanged. A typed name also
							// sets the flag that stops avatar picks from overwriting it.
							if (!string.IsNullOrEmpty(name)) {
								if (PlayerToEdit == 0) {
									AppSettingsManager.AppSettings.PlayerName1 = name;
									AppSettingsManager.AppSettings.ChangedNameAlready = true;
								} else {
									AppSettingsManager.AppSettings.PlayerName2 = name;
									AppSettingsManager.AppSettings.ChangedSecondNameAlready = true;
								}
							}
						}, null); 
					break;
			}
			// Avatar buttons have no case in the switch and are handled here. For example, button
			// 5 stores index 3, and if that player's name was never typed it becomes
			// AvatarNames[3].
			if (button >= AVATAR_1 && button <= AVATAR_6) {
				if (PlayerToEdit == 0) {
					AppSettingsManager.AppSettings.AvatarIndex1 = button - AVATAR_1;
					if (!AppSettingsManager.AppSettings.ChangedNameAlready) {
						AppSettingsManager.AppSettings.PlayerName1 = AvatarNames[AppSettingsManager.AppSettings.AvatarIndex1];
					}
				} else {
					AppSettingsManager.AppSettings.AvatarIndex2 = button - AVATAR_1;
					if (!AppSettingsManager.AppSettings.ChangedSecondNameAlready) {
						AppSettingsManager.AppSettings.PlayerName2 = AvatarNames[AppSettingsManager.AppSettings.AvatarIndex2];
					}
				}
				UpdateButtons();
			}
		}
		#endregion
		
		#region Updating
		
		public override void Update(GameTime gameTime) {
			base.Update(gameTime);
		}
		#endregion
		#region Rendering
		
		public override void Draw(GameTime gameTime) {
			base.Draw(gameTime);
			batch.DrawAssetCentered(
				AssetHelper.GetTexture("avatars/avatardialog"),
				new Vector2(800,425), Color.White
			);
			// Nothing is drawn for the name when the setting is null.
			if (CurrentName != null) {
				batch.DrawFittedString(CurrentName, new Vector2(800,150), FontMode.Center, 450,
					SaladGame.ACCENT_COLOR, "fonts/calibric", 50);
			}
			DrawAllButtons();

			var bigAvatars = AssetHelper.GetTexture("avatars/bigavatars");
			var nameTex = AssetHelper.GetTexture("avatars/avatarnames");
			// The avatar sheet is split into six equal columns and the name sheet into six equal
			// rows. Frame i is drawn centered on button AVATAR_1 + i, with its name 144 pixels
			// lower. A 1200 pixel wide avatar sheet gives 200 pixel frames, with frame 2 starting
			// at x 400.
			for (int i = 0; i < 6; i++) {
				batch.Draw(bigAvatars,DrawMode.Buttons[AVATAR_1+i].Center, 
				                new Rectangle(i * (bigAvatars.Width / 6), 0, bigAvatars.Width / 6, bigAvatars.Height),Color.White,0,
				                new Vector2((bigAvatars.Width / 6), bigAvatars.Height) / 2, 1, SpriteEffects.None, 1);

				batch.Draw(nameTex,DrawMode.Buttons[AVATAR_1+i].Center + new Vector2(0,144),
				                new Rectangle(0, i * (nameTex.Height / 6), nameTex.Width, nameTex.Height / 6),Color.White,0,
				                new Vector2(nameTex.Width, (nameTex.Height / 6)) / 2, 1, SpriteEffects.None, 1);
			}
			
			
			
			
			batch.DrawWrappedString(game.GetResourceString("PlayerName"),
									new Rectangle(340,20, 915,50), FontMode.Center,
									VerticalAlign.Center, BackgammonGame.TextColor, false,
									AssetHelper.GetBMFont("fonts/calibric"));
			
			batch.DrawWrappedString(game.GetResourceString("TapToChange"),
									new Rectangle(340,72, 915,30), FontMode.Center,
									VerticalAlign.Center, BackgammonGame.TextColor, false,
									AssetHelper.GetBMFont("fonts/calibric"));

		}
		
		#endregion Updating and Rendering
	}
}
