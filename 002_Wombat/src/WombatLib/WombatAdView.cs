/*
 * Shows a banner ad that switches between a two-frame image fetched from a URL and an Amazon
 * AdLayout. Window visibility starts or stops a 32-second timer that calls WombatLib.RequestAd
 * with AdRecieved as the callback. Screen-off and user-present broadcasts stop and restart the
 * same timer. AdRecieved sends fallback responses to the Amazon view and standard banners to the
 * image path, and an Amazon load failure can fall back to the image. Timer and download callbacks
 * can run off the UI thread, so every view change is posted through RunOnUiThread.
 */
using Com.Amazon.Device.Ads;
using System;
using System.Net;
using System.Threading;
using System.Timers;
using Android.App;
using Android.Content;
using Android.Graphics;
using Android.Graphics.Drawables;
using Android.OS;
using Android.Runtime;
using Android.Views;
using Android.Widget;
using Timer = System.Timers.Timer;
using Wombat;

namespace WombatLib
{
	public sealed class WombatAdView : RelativeLayout
	{
		/// <summary>
		/// Set when an image fetch begins and cleared on hide, on Gone, or when the fetch faults.
		/// It gates click handling and stops Amazon failures from starting a second fetch.
		/// </summary>
		public bool showingWombat = false;
		
		/// <summary>
		/// Static, so WombatLib.Initialize runs once per process, for the first view attached with
		/// a non-empty key.
		/// </summary>
		internal static bool DidInit = false;

		/// <summary>
		/// Must be set before the view is attached, since CheckInit reads it only from
		/// OnAttachedToWindow.
		/// </summary>
		public string WombatAppKey { get; set; }

		/// <summary>
		/// Only Web300x250 and Web600x90 get an Amazon ad. For other types a fallback response just
		/// hides the image.
		/// </summary>
		public WombatAdType WombatAdType { get; set; }

		/// <summary>
		/// The latest response, replaced on each AdRecieved and read by showWombat and
		/// OnTouchEvent.
		/// </summary>
		private AdData adData;
		private Timer adRequestTimer;
		private Activity parentActivity;
		private ImageView wombatImageView;
		private AdLayout amazonAdView;
		private AmazonAdListener adListener;
		private ScreenReciever screenRec;
		/// <summary>
		/// A one-shot timer, replaced for each new image so only the newest image schedules a fade.
		/// </summary>
		private System.Threading.Timer transitionTimer;

		public WombatAdView(Activity parentActivity)
			: base(parentActivity)
		{
			this.parentActivity = parentActivity;
		}

		protected override void OnAttachedToWindow()
		{
			base.OnAttachedToWindow();
			CheckInit();
			// Registration skips the work when a receiver already exists, so this call and the one
			// on Visible never register twice.
			RegisterScreenStateBroadcastReceiver();
		}

		protected override void OnDetachedFromWindow()
		{
			base.OnDetachedFromWindow();
			UnRegisterScreenStateBroadcastReceiver();
		}

		/// <summary>
		/// Visible starts requests. Gone also releases both child views. Any other state, such as
		/// Invisible, only stops requests and keeps the views.
		/// </summary>
		protected override void OnWindowVisibilityChanged(ViewStates visibility)
		{
			base.OnWindowVisibilityChanged(visibility);

			//Start ad requests
			if (visibility == ViewStates.Visible)
			{
				StartAdRequests();
				RegisterScreenStateBroadcastReceiver();
			}
			//Clear out the view
			else if (visibility == ViewStates.Gone)
			{
				if (amazonAdView != null)
				{
					RemoveView(amazonAdView);
					amazonAdView.Destroy();
					// Nulling the field makes the UI callbacks already queued in showFreshAmazon
					// return without touching the destroyed view.
					amazonAdView = null;
				}

				if (wombatImageView != null)
				{
					RemoveView(wombatImageView);
					wombatImageView = null;
					showingWombat = false;
				}

				StopAdRequests();
				UnRegisterScreenStateBroadcastReceiver();
			}
			//Stop ad requests
			else
			{
				StopAdRequests();
				UnRegisterScreenStateBroadcastReceiver();
			}
		}

		private void RegisterScreenStateBroadcastReceiver()
		{
			//For turning requests on and off, if the screen is off or if the user is not present
			if (screenRec == null)
			{
				IntentFilter intentFilter = new IntentFilter(Intent.ActionScreenOff);
				intentFilter.AddAction(Intent.ActionUserPresent);
				screenRec = new ScreenReciever(this);
				// Registered on the application context, which outlives the view, so it must be
				// unregistered on the same context when the view detaches or hides.
				Context.ApplicationContext.RegisterReceiver(screenRec, intentFilter);
			}
		}

		private void UnRegisterScreenStateBroadcastReceiver()
		{
			if (screenRec != null)
			{
				Context.ApplicationContext.UnregisterReceiver(screenRec);
				screenRec = null;
			}
		}

		private void StartAdRequests()
		{
			// The null check keeps a user-present broadcast from adding a second timer while one
			// is running.
			if (adRequestTimer == null)
			{
				//32 second intervals
				adRequestTimer = new Timer(32000);
				adRequestTimer.Elapsed += adRequestTimer_Elapsed;
				adRequestTimer.Start();

				// Requests at once so the first ad does not wait a full interval.
				RequestNewAd();
			}
		}

		private void StopAdRequests()
		{
			if (adRequestTimer != null)
			{
				adRequestTimer.Stop();
				// Once the field is null, AdRecieved drops any response that arrives afterwards.
				adRequestTimer = null;
			}
		}

		/// <summary>
		/// System.Timers raises Elapsed on a thread-pool thread, not the UI thread.
		/// </summary>
		private void adRequestTimer_Elapsed(object sender, ElapsedEventArgs e)
		{
			RequestNewAd();
		}

		public override bool OnTouchEvent(MotionEvent e)
		{
			// Only the image ad handles taps here; the Amazon view handles its own.
			if (showingWombat && adData != null && adData.ClickUrl != null)
			{
				//Tell analytics we've been clicked
				if (e.Action == MotionEventActions.Down)
				{
					HttpWebRequest request = WebRequest.Create(adData.ClickUrl) as HttpWebRequest;
					// Reading t.Exception marks a failed request's fault as observed.
					request.GetResponseAsync().ContinueWith(t => { if (t.IsFaulted) _ = t.Exception; else t.Result.Dispose(); });
					
					// The store listing is opened on touch down, so a single tap opens it; the
					// click request's response is not awaited, only disposed when it arrives.
					Intent intent = new Intent(Intent.ActionView, Android.Net.Uri.Parse("market://details?id=" + adData.MarketId));
					// NewTask is needed because the activity is started from the application
					// context rather than from an activity.
					intent.AddFlags(ActivityFlags.NewTask);
					
					Android.App.Application.Context.StartActivity(intent);
				}
			}
			
			return base.OnTouchEvent(e);
		}

		/// <summary>
		/// Responses are ignored while the timer is stopped. Both Fallback and
		/// FallbackToStandardWPBanner go to Amazon first, and Unknown does nothing.
		/// </summary>
		private void AdRecieved(AdData data)
		{
			this.adData = data;

			if (adRequestTimer != null)
			{
				if (data.ResponseType == ResponseType.Fallback)
				{
					showFreshAmazon();
				}
				else if (data.ResponseType == ResponseType.StandardWPBanner)
				{
					// A failed download or decode shows nothing, so the banner no longer counts as showing.
					showWombat().ContinueWith(t => showingWombat = false, System.Threading.Tasks.TaskContinuationOptions.OnlyOnFaulted);
				}
				else if (data.ResponseType == ResponseType.FallbackToStandardWPBanner)
				{
					showFreshAmazon();
				}
			}
		}

		private void showFreshAmazon()
		{
			hideWombat();

			// hideWombat has already run, so for other ad types nothing stays visible.
			if (WombatAdType == WombatAdType.Web300x250 || WombatAdType == WombatAdType.Web600x90)
			{
				//If we already have one, just load it
				if (amazonAdView != null)
				{
					((Activity)this.Context).RunOnUiThread(() =>
					{
						// Gone may have released the view after this was queued
						if (amazonAdView == null)
						{
							return;
						}

						//Don't set the visibility if we don't have to
						if (amazonAdView.Visibility != ViewStates.Visible)
						{
							amazonAdView.Visibility = ViewStates.Visible;
						}

						// Reloading the existing layout fetches a fresh Amazon ad without creating
						// a new view.
						amazonAdView.LoadAd();
					});
				}
				//If this is our first Amazon ad, create it, add it to view and load it
				else
				{
					AdSize adSize = AdSize.SIZE300x250;

					if (WombatAdType == WombatAdType.Web600x90)
					{
						adSize = AdSize.SIZE600x90;
					}

					//Setup wrappers
					amazonAdView = new AdLayout(parentActivity, adSize);
					// The listener routes Amazon load failures back to this view.
					adListener = new AmazonAdListener(this);
					amazonAdView.SetListener(adListener);

					//Set view to UI thread for add/load
					var layoutParams = new RelativeLayout.LayoutParams(
						ViewGroup.LayoutParams.MatchParent,
						ViewGroup.LayoutParams.MatchParent);
					((Activity)this.Context).RunOnUiThread(() =>
					{
						// Gone may have released the view after this was queued
						if (amazonAdView == null)
						{
							return;
						}

						// Add the ad Layout View to the view Hierarchy
						AddView(amazonAdView, layoutParams);
						// Loads only after AddView, inside the same UI callback.
						amazonAdView.LoadAd();
					});
				}
			}
		}

		private void hideAmazon()
		{
			if (amazonAdView != null)
			{
				((Activity)this.Context).RunOnUiThread(() =>
				{
					amazonAdView.Visibility = ViewStates.Gone;
				});
			}
		}

		/// <summary>
		/// Expects an image with two frames stacked vertically and fades from the top half to the
		/// bottom. For example, a 600x180 image gives two 600x90 frames. With a 181-pixel height,
		/// the top frame takes rows 0 to 90, and the bottom source rows 90 to 181 are scaled into
		/// 90 rows. It only acts when adData is one of the two banner types.
		/// </summary>
		private async System.Threading.Tasks.Task showWombat()
		{
			if (this.adData != null)
			{
				//Download the image manually to avoid race conditions with the view background drawable
				if (adData.ResponseType == ResponseType.StandardWPBanner
					|| adData.ResponseType == ResponseType.FallbackToStandardWPBanner)
				{
					// Set before the download so an Amazon failure during the fetch does not start
					// another one.
					showingWombat = true;
					WebRequest request = WebRequest.Create(adData.ImageUrl);
					// A download or decode error faults the returned task, and the callers'
					// OnlyOnFaulted continuations clear showingWombat.
					using (WebResponse response = await request.GetResponseAsync())
					using (System.IO.Stream stream = response.GetResponseStream())
					{
						Bitmap bitmap = await BitmapFactory.DecodeStreamAsync(stream);

						//Pick out the top
						Bitmap topFrame = Bitmap.CreateBitmap(bitmap.Width, bitmap.Height / 2, bitmap.GetConfig());
						Canvas tempCanvas = new Canvas(topFrame);
						tempCanvas.DrawBitmap(bitmap, new Rect(0, 0, bitmap.Width, bitmap.Height / 2),
											new Rect(0, 0, bitmap.Width, bitmap.Height / 2), null);

						//Bottom
						Bitmap bottomFrame = Bitmap.CreateBitmap(bitmap.Width, bitmap.Height / 2, bitmap.GetConfig());
						Canvas tempCanvas2 = new Canvas(bottomFrame);
						tempCanvas2.DrawBitmap(bitmap, new Rect(0, bitmap.Height / 2, bitmap.Width, bitmap.Height),
											 new Rect(0, 0, bitmap.Width, bitmap.Height / 2), null);

						//Create a transition drawable to fade between frames
						TransitionDrawable anim = new TransitionDrawable(new Drawable[] { new BitmapDrawable(topFrame), new BitmapDrawable(bottomFrame) });

						((Activity)this.Context).RunOnUiThread(() =>
						{
							// Created once and reused; Gone nulls it, so the next image gets a new
							// view.
							if (wombatImageView == null)
							{
								wombatImageView = new ImageView(parentActivity);
								var layoutParams = new RelativeLayout.LayoutParams(
									ViewGroup.LayoutParams.MatchParent,
									ViewGroup.LayoutParams.MatchParent);
								AddView(wombatImageView, layoutParams);
							}

							wombatImageView.Visibility = ViewStates.Visible;

							if (amazonAdView != null)
							{
								amazonAdView.Visibility = ViewStates.Gone;
							}

							wombatImageView.SetImageDrawable(anim);

							// Disposing the previous timer stops an older fade from firing on the
							// new drawable.
							transitionTimer?.Dispose();
							// Fires once after 15 seconds (the period is Timeout.Infinite). The
							// callback runs on a pool thread, so the 1000 ms fade is posted to the
							// UI thread.
							transitionTimer = new System.Threading.Timer((a) =>
							{
								((Activity)this.Context).RunOnUiThread(() =>
								{
									//Tell Android to start the transition.
									anim.StartTransition(1000);
								});
							}, null, 15000, Timeout.Infinite);
						});
					}
				}
			}
		}

		/// <summary>
		/// The flag clears at once, while the visibility change waits for the UI thread. Invisible
		/// keeps the view's layout space.
		/// </summary>
		private void hideWombat()
		{
			showingWombat = false;
			((Activity)this.Context).RunOnUiThread(() =>
			{
				if (wombatImageView != null)
				{
					wombatImageView.Visibility = ViewStates.Invisible;
				}
			});
		}

		private Rect GetAdBounds(WombatAdType type)
		{
			switch (type)
			{
				case WombatAdType.Web728x90:
					return new Rect(0, 0, 728, 90);
				case WombatAdType.Web500x130:
					return new Rect(0, 0, 500, 130);
				case WombatAdType.Web300x250:
					return new Rect(0, 0, 300, 250);
				case WombatAdType.Web250x250:
					return new Rect(0, 0, 250, 250);
				case WombatAdType.Web250x125:
					return new Rect(0, 0, 250, 125);
				case WombatAdType.Web292x60:
					return new Rect(0, 0, 292, 60);
				case WombatAdType.Web160x600:
					return new Rect(0, 0, 160, 600);
				case WombatAdType.Win8SmallFlag180x240:
					return new Rect(0, 0, 180, 240);
				case WombatAdType.Win8LargeFlag210x280:
					return new Rect(0, 0, 210, 280);
				case WombatAdType.Web300x600:
					return new Rect(0, 0, 300, 600);
				default:
					return new Rect(0, 0, 250, 250);
			}
		}

		private void RequestNewAd()
		{
			Wombat.WombatLib.RequestAd(AdRecieved, WombatAdType);
		}

		private void CheckInit()
		{
			if (!DidInit && !string.IsNullOrEmpty(WombatAppKey))
			{
				DidInit = true;
				// No second argument is passed to Initialize.
				Wombat.WombatLib.Initialize(WombatAppKey, null);
			}
		}

		/// <summary>
		/// Screen-off stops requests. User-present, sent after the device is unlocked, restarts
		/// them with an immediate request.
		/// </summary>
		private class ScreenReciever : BroadcastReceiver
		{
			private WombatAdView view;

			public ScreenReciever(WombatAdView view)
			{
				this.view = view;
			}

			public override void OnReceive(Context context, Intent intent)
			{
				if (intent.Action == Intent.ActionScreenOff)
				{
					view.StopAdRequests();
				}
				else if (intent.Action == Intent.ActionUserPresent)
				{
					view.StartAdRequests();
				}
			}
		}

		/// <summary>
		/// On an Amazon failure this shows the image from the current adData. showWombat ignores
		/// plain Fallback responses, so only FallbackToStandardWPBanner produces an image here.
		/// </summary>
		private class AmazonAdListener : DefaultAdListener
		{
			private WombatAdView view;

			public AmazonAdListener(WombatAdView view)
			{
				this.view = view;
			}

			public override void OnAdFailedToLoad(IAd adUnit, AdError adError)
			{
				if (!view.showingWombat)
				{
					view.showWombat().ContinueWith(t => view.showingWombat = false, System.Threading.Tasks.TaskContinuationOptions.OnlyOnFaulted);
				}
			}
		}
	}
}
