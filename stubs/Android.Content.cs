// Stands in for Mono.Android's Android.Content, Android.Content.PM and Android.Content.Res: the application context,
// intents (StartActivity records them instead of starting anything), broadcast receivers, package info, colour lists.
using System;
using System.Collections.Generic;
using Android.Content.PM;

namespace Android.Content
{
    public class Context
    {
        /// <summary>Every intent handed to StartActivity, in order; nothing else is started.</summary>
        public static readonly List<Intent> StartedIntents = new List<Intent>();

        public ContentResolver ContentResolver { get; } = new ContentResolver();
        public Context ApplicationContext => Android.App.Application.Context;
        public PackageManager PackageManager { get; } = new PackageManager();
        /// <summary>
        /// This package name is fixed, whereas Android gives the running app's own package name.
        /// </summary>
        public string PackageName => "com.example.backgammon";

        /// <summary>No broadcasts are sent here, so a receiver is never called.</summary>
        public Intent RegisterReceiver(BroadcastReceiver receiver, IntentFilter filter)
        {
            return null;
        }

        public void UnregisterReceiver(BroadcastReceiver receiver) { }

        public void StartActivity(Intent intent)
        {
            lock (StartedIntents) StartedIntents.Add(intent);
            Console.Error.WriteLine("StartActivity: " + intent);
        }
    }

    public class ContentResolver { }

    [Flags]
    public enum ActivityFlags
    {
        NewTask = 0x10000000
    }

    public class Intent
    {
        public const string ActionView = "android.intent.action.VIEW";
        public const string ActionScreenOff = "android.intent.action.SCREEN_OFF";
        public const string ActionUserPresent = "android.intent.action.USER_PRESENT";

        public Intent(string action) { Action = action; }
        public Intent(string action, Android.Net.Uri uri) { Action = action; Data = uri; }

        public string Action { get; }
        public Android.Net.Uri Data { get; private set; }
        public ActivityFlags Flags { get; private set; }

        public Intent AddFlags(ActivityFlags flags) { Flags |= flags; return this; }
        public Intent SetData(Android.Net.Uri data) { Data = data; return this; }

        public override string ToString() => Action + " " + Data + " " + Flags;
    }

    public class IntentFilter
    {
        public IntentFilter(string action) { }
        public void AddAction(string action) { }
    }

    public abstract class BroadcastReceiver
    {
        public abstract void OnReceive(Context context, Intent intent);
    }
}

namespace Android.Content.PM
{
    [Flags]
    public enum ConfigChanges { Keyboard = 0x10, KeyboardHidden = 0x20, Orientation = 0x80 }
    public enum LaunchMode { SingleInstance = 3 }
    public enum ScreenOrientation { Landscape = 0 }

    public class PackageManager
    {
        /// <summary>
        /// Both arguments are ignored, and version 1.0 with code 1 is always returned. Android
        /// instead throws NameNotFoundException for a package that is not installed.
        /// </summary>
        public PackageInfo GetPackageInfo(string packageName, int flags) => new PackageInfo();
    }

    public class PackageInfo
    {
        public int VersionCode = 1;
        public string VersionName = "1.0";
    }
}

namespace Android.Content.Res
{
    public class ColorStateList
    {
        public ColorStateList(int[][] states, int[] colors) { }
    }
}
