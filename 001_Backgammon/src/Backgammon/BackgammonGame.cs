using System;
using System.Collections.Generic;
using System.Linq;

using Microsoft.Xna.Framework;

using Salad;

using Backgammon.GameModel;
using Backgammon.GameModel.Players;

using Wombat;

namespace Backgammon
{
    public class BackgammonGame : SaladGame
    {
        public static Color TextColor = new Color(251, 216, 187);
        public static Color TitleColor = new Color(252, 228, 22);

        private List<Asset> Assets;

        /// <summary>
        /// Registers the screens, shows the loading screen and queues the load steps, which end on
        /// the main menu or the board.
        /// </summary>
        public BackgammonGame()
        {
            this["loadingScreen"] = new LoadingScreen(this);
            this["mainMenu"] = new MainMenu(this);
            this["gameSetup"] = new GameSetup(this);
            this["gameModel"] = new GameModelUI(this);
            StartTransition("loadingScreen");
            AddLoadStep(LoadSavedGame);
            AddLoadStep(SetupElbeRex);
        }

        /// <summary>
        /// Clearing the flag lets the rating prompt try once more after each resume.
        /// </summary>
        protected override void OnActivated(object sender, EventArgs args)
        {
            base.OnActivated(sender, args);
            // Called when the game comes back into view or getting focus.

            if (this["mainMenu"] != null)
            {
                ((MainMenu)this["mainMenu"]).ShowingRateTask = false; // allows us to try to show the rater on resume, once
            }
        }

        protected override void OnDeactivated(object sender, EventArgs args)
        {
            base.OnDeactivated(sender, args);
            // Called when the game goes out of view or loses focus.

            if (!AssetHelper.Loaded)
                return;

            SaveGameProgress();
        }

        /// <summary>
        /// Closing the window saves the game as losing focus does.
        /// </summary>
        protected override void OnExiting(object sender, ExitingEventArgs args)
        {
            base.OnExiting(sender, args);
            OnDeactivated(sender, args);
        }

        public void SaveGameProgress()
        {
            AppSettingsManager.AppSettings.StartOnGameScreen = false;
            AppSettingsManager.AppSettings.CurrentGameData.Clear();

            GameModelUI gameModel = (GameModelUI)this["gameModel"];

            // Saves when the board is showing or a game is still unfinished. It reopens on the
            // board only in the first case.
            if (gameModel.Enabled && gameModel.Visible || gameModel.GameInProgress)
            {
                // About to leave the game screen, save game state
                gameModel.SaveSettings(AppSettingsManager.AppSettings.CurrentGameData);

                if (gameModel.Enabled && gameModel.Visible)
                    AppSettingsManager.AppSettings.StartOnGameScreen = true;
            }

            AppSettingsManager.SaveSettings();
        }

        private static void LoadSavedGame(SaladGame game, Microsoft.Xna.Framework.Content.ContentManager content)
        {
            // Restore settings
            bool begunGame = false;

            AppSettingsManager.LoadSettings();

            if (String.IsNullOrEmpty(AppSettingsManager.AppSettings.PlayerName1))
                AppSettingsManager.AppSettings.PlayerName1 = game.GetResourceString("Player1");

            if (String.IsNullOrEmpty(AppSettingsManager.AppSettings.PlayerName2))
                AppSettingsManager.AppSettings.PlayerName2 = game.GetResourceString("Player2");

            // set the correct background from the corresponding menu option
            game.SetBackgroundImage("background" + AppSettingsManager.AppSettings.BackgroundStyleIndex);

            // load the correct background for the GameModel ahead of time
            AssetHelper.Demand("gamemodel/board" + AppSettingsManager.AppSettings.Background);

            GameModelUI gameModel = (GameModelUI)game["gameModel"];

            // A first-time player goes straight into a new game instead of the menu.
            if (!AppSettingsManager.AppSettings.TutorialPassed && !AppSettingsManager.AppSettings.TutorialStarted)
            {
                // If user hasn't passed the tutorial (or started the tutorial), start it
                gameModel.NewGame();
                game.StartTransition("gameModel");
                begunGame = true;
            }
            else
            {
                try
                {
                    gameModel.LoadSettings(AppSettingsManager.AppSettings.CurrentGameData);

                    // Saved game data is cleared once loaded, so it is applied a single time.
                    AppSettingsManager.AppSettings.CurrentGameData.Clear();
                    if (AppSettingsManager.AppSettings.StartOnGameScreen)
                    {
                        game.StartTransition("gameModel");
                        begunGame = true;
                        AppSettingsManager.AppSettings.StartOnGameScreen = false;
                    }
                }
                catch (Exception)
                {
                    gameModel.GameInProgress = false;
                    AppSettingsManager.AppSettings.StartOnGameScreen = false;
                }
            }
            if (!begunGame)
                game.StartTransition("mainMenu");
        }

        private static void SetupElbeRex(SaladGame game, Microsoft.Xna.Framework.Content.ContentManager content)
        {
            Wombat.WombatLib.Initialize("YOUR_WOMBAT_APP_KEY", null);
        }
    }
    public static class Experiments
    {
        public static AdUnitSize AdUnitSizeExperiment = AdUnitSize.Default300x250;

        public enum AdUnitSize
        {
            Default300x250,
            Vertical160x600,
            Square250x250,
            Wide300x600
        }

        public static InitialDifficulty InitialDifficultyExperiment = InitialDifficulty.DefaultEasy;

        public enum InitialDifficulty
        {
            DefaultEasy,
            Medium,
            Hard
        }

        public static RollAdjustment RollAdjustmentExperiment = RollAdjustment.DefaultNone;

        public enum RollAdjustment
        {
            DefaultNone,
            BestOfTwoForPlayer,
            BestOfOnePointFiveForPlayer,
            WorstOfTwoForAI
        }
    }
}
