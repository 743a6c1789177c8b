/*
 * Drives a game already on the main menu with taps and checks what reaches the platform side. It
 * covers the intent that the review dialog's okay button starts, and a player name read from
 * standard input when the player info dialog's name button is tapped. Afterwards each test reads
 * the resulting settings back from AppSettingsManager.
 */
using System;
using System.IO;
using System.Linq;
using System.Threading;
using Android.Content;
using Backgammon;
using Salad;
using Xunit;

namespace GameTests
{
    /// <summary>
    /// What the game asks of Android, through the stand-ins: the review prompt's store intent and a player's name typed
    /// through XNA's Guide (read from standard input here).
    /// </summary>
    [Collection("Game")]
    public class AndroidTests : GameTestBase
    {
        /// <summary>
        /// Indexes into the DrawMode button list of whichever screen or dialog each is tapped on,
        /// so PLAYER_INFO_1 and AVATAR_2 can share the value 3.
        /// </summary>
        const int PLAY = 0, PLAYER_INFO_1 = 3, NAME = 1, AVATAR_2 = 3;

        [Fact]
        public void TheReviewPromptOpensTheAppStoreOnce()
        {
            // With eight games played and six won, the main menu starts with its review dialog
            // open, as the next assertion requires.
            AppSettingsManager.AppSettings.GamesPlayed = 8;
            AppSettingsManager.AppSettings.GamesWins = 6;
            var game = StartOnMainMenu();
            ReviewDialog review = game.MainMenu.reviewDialog;
            Assert.Same(review, game.MainMenu.ActiveChild);
            game.Settle();

            game.Tap(review, ReviewDialog.OKAY_BUTTON);

            Intent intent;
            // The list is read under a lock on itself; Last picks the intent most recently
            // started, the one from the okay tap.
            lock (Context.StartedIntents) intent = Context.StartedIntents.Last();
            Assert.Equal(Intent.ActionView, intent.Action);
            Assert.Equal("amzn://apps/android?p=" + Android.App.Application.Context.PackageName, intent.Data.ToString());
            Assert.Equal(ActivityFlags.NewTask, intent.Flags);
            Assert.True(AppSettingsManager.AppSettings.ReviewedGameAlready);
            Assert.True(game.MainMenu.ShowingRateTask);
            Assert.Null(game.MainMenu.ActiveChild);
        }

        [Fact]
        public void TheNameButtonTakesTheNameTyped()
        {
            var game = StartOnMainMenu();
            game.Tap(game.MainMenu, PLAY);
            game.Settle();
            game.Tap(game.GameSetup, PLAYER_INFO_1);
            game.Settle();
            var dialog = Assert.IsType<PlayerInfoDialog>(game.GameSetup.ActiveChild);
            // Standard input is replaced before the tap so that the name entry the button opens
            // reads this line.
            Console.SetIn(new StringReader("Mia\n"));

            game.Tap(dialog, NAME);

            // The name is not set within the tap's two frames, so this polls up to 500 times at 20
            // ms, about ten seconds, before asserting.
            for (int i = 0; i < 500 && AppSettingsManager.AppSettings.PlayerName1 != "Mia"; i++) Thread.Sleep(20);
            Assert.Equal("Mia", AppSettingsManager.AppSettings.PlayerName1);

            // an avatar picked afterwards keeps the name typed
            game.Tap(dialog, AVATAR_2);
            Assert.Equal(1, AppSettingsManager.AppSettings.AvatarIndex1);
            Assert.Equal("Mia", AppSettingsManager.AppSettings.PlayerName1);
        }
    }
}
