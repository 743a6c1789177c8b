/*
 * Maps a match length to the asset name of its button image; InitialRollDialog passes
 * GameModel.ScoreToPlayTo through it to draw the play-to value.
 */
using Microsoft.Xna.Framework.Graphics;


using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Media;
using Microsoft.Xna.Framework.Input;
using Microsoft.Xna.Framework.Audio;
using Salad;

namespace Backgammon.GameModel
{
    /// <summary>
    /// a helper functions for the score screen
    /// </summary>
    public class ScoreHelper
    {
        public static string PlayToTexString(int scoreToPlayTo)
        {
            // Only the lengths 1, 3, 5, 7, 11 and 15 have images; any other value, including 0 or
            // a negative, reaches the final branch and yields an empty string.
            if (scoreToPlayTo == 1)
            {
                return "gamesetup/onebutton";
            }
            else if (scoreToPlayTo == 3)
            {
                return "gamesetup/threebutton";
            }
            else if (scoreToPlayTo == 5)
            {
                return "gamesetup/fivebutton";
            }
            else if (scoreToPlayTo == 7)
            {
                return "gamesetup/sevenbutton";
            }
            else if (scoreToPlayTo == 11)
            {
                return "gamesetup/elevenbutton";
            }
            else if (scoreToPlayTo == 15)
            {
                return "gamesetup/fifteenbutton";
            }
            else
            {
                return "";
            }
        }
    }
}
