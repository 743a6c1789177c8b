// Stands in for Mono.Android's Android.App (Activity, ActivityAttribute, Application) and for the activity's UI thread.
// There is no Android host here: a host creates the activity and calls PerformCreate, as Android does after it builds one.
using System;
using System.Collections.Concurrent;
using System.Threading;
using Android.Content;
using Android.OS;
using Android.Views;

namespace Android.App
{
    public class Activity : Context
    {
        private View contentView;

        public Context BaseContext => Application.Context;

        /// <summary>What Android does when it starts the activity: calls OnCreate.</summary>
        public void PerformCreate(Bundle savedInstanceState)
        {
            OnCreate(savedInstanceState);
        }

        protected virtual void OnCreate(Bundle savedInstanceState) { }
        protected virtual void OnStart() { }
        protected virtual void OnStop() { }
        protected virtual void OnDestroy() { }

        public void RunOnUiThread(Action action)
        {
            UiThread.Run(action);
        }

        /// <summary>Puts the view into the activity's (visible) window, which attaches it and its children.</summary>
        public void SetContentView(View view)
        {
            lock (UiThread.Lock)
            {
                if (contentView != null && contentView.IsAttachedToWindow) contentView.DispatchDetachedFromWindow();
                contentView = view;
                view.DispatchAttachedToWindow();
            }
        }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class ActivityAttribute : Attribute
    {
        public string Label { get; set; }
        public bool MainLauncher { get; set; }
        public string Icon { get; set; }
        public string Theme { get; set; }
        public bool AlwaysRetainTaskState { get; set; }
        public Android.Content.PM.LaunchMode LaunchMode { get; set; }
        public Android.Content.PM.ScreenOrientation ScreenOrientation { get; set; }
        public Android.Content.PM.ConfigChanges ConfigurationChanges { get; set; }
    }

    public static class Application
    {
        public static Context Context { get; } = new Context();
    }

    /// <summary>
    /// The UI thread: whoever holds Lock (view tree changes take it). Work posted from other threads runs in order on one
    /// thread under Lock; from inside it runs at once, as RunOnUiThread does on Android's UI thread.
    /// </summary>
    internal static class UiThread
    {
        internal static readonly object Lock = new object();
        private static readonly BlockingCollection<Action> posted = new BlockingCollection<Action>();
        private static Thread thread;

        internal static void Run(Action action)
        {
            if (Monitor.IsEntered(Lock))
            {
                action();
                return;
            }
            lock (posted)
            {
                if (thread == null)
                {
                    thread = new Thread(Loop) { IsBackground = true, Name = "UI thread" };
                    thread.Start();
                }
            }
            posted.Add(action);
        }

        private static void Loop()
        {
            foreach (Action action in posted.GetConsumingEnumerable())
            {
                lock (Lock)
                {
                    try { action(); }
                    catch (Exception e) { Console.Error.WriteLine(e); }
                }
            }
        }
    }
}
