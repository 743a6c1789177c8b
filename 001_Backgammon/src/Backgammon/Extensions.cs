/*
 * Small helpers for converting vectors to points, building rectangles around a center, and drawing
 * text centered in a box with a bitmap font.
 */
using Microsoft.Xna.Framework;
using Salad;

namespace Backgammon
{
    // Some simple extensions to make things easier
    public static class Extensions
    {
        /// <summary>
        /// The cast truncates toward zero, so (2.7, -1.5) becomes (2, -1).
        /// </summary>
        public static Point ToPoint(this Vector2 vector)
        {
            return new Point((int)vector.X, (int)vector.Y);
        }

        public static Rectangle CalculateRectangle(Vector2 center, Vector2 size, int margin = 0)
        {
            return CalculateRectangle(center, size.X, size.Y, margin);
        }

        /// <summary>
        /// Builds a box centered on center and shrinks it by margin on every side, e.g. center
        /// (100,50), size 40x20, margin 2 gives (82,42,36,16).
        /// </summary>
        public static Rectangle CalculateRectangle(Vector2 center, float width, float height, int margin = 0)
        {
            return new Rectangle((int)(center.X - (width / 2.0f) + margin), (int)(center.Y - (height / 2.0f) + margin), (int)width - margin * 2, (int)height - margin * 2);
        }

        /// <summary>
        /// Text is always wrapped and centered both ways in a width-by-height box centered on pos,
        /// using the named font.
        /// </summary>
        public static void DrawFittedString(this SaladSpriteBatch batch, string str, Vector2 pos, FontMode mode, int width, Color color, string font, int height)
        {
            batch.DrawWrappedString(str, new Rectangle((int)(pos.X - width / 2), (int)(pos.Y - height / 2), width, height), FontMode.Center, VerticalAlign.Center, color, false, new BMFont[] { AssetHelper.GetBMFont(font) });
        }
    }
}
