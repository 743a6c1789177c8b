/*
 * Collects device identity on Android when it is constructed. The user id comes from the Android
 * secure ID setting, or from a random 32-character string when that is unavailable or blank. The
 * app version comes from package info, the region from the default Java locale, and the platform
 * is fixed.
 */
using System;

namespace Wombat
{
    /// <summary>
    /// Stores the state of the WombatLib.
    /// </summary>
    public sealed class WombatState
    {
        public static int CUR_VERSION = 1;

        /// <summary>
        /// Copies CUR_VERSION at construction, so later changes to the static field affect only new
        /// instances.
        /// </summary>
        public int Version = CUR_VERSION;
        public string UserId;
        public PlatformType Platform;
        public string AppVersion;
        public string Region;

        public WombatState()
        {
            Random rand = new Random();

            // setup user id
            string userId = null;
            try
            {
                // Any exception is swallowed and leaves userId null, which the next check
                // replaces.
                userId = global::Android.Provider.Settings.Secure.GetString(global::Android.App.Application.Context.ContentResolver, global::Android.Provider.Settings.Secure.AndroidId);
            }
            catch
            {
            }
            if (userId == null || userId.Trim().Length == 0)
            {
                userId = "";
                const string test = "abcdefghijklmnopqrstuvwxyz0123456789";
                // Picks 32 characters from the 36-character alphabet, one Random call per
                // character.
                for (int i = 0; i < 32; ++i)
                {
                    userId += test[rand.Next(test.Length)];
                }
            }
            UserId = userId;

            // setup app version
            global::Android.Content.PM.PackageInfo packageInfo = global::Android.App.Application.Context.PackageManager.GetPackageInfo(global::Android.App.Application.Context.PackageName, 0);
            // A versionName of "1.2" with versionCode 7 gives "1.2-7"; this call is not wrapped,
            // so a failure leaves the constructor.
            AppVersion = packageInfo.VersionName + "-" + packageInfo.VersionCode;

            // setup region
            string region = "en-US";
            try
            {
                // Uses three-letter codes, for example "USA-eng"; "en-US" stays only if the lookup
                // throws.
                region = Java.Util.Locale.Default.ISO3Country + "-" + Java.Util.Locale.Default.ISO3Language;
            }
            catch
            {
            }
            Region = region;

            Platform = PlatformType.AndroidAmazon;
        }
    }

    public enum PlatformType
    {
        WindowsPhone7,
        WindowsPhone7Emulator,
        Windows8,
        Windows8Emulator,
        AndroidAmazon,
        AndroidGooglePlay
    }
}
