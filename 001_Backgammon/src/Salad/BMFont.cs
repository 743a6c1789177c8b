using FontStashSharp;
using Microsoft.Xna.Framework;

namespace Salad
{
    /// <summary>
    /// A font of one size, drawn from a TrueType font at run time.
    /// </summary>
    public class BMFont
    {
        internal SpriteFontBase Font { get; private set; }

        internal BMFont(SpriteFontBase font)
        {
            Font = font;
        }
    }

    /// <summary>
    /// One string of a batch drawn with the same font.
    /// </summary>
    public class WrappedTextCall
    {
        public string Text;
        public Rectangle Rect;
        public FontMode HorizontalMode;
        public VerticalAlign VerticalAlign;
        public Color Color;
        public bool Wrap;

        public WrappedTextCall(string text, Rectangle rect, FontMode h, VerticalAlign v, Color color, bool wrap = false)
        {
            Text = text;
            Rect = rect;
            HorizontalMode = h;
            VerticalAlign = v;
            Color = color;
            Wrap = wrap;
        }
    }
}
