/*
 * Drives the Backgammon game in-process through its start, main menu, game setup and settings
 * dialogs. Each test builds a TestGame, advances it by frames, taps buttons by their index on a
 * screen, and then checks which screens are visible and what AppSettingsManager has saved.
 * AppSettingsManager, MainActivity.Instance and Context.StartedIntents are static and shared by
 * every test. xUnit runs tests that share a collection one at a time, so these tests do not race
 * on that state.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Android.Content;
using Android.Widget;
using Backgammon;
using Backgammon.GameModel.Players;
using Backgammon.Screens;
using Salad;
using Xunit;

namespace GameTests
{
    /// <summary>
    /// The start, the main menu, the game setup and the settings, through the game's
    /// own classes as BackgammonGame joins them.
    /// </summary>
    [Collection("Game")]
    public class MenuTests : GameTestBase
    {
        // Button indices, in the order each screen lays them out.
        const int PLAY = 0, SOUND = 2, SETTINGS = 3, STATS = 4, HELP = 5, REVIEW = 6;

        [Fact]
        public void StartShowsTheLoadingScreenThenTheMainMenu()
        {
            // TutorialPassed is set so that the start leads to the main menu instead of the
            // tutorial game, which the next test expects on a first start.
            AppSettingsManager.AppSettings.TutorialPassed = true;
            // It is saved before the TestGame is built, so it is already on disk when the new game
            // reads its settings.
            AppSettingsManager.SaveSettings();
            var game = new TestGame();
            // After two frames, loading has not finished yet, so the loading screen must be the
            // visible one.
            game.Step(2);
            Assert.True(game["loadingScreen"].Visible);

            game.Settle();

            Assert.True(game.MainMenu.Visible && game.MainMenu.Enabled);
            Assert.False(game["loadingScreen"].Visible);
            Assert.True(AssetHelper.Loaded);
            // No player name was set, so the first name comes from loading with its default.
            Assert.Equal("Player 1", AppSettingsManager.AppSettings.PlayerName1);
        }

        [Fact]
        public void AFirstStartBeginsTheTutorialGame()
        {
            // TutorialPassed is not set here, as on a first run, so the start goes straight into a
            // tutorial game.
            var game = new TestGame();
            game.Settle();

            var model = (GameModelUI)game["gameModel"];
            Assert.True(model.Visible);
            Assert.True(model.GameInProgress && model.TutorialMode);
            Assert.False(game.MainMenu.Visible);
        }

        [Fact]
        public void PlayOpensTheGameSetupAndItsMainMenuButtonGoesBack()
        {
            var game = StartOnMainMenu();

            game.Tap(game.MainMenu, PLAY);
            game.Settle();
            Assert.True(game.GameSetup.Visible && game.GameSetup.Enabled);
            Assert.False(game.MainMenu.Visible);

            // Button 17 of the setup screen is its way back to the main menu.
            game.Tap(game.GameSetup, 17);
            game.Settle();
            Assert.True(game.MainMenu.Visible && game.MainMenu.Enabled);
        }

        [Fact]
        public void SettingsChangeTheThemeAndCheckersAndSaveThem()
        {
            var game = StartOnMainMenu();
            game.Tap(game.MainMenu, SETTINGS);
            OptionsDialog options = game.MainMenu.optionsDialog;
            Assert.Same(options, game.MainMenu.ActiveChild);

            // Button 0 of the dialog closes it, so the theme buttons start at 1. Tapping 3 stores
            // Background 2, as asserted below.
            game.Tap(options, 3);       // theme 3
            // Player 1's checker buttons start at index 5, so 5 + 3 stores FirstPlayerChecker 3.
            game.Tap(options, 5 + 3);   // player 1: red
            game.Tap(options, 9 + 3);   // player 2: red as well, taken by player 1: ignored
            // Player 2's buttons start at 9, so 9 + 2 stores SecondPlayerChecker 2, because the
            // colour tapped just before was refused.
            game.Tap(options, 9 + 2);   // player 2: brown

            // The settings are reloaded from disk, so the asserts show that each tap was saved and
            // not only kept in memory.
            AppSettingsManager.LoadSettings();
            Assert.Equal(2, AppSettingsManager.AppSettings.Background);
            Assert.Equal(3, AppSettingsManager.AppSettings.FirstPlayerChecker);
            Assert.Equal(2, AppSettingsManager.AppSettings.SecondPlayerChecker);

            game.Tap(options, 0);
            Assert.Null(game.MainMenu.ActiveChild);
            Assert.False(options.Visible);
        }

        [Fact]
        public void StatisticsShowAndClearTheCounters()
        {
            // The counters are set in memory before the game starts, so the dialog has non-zero
            // values to clear.
            AppSettingsManager.AppSettings.GamesPlayed = 4;
            AppSettingsManager.AppSettings.RoundsWins = 3;
            var game = StartOnMainMenu();
            game.Tap(game.MainMenu, STATS);
            StatsDialog stats = game.MainMenu.statsDialog;
            Assert.Same(stats, game.MainMenu.ActiveChild);

            // Button 1 asks for confirmation instead of clearing at once.
            game.Tap(stats, 1);
            Assert.True(stats.confirmDialog.Visible);
            // Back closes the confirmation as a No, so GamesPlayed keeps its 4.
            game.Back();    // No: nothing cleared
            Assert.False(stats.confirmDialog.Visible);
            Assert.Equal(4, AppSettingsManager.AppSettings.GamesPlayed);

            game.Tap(stats, 1);
            game.Tap(stats.confirmDialog, 1);   // Yes
            Assert.False(stats.confirmDialog.Visible);
            // The settings are reloaded so that the zero counters are shown to be the saved ones.
            AppSettingsManager.LoadSettings();
            Assert.Equal(0, AppSettingsManager.AppSettings.GamesPlayed);
            Assert.Equal(0, AppSettingsManager.AppSettings.RoundsWins);

            game.Tap(stats, 0);
            Assert.Null(game.MainMenu.ActiveChild);
        }

        [Fact]
        public void InstructionsShowTheirTextOverTheGameUntilBack()
        {
            var game = StartOnMainMenu();
            RelativeLayout root = MainActivity.Instance.RootLayout;
            // the activity's window, as OnCreate shows it; a shown TextView writes its text to standard output
            MainActivity.Instance.SetContentView(root);
            // The child count is taken before the dialog opens, so that closing it can be checked
            // to remove exactly what it added.
            int views = root.ChildCount;
            TextWriter stdout = Console.Out;
            var shown = new StringWriter();
            // Standard output is captured, because the stubbed TextView writes its text there when
            // it is shown.
            Console.SetOut(shown);

            game.Tap(game.MainMenu, HELP);
            // Standard output is restored right after the tap, so later output in the run is not
            // swallowed.
            Console.SetOut(stdout);
            Assert.True(game.MainMenu.instructionsDialog.Visible);
            // The instructions are added as a TextView on top of the root layout, as its last
            // child.
            Assert.IsType<TextView>(root.GetChildAt(root.ChildCount - 1));
            Assert.Contains(game.GetResourceString("InstrTitle"), shown.ToString());
            Assert.Contains(game.GetResourceString("InstrPara6"), shown.ToString());

            game.Tap(game.MainMenu.instructionsDialog, 0);
            Assert.False(game.MainMenu.instructionsDialog.Visible);
            // Closing the dialog removes its TextView again.
            Assert.Equal(views, root.ChildCount);
        }

        [Fact]
        public void ReviewOpensTheStorePage()
        {
            var game = StartOnMainMenu();
            game.Tap(game.MainMenu, REVIEW);
            // StartedIntents keeps every intent of the process, so the latest one is the one from
            // this tap.
            Intent intent = Context.StartedIntents.Last();
            Assert.Equal(Intent.ActionView, intent.Action);
            Assert.StartsWith("market://details?id=", intent.Data.ToString());
        }

        [Fact]
        public void SoundTogglesOffAndOnWithItsIcon()
        {
            var game = StartOnMainMenu();
            // The same button toggles SFXEnabled and swaps its own texture between soundoff and
            // soundon.
            game.Tap(game.MainMenu, SOUND);
            Assert.False(AppSettingsManager.SaladSettings.SFXEnabled);
            Assert.Equal("mainmenu/soundoff", game.MainMenu.DrawMode.Buttons[SOUND].ButtonTex);
            game.Tap(game.MainMenu, SOUND);
            Assert.True(AppSettingsManager.SaladSettings.SFXEnabled);
            Assert.Equal("mainmenu/soundon", game.MainMenu.DrawMode.Buttons[SOUND].ButtonTex);
        }

        [Fact]
        public void BackOnTheMainMenuExitsTheGame()
        {
            var game = StartOnMainMenu();
            // Game.Exit only sets this private field of the framework's Game class, so the test
            // reads the field by reflection.
            var shouldExit = typeof(Microsoft.Xna.Framework.Game).GetField("_shouldExit", BindingFlags.NonPublic | BindingFlags.Instance);
            game.Back();
            Assert.True((bool)shouldExit.GetValue(game));   // Game.Exit() was called: the next frame ends the run
        }

        [Fact]
        public void GameSetupTakesEachChoiceByItsRules()
        {
            var game = StartOnMainMenu();
            game.Tap(game.MainMenu, PLAY);
            game.Settle();
            GameSetup setup = game.GameSetup;
            AppSettings s = AppSettingsManager.AppSettings;

            game.Tap(setup, 2);             // two players
            Assert.Equal(2, s.PlayerCount);
            // With two players the difficulty buttons do not take taps, so Difficulty stays Easy.
            game.Tap(setup, 7);             // Hard: greyed out with two players
            Assert.Equal(AIDifficulty.Easy, s.Difficulty);
            game.Tap(setup, 1);             // one player
            // The same tap works once one player is chosen.
            game.Tap(setup, 7);
            Assert.Equal(AIDifficulty.Hard, s.Difficulty);
            Assert.Equal("gamesetup/hardbuttonpressed", setup.DrawMode.Buttons[7].ButtonTex);

            // The match still plays to one point, so the cube refuses to turn on.
            game.Tap(setup, 15);            // the cube: off for a one-point match
            Assert.False(s.DoublingCube);
            game.Tap(setup, 10);            // play to 3
            Assert.Equal(3, s.ScoreToPlayTo);
            game.Tap(setup, 16);            // Crawford: only with the cube
            Assert.False(s.CrawfordRule);
            // After the match is set to 3 points, the cube turns on. Crawford, refused at 16 while
            // the cube was off, then takes.
            game.Tap(setup, 15);
            Assert.True(s.DoublingCube);
            game.Tap(setup, 16);
            Assert.True(s.CrawfordRule);

            // The hint flag is private, so it is read by reflection.
            var hint = typeof(GameSetup).GetField("doublingCubeHintShow", BindingFlags.NonPublic | BindingFlags.Instance);
            game.Tap(setup, 18);            // the cube's ? shows its hint, and hides it again
            Assert.True((bool)hint.GetValue(setup));
            game.Tap(setup, 18);
            Assert.False((bool)hint.GetValue(setup));

            game.Tap(setup, 3);             // player 1's name and avatar
            Assert.IsType<PlayerInfoDialog>(setup.ActiveChild);
        }

        [Fact]
        public void SettingsAndTheGameInProgressAreSavedAndLoadedBack()
        {
            var game = StartOnMainMenu();
            var model = (GameModelUI)game["gameModel"];
            // a data folder that does not exist yet, as on a new machine
            string data = Path.Combine(Environment.GetEnvironmentVariable("XDG_DATA_HOME"), "new");
            // Pointing XDG_DATA_HOME at a folder that does not exist checks that saving creates
            // it, along with the Salad subfolder asserted below.
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", data);
            AppSettingsManager.AppSettings.PlayerCount = 2;
            AppSettingsManager.AppSettings.PlayerName2 = "Dina";
            AppSettingsManager.AppSettings.ScoreToPlayTo = 5;
            AppSettingsManager.SaladSettings.SFXEnabled = false;
            // A new game is started so that there is a game in progress for SaveGameProgress to
            // store.
            model.NewGame();

            game.SaveGameProgress();
            // The name is cleared in memory, so "Dina" can only come back from the saved file.
            AppSettingsManager.AppSettings.PlayerName2 = null;
            AppSettingsManager.LoadSettings();

            Assert.True(File.Exists(Path.Combine(data, "Salad", "AppSettings.xml")));
            Assert.Equal("Dina", AppSettingsManager.AppSettings.PlayerName2);
            Assert.False(AppSettingsManager.SaladSettings.SFXEnabled);
            // A fresh GameModelUI is built and loaded from CurrentGameData, so its state can only
            // come from what was saved.
            var loaded = new GameModelUI(game);
            loaded.LoadSettings(AppSettingsManager.AppSettings.CurrentGameData);
            Assert.True(loaded.GameInProgress);
            Assert.Equal(5, loaded.ScoreToPlayTo);
            Assert.Equal(model.modelState, loaded.modelState);
        }

        [Fact]
        public void EveryResourceStringIsThere()
        {
            var game = new TestGame();
            Assert.Equal("Play", game.GetResourceString("PlayButton"));
            // Each string property of AppResources is read with a null target. The property name
            // is the failure message, so the test names the missing key.
            foreach (var p in typeof(Backgammon.Resources.AppResources).GetProperties().Where(p => p.PropertyType == typeof(string)))
                Assert.False(string.IsNullOrEmpty((string)p.GetValue(null)), p.Name);
        }
    }
}
