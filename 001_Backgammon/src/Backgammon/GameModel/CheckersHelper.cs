/*
 * Maps a checker style index to the textures and colour used to draw checkers. Each method accepts
 * only 0 to 3 and throws ArgumentException for anything else, so a caller must check the index
 * before drawing. Passing the same index to every method keeps a board checker, its home piece and
 * its overflow marker in one matching style.
 */
using System;
using Microsoft.Xna.Framework.Graphics;


using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Media;
using Microsoft.Xna.Framework.Input;
using Microsoft.Xna.Framework.Audio;
using Salad;

namespace Backgammon.GameModel
{
    /// <summary>
    /// Helper functions for drawing checkers
    /// </summary>
    public class CheckersHelper
    {
        public static Texture2D GetCheckerTexture(int texture)
        {
            // Index 0 picks the white asset, 1 black, 2 brown and 3 red, and the other methods
            // below keep this same order.
            if (texture == 0)
            {
                return AssetHelper.GetTexture("gamemodel/checkerwhite");
            }
            else if (texture == 1)
            {
                return AssetHelper.GetTexture("gamemodel/checkerblack");
            }
            else if (texture == 2)
            {
                return AssetHelper.GetTexture("gamemodel/checkerbrown");
            }
            else if (texture == 3)
            {
                return AssetHelper.GetTexture("gamemodel/checkerred");
            }
            else
            {
                // Thrown with no message, so a bad index shows up only as a bare ArgumentException
                // from whatever draw call asked for the texture.
                throw new ArgumentException();
            }
        }

        /// <summary>
        /// Uses the same 0 to 3 order as GetCheckerTexture but returns the home-piece variant of
        /// each style.
        /// </summary>
        public static Texture2D GetCheckerHomeTexture(int texture)
        {
            if (texture == 0)
            {
                return AssetHelper.GetTexture("gamemodel/whitehomepiece");
            }
            else if (texture == 1)
            {
                return AssetHelper.GetTexture("gamemodel/blackhomepiece");
            }
            else if (texture == 2)
            {
                return AssetHelper.GetTexture("gamemodel/brownhomepiece");
            }
            else if (texture == 3)
            {
                return AssetHelper.GetTexture("gamemodel/redhomepiece");
            }
            else
            {
                throw new ArgumentException();
            }
        }

        /// <summary>
        /// Same 0 to 3 order again, returning the overflow variant of each style.
        /// </summary>
        public static Texture2D GetOverflowTexture(int texture)
        {
            if (texture == 0)
            {
                return AssetHelper.GetTexture("gamemodel/overflowwhite");
            }
            else if (texture == 1)
            {
                return AssetHelper.GetTexture("gamemodel/overflowblack");
            }
            else if (texture == 2)
            {
                return AssetHelper.GetTexture("gamemodel/overflowbrown");
            }
            else if (texture == 3)
            {
                return AssetHelper.GetTexture("gamemodel/overflowred");
            }
            else
            {
                throw new ArgumentException();
            }
        }

        /// <summary>
        /// Gives the colour to pair with an overflow texture: black for style 0 and the shared
        /// accent colour for styles 1, 2 and 3, so only style 0 differs.
        /// </summary>
        public static Color GetOverflowColor(int texture)
        {
            if (texture == 0)
            {
                return Color.Black;
            }
            else if (texture == 1)
            {
                return SaladGame.ACCENT_COLOR;
            }
            else if (texture == 2)
            {
                return SaladGame.ACCENT_COLOR;
            }
            else if (texture == 3)
            {
                return SaladGame.ACCENT_COLOR;
            }
            else
            {
                throw new ArgumentException();
            }
        }
    }
}
