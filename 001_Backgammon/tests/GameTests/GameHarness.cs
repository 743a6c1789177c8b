using System;
using System.Collections.Generic;
using System.IO;
using Android.App;
using Android.Widget;
using Backgammon;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Input.Touch;
using Salad;
using Xunit;

namespace GameTests
{
    [CollectionDefinition("Game", DisableParallelization = true)]
    public class GameCollection
    {
    }

    /// <summary>
    /// The game as MainActivity builds it, run frame by frame without a window: taps and the back
    /// key are handed in instead of read from the mouse and keyboard.
    /// </summary>
    public class TestGame : BackgammonGame
    {
        private TouchCollection touches = new TouchCollection();
        private bool back;
        private TimeSpan total;

        /// <summary>
        /// Every game the tests started, kept for the whole run as the one game of a program is: a game left to the
        /// garbage collector has MonoGame's finalizers destroy its window and quit SDL on the finalizer thread, under
        /// a later test's game; disposing one shuts the sound down under the sounds AssetHelper keeps.
        /// </summary>
        private static readonly List<TestGame> started = new List<TestGame>();

        public TestGame()
        {
            started.Add(this);
        }

        protected override TouchCollection ReadTouches() => touches;
        protected override Vector2? ReadPointer() => null;
        protected override bool ReadBackButton() => back;

        public void Step(int frames = 1)
        {
            for (int i = 0; i < frames; i++)
            {
                var elapsed = TimeSpan.FromSeconds(1 / 60.0);
                total += elapsed;
                Update(new GameTime(total, elapsed));
            }
        }

        /// <summary>
        /// Runs until no transition or load step is left.
        /// </summary>
        public void Settle() => Step(90);

        public void Tap(SaladGameComponent component, int button)
        {
            DrawMode mode = component.DrawMode;
            Vector2 screen = mode.Buttons[button].Center * mode.Scale + mode.Offset;
            touches = new TouchCollection(new[] { new TouchLocation(1, TouchLocationState.Pressed, screen) });
            Step();
            touches = new TouchCollection();
            Step();
        }

        public void Back()
        {
            back = true;
            Step();
            back = false;
            Step();
        }

        public MainMenu MainMenu => (MainMenu)this["mainMenu"];
        public GameSetup GameSetup => (GameSetup)this["gameSetup"];
    }

    /// <summary>
    /// Gives each test its own settings folder (XDG_DATA_HOME), the activity the game runs in,
    /// and no ad server but a closed local port.
    /// </summary>
    public abstract class GameTestBase : IDisposable
    {
        private readonly string folder = Path.Combine(Path.GetTempPath(), "gametests-" + Guid.NewGuid().ToString("N"));

        protected GameTestBase()
        {
            Directory.CreateDirectory(folder);
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", folder);
            Environment.SetEnvironmentVariable("WOMBAT_SERVER_URL", "http://127.0.0.1:9");
            MainActivity.Instance = new MainActivity { RootLayout = new RelativeLayout(Application.Context) };
            AppSettingsManager.LoadSettings();
        }

        /// <summary>
        /// A game started as after an earlier run that passed the tutorial: on the main menu.
        /// </summary>
        protected static TestGame StartOnMainMenu()
        {
            AppSettingsManager.AppSettings.TutorialPassed = true;
            AppSettingsManager.SaveSettings();
            var game = new TestGame();
            game.Settle();
            return game;
        }

        public void Dispose()
        {
            Directory.Delete(folder, true);
        }
    }
}
