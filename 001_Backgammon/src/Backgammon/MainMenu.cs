/*
 * Main menu screen whose seven buttons lead to game setup, resuming the current game, a sound
 * toggle, three child dialogs and the store listing for a review. It owns the review, options,
 * stats and instructions children, registered in Initialize, and may fade in the review dialog
 * when it becomes enabled. It also manages one native ad view added to the activity's root layout.
 * Update creates that view only while no child is active, no transition runs and the landscape
 * draw mode is current. The view is removed when a child opens or the menu is disabled.
 */
using Android.App;
using Android.Content;
using Android.Net;
using Android.Runtime;
using Android.Util;
using Android.Views;
using Android.Widget;
using Backgammon.GameModel;
using Backgammon.Screens;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Audio;
using Microsoft.Xna.Framework.GamerServices;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework.Media;
using Salad;
using WombatLib;

namespace Backgammon {
	/// <summary>
	/// The main menu screen
	/// </summary>
	public class MainMenu : SaladGameComponent {
		
		#region Constants
		
		/// <summary>
		/// Each constant is the index of its button in the array passed to InitializeDrawMode, so
		/// the two lists must stay in the same order.
		/// </summary>
		private const int PLAY_BUTTON = 0;
		private const int RESUME_BUTTON = 1;
		private const int SOUND_BUTTON = 2;
		private const int SETTINGS_BUTTON = 3;
		private const int STATS_BUTTON = 4;
		private const int HELP_BUTTON = 5;
		private const int REVIEW_BUTTON = 6;
		
		
		private GameModelUI GameModel => (GameModelUI) game["gameModel"];
		
		#endregion
		
		#region Fields
		/// <summary>
		/// Read and set by ReviewDialog so its OK button launches the store at most once while this
		/// flag stays true.
		/// </summary>
		public bool ShowingRateTask;
		public ReviewDialog reviewDialog;
		public OptionsDialog optionsDialog;
		public StatsDialog statsDialog;
		public InstructionsScreen instructionsDialog;
		/// <summary>
		/// Update shows the ad only while this mode is the active one.
		/// </summary>
		private readonly DrawMode landscapeDraw = new DrawMode(1600,960);
		private WombatAdView cornerAdView;
		/// <summary>
		/// Set by OnResize so the next eligible Update rebuilds the ad view at the new scale.
		/// </summary>
		private bool needToResetAd;
		
		#endregion
		
		public MainMenu(SaladGame game)
			: base(game) {
		}
		
		#region Initialization
		
		public override void Initialize() {
			base.Initialize();
			InitializeDrawMode(landscapeDraw,
				new[] {
					new GameButton(new Vector2(800,380), "mainmenu/playbutton", null, game.GetResourceString("PlayButton"), "fonts/calibria"),
					new GameButton(new Vector2(800,580), "mainmenu/resumebutton", null, game.GetResourceString("Resume"), "fonts/calibria"),
					new GameButton(new Vector2(560,790), "mainmenu/soundon"),
					new GameButton(new Vector2(720,790), "mainmenu/settingsbutton"),
					new GameButton(new Vector2(880,790), "mainmenu/statsbutton"),
					new GameButton(new Vector2(1040,790), "mainmenu/helpbutton"),
					new GameButton(new Vector2(230,850), "mainmenu/reviewbutton", null, game.GetResourceString("LeaveReview"), "fonts/calibrie"),
				}
			);
			reviewDialog = new ReviewDialog(game);
			RegisterChild(reviewDialog);
			optionsDialog = new OptionsDialog(game);
			RegisterChild(optionsDialog);
			statsDialog = new StatsDialog(game);
			RegisterChild(statsDialog);
			instructionsDialog = new InstructionsScreen(game);
			RegisterChild(instructionsDialog);
		}

		protected override void OnVisibleChanged(object sender, System.EventArgs args) {
			base.OnVisibleChanged(sender, args);
			if (Visible) {
				if (Salad.AppSettingsManager.SaladSettings.SFXEnabled) {
					DrawMode.Buttons[SOUND_BUTTON].ButtonTex = "mainmenu/soundon";
				} else {
					DrawMode.Buttons[SOUND_BUTTON].ButtonTex = "mainmenu/soundoff";
				}
				// With no game in progress the resume button is invisible, and the play button
				// moves from y 380 down to 440.
				if (GameModel.GameInProgress) {
					DrawMode.Buttons[PLAY_BUTTON].Center = new Vector2(800,380);
				} else {
					DrawMode.Buttons[PLAY_BUTTON].Center = new Vector2(800,440);
				}
			}
		}

		public override void OnResize() {
			base.OnResize();
			needToResetAd = true;
		}

		public void SetupAdvertising() {
			// Removing any existing view first keeps at most one ad attached to the root layout.
			RemoveAdvertising();
			var mult = DrawMode.Scale.X*1.5f;
			cornerAdView = new WombatAdView(MainActivity.Instance);
			cornerAdView.WombatAdType = Wombat.WombatAdType.Web300x250;
			cornerAdView.WombatAppKey = "YOUR_WOMBAT_APP_KEY";
			// The size scales 210 by 280 by 1.5 times the horizontal draw scale and rounds to the
			// nearest pixel. With a scale of 0.8 the multiplier is 1.2, giving (int)252.5 = 252 by
			// (int)336.5 = 336.
			var lp = new RelativeLayout.LayoutParams((int)(210*mult+.5f),(int)(280*mult+.5f));
			lp.AddRule(LayoutRules.AlignParentTop);
			lp.AddRule(LayoutRules.AlignParentLeft);
			lp.SetMargins(40,0,0,0);
			MainActivity.Instance.RootLayout.AddView(cornerAdView, lp);
		}

		public void RemoveAdvertising() {
			if (cornerAdView != null) {
					MainActivity.Instance.RootLayout.RemoveView(cornerAdView);
					cornerAdView = null;
			}
		}
		
		protected override void OnEnabledChanged(object sender, System.EventArgs args) {
			base.OnEnabledChanged(sender, args);
			// The review prompt needs an unreviewed game, a multiple of four games played above
			// three (4, 8, 12...), at least one win, and either a win in the last AI match or more
			// than five wins. For example, 8 played and 2 wins shows it only if the last AI match
			// was won.
			if (Enabled && !AppSettingsManager.AppSettings.ReviewedGameAlready
			    && AppSettingsManager.AppSettings.GamesPlayed > 3
			    && AppSettingsManager.AppSettings.GamesPlayed % 4 == 0 && 
			    AppSettingsManager.AppSettings.GamesWins > 0) {
				if (AppSettingsManager.AppSettings.WonLastAIMatch || AppSettingsManager.AppSettings.GamesWins > 5) {
					reviewDialog.ChildFadeIn();
					RemoveAdvertising();
				}
			}
			if (!Enabled) {
				RemoveAdvertising();
			}
		}
		
		#endregion
		#region Input Handling
		
		internal override void OnBackButton() {
			base.OnBackButton();
			game.Exit();
		}

		protected override GameButtonState GetButtonState(int button) {
			if (button == RESUME_BUTTON) {
				// Hidden and unclickable without a game in progress, matching the play button
				// shift in OnVisibleChanged.
				return GameModel.GameInProgress ? GameButtonState.ClickableNormal : GameButtonState.NonClickableInvisible;
			}
			return GameButtonState.ClickableNormal;
		}

		public override void ButtonSelected(int button) {
			switch (button) {
				case PLAY_BUTTON:
					game.StartTransition("gameSetup");
					break;
				case RESUME_BUTTON:
					game.StartTransition("gameModel");
					break;
				case SOUND_BUTTON:
					AppSettingsManager.SaladSettings.SFXEnabled = !AppSettingsManager.SaladSettings.SFXEnabled;
					if (AppSettingsManager.SaladSettings.SFXEnabled) {
						DrawMode.Buttons[SOUND_BUTTON].ButtonTex = "mainmenu/soundon";
					} else {
						DrawMode.Buttons[SOUND_BUTTON].ButtonTex = "mainmenu/soundoff";
					}
					break;
				case STATS_BUTTON:
					// The ad view is dropped before a child opens, and Update does not recreate it
					// while ActiveChild is set.
					RemoveAdvertising();
		            statsDialog.ChildPopIn();
		            break;
				case SETTINGS_BUTTON:
					RemoveAdvertising();
					optionsDialog.ChildPopIn();
		            break;
				case HELP_BUTTON:
					RemoveAdvertising();
					instructionsDialog.ChildPopIn();
		            break;
				case REVIEW_BUTTON:
					var intent = new Intent(Intent.ActionView, Uri.Parse("market://details?id=" + Application.Context.PackageName));
					intent.AddFlags(ActivityFlags.NewTask);
					Application.Context.StartActivity(intent);
					break;
			}
		}
		#endregion Input Handling
		#region Updating and Rendering
		
		public override void Update(GameTime gameTime) {
			base.Update(gameTime);
			if (ActiveChild == null && !game.IsTransitioning) {
				if ( (cornerAdView == null) || needToResetAd) {
					// Outside the landscape mode the ad is removed instead, and the reset flag is
					// cleared either way.
					if (DrawMode == landscapeDraw) {
						SetupAdvertising();
					} else {
						RemoveAdvertising();
					}

					needToResetAd = false;
				}
			}
		}

		public override void Draw(GameTime gameTime) {
			base.Draw(gameTime);
			batch.DrawAssetCentered(
				AssetHelper.GetTexture("mainmenu/buttonholder"),
				new Vector2(800,560), Color.White
			);
			
			var backgammonTitle = AssetHelper.GetTexture("language/title");
			batch.DrawAssetCentered(backgammonTitle, new Vector2(800, 120), Color.White);
			DrawAllButtons();
		}
		
		#endregion
	}
}
