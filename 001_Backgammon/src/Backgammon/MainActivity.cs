/*
 * The Android entry activity: it creates the game, places its view inside a relative layout, and
 * starts the game loop. Native views such as the HTML instruction panel are added to that same
 * layout so they sit over the game. A store-opening helper and the instruction show/hide pair are
 * exposed through the static Instance for game code to call.
 */
using System;




using Android.App;
using Android.Content;
using Android.OS;
using Android.Runtime;
using Android.Views;
using Android.Widget;

using Microsoft.Xna.Framework.Graphics;

using Android.Graphics;



using Android.Graphics.Drawables;

using Android.Content.Res;

using Backgammon;

using Wombat;

using Salad;

namespace Backgammon
{
    // The default theme "@android:style/Theme.NoTitleBar.Fullscreen" will show the title bar; we want to hide it
    [Activity(Label = "Backgammon Deluxe"
        , MainLauncher = true
        , Icon = "@drawable/icon"
        , Theme = "@android:style/Theme.NoTitleBar"
        , AlwaysRetainTaskState = true
        , LaunchMode = Android.Content.PM.LaunchMode.SingleInstance
        , ScreenOrientation = Android.Content.PM.ScreenOrientation.Landscape
        , ConfigurationChanges = Android.Content.PM.ConfigChanges.Keyboard | Android.Content.PM.ConfigChanges.KeyboardHidden | Android.Content.PM.ConfigChanges.Orientation
        )]
    public class MainActivity : Microsoft.Xna.Framework.AndroidGameActivity
    {
        /// <summary>
        /// Set in OnCreate so game code can reach the running activity without holding a reference.
        /// </summary>
        public static MainActivity Instance = null;

        private int refreshFrameCheck;

        public RelativeLayout RootLayout;

        public bool AmazonAdShowing { get; private set; }

        /// <summary>
        /// The ad key is registered before the game exists, and the layout is made the content view
        /// before Run starts the game loop.
        /// </summary>
        protected override void OnCreate(Bundle bundle)
        {
            base.OnCreate(bundle);

            Instance = this;

            Com.Amazon.Device.Ads.AdRegistration.SetAppKey("YOUR_AMAZON_APP_KEY");

            RootLayout = new RelativeLayout(BaseContext);

            var g = new BackgammonGame();

            // The game exposes its Android view as a service, and it is wrapped in the relative
            // layout so other views can later overlay it.
            RootLayout.AddView(g.Services.GetService(typeof(Android.Views.View)) as View);

            SetContentView(RootLayout);
            g.Run();

            
        }

        private DateTime lastAmazonRefresh = DateTime.MinValue;

        protected override void OnStart()
        {
            base.OnStart();
        }

        protected override void OnStop()
        {

            base.OnStop();
        }

        /// <summary>
        /// The store page is opened through a view intent from the application context; starting an
        /// activity from a non-activity context requires the new-task flag.
        /// </summary>
        public void ShowMoreGames()
        {
            var goToMarket = new Intent(Intent.ActionView);
            goToMarket.SetData(Android.Net.Uri.Parse("market://details?s=Sample+Publisher"));
            goToMarket.AddFlags(ActivityFlags.NewTask);
            Android.App.Application.Context.StartActivity(goToMarket);
        }

        TextView instructionView;
        /// <summary>
        /// Renders the HTML into a scrollable text view and overlays it on the game, offset to the
        /// right by a width that scales with the draw mode.
        /// </summary>
        public void ShowInstructions(string html, DrawMode saladDrawMode)
        {
            instructionView = new TextView(ApplicationContext);

            var text = Android.Text.Html.FromHtml(html, new InstructionImageGetter(this), null);

            instructionView.SetText(text, TextView.BufferType.Spannable);

            instructionView.SetTextSize(Android.Util.ComplexUnitType.Pt, 12);
            instructionView.VerticalScrollBarEnabled = true;
            instructionView.ScrollBarStyle = ScrollbarStyles.InsideOverlay;

            // The empty state set matches any state, so it is listed last as the fallback after
            // the focused, pressed-disabled and disabled cases.
            int[][] states = new int[][] {
                new int[] { Android.Resource.Attribute.StateFocused},
                new int[] { Android.Resource.Attribute.StatePressed, -Android.Resource.Attribute.StateEnabled },
                new int[] { -Android.Resource.Attribute.StateEnabled },
                new int[] { }, // enabled
                };
            // Every state maps to white, so the text keeps one color whether focused, pressed or
            // disabled.
            int[] colors = new int[] {
                Color.White.ToArgb(),
                Color.White.ToArgb(),
                Color.White.ToArgb(),
                Color.White.ToArgb() // enabled
                };
            ColorStateList myList = new ColorStateList(states, colors);

            instructionView.SetTextColor(myList);

            // Without a scrolling movement method the text view would not scroll on touch.
            instructionView.MovementMethod = new Android.Text.Method.ScrollingMovementMethod();

            // With a scale of 1.5 this gives 112, so the left margin becomes 177 and the right
            // margin stays 65.
            int width = (int)(75f * saladDrawMode.Scale.X);

            var margin = new RelativeLayout.LayoutParams(ViewGroup.LayoutParams.MatchParent, ViewGroup.LayoutParams.MatchParent);
            margin.AddRule(LayoutRules.AlignParentTop);
            margin.AddRule(LayoutRules.AlignParentLeft);
            margin.SetMargins(65 + width, 0, 65, 0);

            RootLayout.AddView(instructionView, margin);
        }

        /// <summary>
        /// Removes the view made by the latest ShowInstructions call; the field is then cleared.
        /// </summary>
        public void HideInstructions()
        {
            RootLayout.RemoveView(instructionView);
            instructionView = null;
        }

        protected override void OnDestroy()
        {
            

            base.OnDestroy();
        }


        /// <summary>
        /// Returns null for every image source the HTML asks for.
        /// </summary>
        private class InstructionImageGetter : Java.Lang.Object, Android.Text.Html.IImageGetter
        {
            private Activity act;

            public InstructionImageGetter(Activity act)
            {
                this.act = act;
            }

            public Android.Graphics.Drawables.Drawable GetDrawable(string source)
            {
                return null;
            }
        }
    }
}
