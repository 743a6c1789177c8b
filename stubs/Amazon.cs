// Stands in for the Amazon Mobile Ads SDK (Com.Amazon.Device.Ads): an ad view that never has an ad, so every LoadAd
// reports to its listener that it failed to load.
using Android.App;
using Android.Views;

namespace Com.Amazon.Device.Ads
{
    public static class AdRegistration
    {
        public static void SetAppKey(string appKey) { }
    }

    public sealed class AdSize
    {
        public static readonly AdSize SIZE300x250 = new AdSize();
        public static readonly AdSize SIZE600x90 = new AdSize();
    }

    public interface IAd { }

    public class AdError { }

    public class DefaultAdListener
    {
        public virtual void OnAdFailedToLoad(IAd ad, AdError error) { }
    }

    public class AdLayout : View, IAd
    {
        private DefaultAdListener listener;

        public AdLayout(Activity activity, AdSize adSize) : base(activity) { }

        public void SetListener(DefaultAdListener listener) { this.listener = listener; }

        public bool LoadAd()
        {
            listener?.OnAdFailedToLoad(this, new AdError());
            return true;
        }

        public void Destroy() { }
    }
}
