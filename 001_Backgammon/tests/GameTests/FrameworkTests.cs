/*
 * Checks how screens and their child dialogs share input on a game started at the main menu. A
 * transition disables both screens until the new one has faded in, and an open child takes the
 * taps and back key from its parent. A fading child ignores input until it is fully shown, and a
 * hidden button ignores taps. Each test uses only taps, back presses and frame steps.
 */
using Backgammon;
using Salad;
using Xunit;

namespace GameTests
{
    /// <summary>
    /// The Salad framework's rules the screens rest on: transitions, child dialogs, button states
    /// and assets loaded on demand.
    /// </summary>
    [Collection("Game")]
    public class FrameworkTests : GameTestBase
    {
        /// <summary>
        /// Indexes into the main menu's DrawMode button list.
        /// </summary>
        const int PLAY = 0, RESUME = 1, STATS = 4;

        [Fact]
        public void ATransitionTakesNoInputAndEnablesTheNewScreenOnlyOnceFadedIn()
        {
            var game = StartOnMainMenu();
            game.StartTransition("gameSetup");
            Assert.True(game.IsTransitioning);
            Assert.False(game.MainMenu.Enabled);

            game.Tap(game.MainMenu, STATS);
            Assert.Null(game.MainMenu.ActiveChild);

            // Twenty frames in, the new screen is drawn but still disabled and the old one is
            // hidden; Settle's 90 frames finish the transition and enable it.
            game.Step(20);
            Assert.True(game.GameSetup.Visible);
            Assert.False(game.GameSetup.Enabled);
            Assert.False(game.MainMenu.Visible);
            game.Settle();
            Assert.True(game.GameSetup.Enabled);
            Assert.False(game.IsTransitioning);
        }

        [Fact]
        public void AnOpenChildTakesTheTapsAndTheBackKeyInsteadOfItsParent()
        {
            var game = StartOnMainMenu();
            game.Tap(game.MainMenu, STATS);
            var stats = game.MainMenu.statsDialog;

            game.Tap(game.MainMenu, PLAY);      // under the dialog: not the menu's
            game.Settle();
            Assert.True(game.MainMenu.Enabled && game.MainMenu.Visible);
            Assert.Same(stats, game.MainMenu.ActiveChild);

            // Button 1 of the stats dialog opens its confirm dialog, a child of the child, so the
            // first back press closes only that one.
            game.Tap(stats, 1);
            game.Back();                        // closes the innermost only
            Assert.False(stats.confirmDialog.Visible);
            Assert.Same(stats, game.MainMenu.ActiveChild);
            game.Back();
            Assert.Null(game.MainMenu.ActiveChild);
        }

        [Fact]
        public void AChildFadingInTakesInputOnlyOnceFadedIn()
        {
            var game = StartOnMainMenu();
            game.Tap(game.MainMenu, PLAY);
            game.Settle();
            game.Tap(game.GameSetup, 3);        // the player's avatar: fades in

            var info = game.GameSetup.ActiveChild;
            Assert.True(info.Visible);
            Assert.False(info.Enabled);
            game.Settle();
            Assert.True(info.Enabled);
        }

        [Fact]
        public void AnInvisibleButtonThatCannotBeTappedIgnoresTaps()
        {
            var game = StartOnMainMenu();
            var model = (GameModelUI)game["gameModel"];

            // With GameInProgress false the resume button is hidden, so this tap leaves the main
            // menu showing.
            game.Tap(game.MainMenu, RESUME);    // no game in progress: hidden
            game.Settle();
            Assert.True(game.MainMenu.Visible);

            // Once a game is marked in progress, the same tap brings the board up, visible and
            // enabled.
            model.GameInProgress = true;
            game.Tap(game.MainMenu, RESUME);
            game.Settle();
            Assert.True(model.Visible && model.Enabled);
        }
    }
}
