using System.Collections.Generic;
using Microsoft.Xna.Framework;
using Salad;
using Backgammon.GameModel;

namespace Backgammon
{
    /// <summary>
    /// The board screen over the game model. Only the members its callers need so far: the board,
    /// the dice animation and the dialogs are still to be written.
    /// </summary>
    public class GameModelUI : Backgammon.GameModel.GameModel
    {
        public Vector2 BoardCenter;
        public bool IsDiceRolling;
        public int diceFrameCounter;
        public List<int> animatedDices = new List<int>();
        public bool showTutorialInfo;
        public InitialRollDialog initialRollDialog;
        public TakeOrDropDialog takeOrDropDialog;

        public GameModelUI(SaladGame game) : base(game)
        {
        }

        public void RollDice()
        {
        }

        public void UpdateRollAnimation(GameTime gameTime)
        {
        }

        public void UpdateDisplayWhoFirst(GameTime gameTime)
        {
        }
    }
}
