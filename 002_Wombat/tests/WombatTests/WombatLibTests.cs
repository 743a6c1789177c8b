/*
 * Tests WombatLib against the ad server that the AdServer fixture runs: session start, ad
 * requests, WombatAdView with its Amazon fallback, click reporting, experiment options, and
 * requests made with the server down. The library's state lasts as long as the process, so the
 * ByName orderer runs the tests in the order of their letter prefixes. A must find no session yet,
 * and E stops the shared server, so E comes last. RequestAd turns the library's callback into a
 * Task. StartSession waits until IsSessionReady.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using Android.App;
using Android.Content;
using Android.Graphics.Drawables;
using Android.Views;
using Android.Widget;
using Com.Amazon.Device.Ads;
using Wombat;
using WombatLib;
using Xunit;

namespace WombatTests
{
    /// <summary>
    /// Experiment 3 with options 0, 1 and 2 is sent as "3_0-1-2-.", as test D expects.
    /// </summary>
    [WombatExperiment(3)]
    public enum RollExperiment { [WombatExperimentOption(0)] Normal, [WombatExperimentOption(1)] Better, [WombatExperimentOption(2)] Worst }

    [WombatExperiment(7)]
    public enum SizeExperiment { [WombatExperimentOption(0)] Small, [WombatExperimentOption(1)] Large }

    public static class TestExperiments
    {
        /// <summary>
        /// These defaults are what the library overwrites with the server's choice. Test D expects
        /// Worst and Large.
        /// </summary>
        public static RollExperiment Roll = RollExperiment.Normal;
        public static SizeExperiment Size = SizeExperiment.Small;
    }

    [TestCaseOrderer("WombatTests.ByName", "WombatTests")]
    public class WombatLibTests : IClassFixture<AdServer>
    {
        private const string Key = "test-app-key";
        private readonly AdServer server;

        public WombatLibTests(AdServer server)
        {
            this.server = server;
        }

        private static Task<AdData> RequestAd(WombatAdType type)
        {
            // RunContinuationsAsynchronously keeps code awaiting the task from running inside the
            // library's callback.
            var answer = new TaskCompletionSource<AdData>(TaskCreationOptions.RunContinuationsAsynchronously);
            // SetResult is the callback. A second answer to the same request would throw from
            // SetResult.
            Wombat.WombatLib.RequestAd(answer.SetResult, type);
            return answer.Task;
        }

        private static void StartSession(string key, Type experiments = null)
        {
            Wombat.WombatLib.Initialize(key, experiments);
            // The session starts in the background, so this polls for up to 15 seconds through
            // Wait.Until.
            Wait.Until(() => Wombat.WombatLib.IsSessionReady);
        }

        /// <summary>A view in a root layout that is in the activity's window, as the main menu places it.</summary>
        private static WombatAdView ShowAdView(WombatAdType type, out RelativeLayout root)
        {
            // The view goes into a layout that is in the activity's window, so it is attached and
            // starts loading.
            var activity = new Activity();
            root = new RelativeLayout(activity);
            activity.SetContentView(root);
            var view = new WombatAdView(activity) { WombatAdType = type, WombatAppKey = Key };
            root.AddView(view, new RelativeLayout.LayoutParams(315, 420));
            return view;
        }

        /// <summary>
        /// This gives null when the group has no child of type T and throws when it has more than
        /// one.
        /// </summary>
        private static T Child<T>(ViewGroup group) where T : View
            => Enumerable.Range(0, group.ChildCount).Select(group.GetChildAt).OfType<T>().SingleOrDefault();

        // Runs first: only a process that has had no session yet queues its ad requests.
        [Fact]
        public async Task A_SessionStartAnswersTheAdRequestQueuedBeforeIt()
        {
            // No session exists yet in this process, so the request waits instead of being
            // answered.
            Task<AdData> queued = RequestAd(WombatAdType.Win8LargeFlag210x280);
            Assert.False(queued.IsCompleted);

            Wombat.WombatLib.Initialize(Key);
            AdData ad = await queued.WaitAsync(TimeSpan.FromSeconds(15));

            Assert.True(Wombat.WombatLib.IsSessionReady);
            string session = server.WaitForLog("GET /session?");
            // The stubbed PackageInfo holds version name 1.0 and code 1, the pair that appversion
            // carries here.
            Assert.Contains("appkey=" + Key + "&platform=4&version=win8xaml&appversion=1.0-1&country=", session);
            Assert.Equal(ResponseType.StandardWPBanner, ad.ResponseType);
            Assert.Equal(server.Url + "/banner/17.png", ad.ImageUrl);
            Assert.Equal("com.example.ad17", ad.MarketId);
            // The first query parameter of the ad request, taken between "?" and the first "&",
            // must appear in the ad's click URL.
            Assert.Contains(server.WaitForLog("GET /adrequest?").Split('&')[0].Split('?')[1], ad.ClickUrl);
        }

        [Fact]
        public void B_AdViewShowsTheBannerAndFallsBackToAmazon()
        {
            StartSession(Key);
            // 300x250: the server leaves it to Amazon first (type 4); Amazon has no ad, so the banner shows.
            WombatAdView view = ShowAdView(WombatAdType.Web300x250, out RelativeLayout root);
            Wait.Until(() => Child<ImageView>(view)?.Drawable != null);

            Assert.True(view.showingWombat);
            Assert.Equal(ViewStates.Gone, Child<AdLayout>(view).Visibility);
            // The banner is a TransitionDrawable of two bitmaps. Each one's edge pixel is compared
            // with the colour the server draws.
            var frames = (TransitionDrawable)Child<ImageView>(view).Drawable;
            var top = ((BitmapDrawable)frames.GetDrawable(0)).Bitmap;
            var bottom = ((BitmapDrawable)frames.GetDrawable(1)).Bitmap;
            Assert.Equal((300, 250), (top.Width, top.Height));
            Assert.Equal(unchecked((int)0xFF2040C0), top.GetPixel(150, 249));
            Assert.Equal(unchecked((int)0xFFF09020), bottom.GetPixel(150, 0));

            // 600x90: no banner on the server, so only the Amazon view is tried and nothing shows.
            WombatAdView fallback = ShowAdView(WombatAdType.Web600x90, out RelativeLayout root2);
            // Only the Amazon view is added, and it has no ad.
            Wait.Until(() => fallback.ChildCount == 1);
            Assert.NotNull(Child<AdLayout>(fallback));
            Assert.False(fallback.showingWombat);

            root.RemoveView(view);
            root2.RemoveView(fallback);
            // Removing the view from its root leaves it with no children.
            Assert.Equal(0, view.ChildCount);
        }

        [Fact]
        public async Task C_AReceiverThatThrowsOnItsAdIsNotAnsweredAgainWithAFallback()
        {
            StartSession(Key);
            var answers = new System.Collections.Concurrent.ConcurrentQueue<ResponseType>();

            // The receiver records its answer and then throws, so any second answer would show up
            // as a second entry.
            Wombat.WombatLib.RequestAd(ad => { answers.Enqueue(ad.ResponseType); throw new InvalidOperationException(); },
                WombatAdType.Win8LargeFlag210x280);
            Wait.Until(() => !answers.IsEmpty);
            // The half-second pause gives a fallback answer time to arrive if one were sent.
            await Task.Delay(500);

            Assert.Equal(new[] { ResponseType.StandardWPBanner }, answers);
        }

        [Fact]
        public void C_TouchOnTheBannerReportsTheClickAndOpensTheStore()
        {
            StartSession(Key);
            WombatAdView view = ShowAdView(WombatAdType.Win8LargeFlag210x280, out RelativeLayout root);
            Wait.Until(() => Child<ImageView>(view)?.Drawable != null);

            view.OnTouchEvent(MotionEvent.Obtain(0, 0, MotionEventActions.Down, 10, 10, 0));

            Assert.Contains("type=17", server.WaitForLog("click"));
            Intent intent;
            // The lock is needed because StartActivity adds to this list under the same lock from
            // other threads.
            lock (Context.StartedIntents) intent = Context.StartedIntents.Last();
            Assert.Equal(Intent.ActionView, intent.Action);
            Assert.Equal("market://details?id=com.example.ad17", intent.Data.ToString());
            // Equal on the flags means NewTask must be the only flag set.
            Assert.Equal(ActivityFlags.NewTask, intent.Flags);
            root.RemoveView(view);
        }

        [Fact]
        public void D_ExperimentOptionsAreSentAndTheServersChoiceIsApplied()
        {
            // A new key and an experiments type give a session request that the log can pick out
            // by its key.
            StartSession("experiments-key", typeof(TestExperiments));

            // Experiment 7 with options 0 and 1 follows as "7_0-1-.", after experiment 3.
            Assert.Contains("&exp=3_0-1-2-.7_0-1-.&", server.WaitForLog("appkey=experiments-key"));
            Assert.Equal(RollExperiment.Worst, TestExperiments.Roll);
            Assert.Equal(SizeExperiment.Large, TestExperiments.Size);
        }

        // Runs last: it stops the server.
        [Fact]
        public async Task E_WithoutTheServerEveryAdRequestFallsBackAtOnce()
        {
            // The server is stopped first, so no session can be reached.
            server.Stop();
            StartSession("unreachable-key");

            Task<AdData> answer = RequestAd(WombatAdType.Win8LargeFlag210x280);

            // The answer is already complete before any await, so the fallback is given at once
            // and not after a timeout.
            Assert.True(answer.IsCompleted);
            AdData ad = await answer;
            Assert.Equal(ResponseType.Fallback, ad.ResponseType);
            Assert.Equal("Cannot connect to elberex", ad.ErrorMessage);
        }
    }
}
