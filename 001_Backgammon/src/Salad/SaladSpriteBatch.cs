using System;
using System.Collections.Generic;
using System.Linq;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using FontStashSharp;

namespace Salad
{
    /// <summary>
    /// Draws in the units of the active DrawMode, with strings wrapped or fitted into rectangles
    /// and a translation that can be saved and restored.
    /// </summary>
    public class SaladSpriteBatch : SpriteBatch
    {
        private DrawMode mode;
        private bool begun;
        private Vector2 translation;
        private readonly Stack<Vector2> contexts = new Stack<Vector2>();

        public SaladSpriteBatch(GraphicsDevice device) : base(device)
        {
        }

        internal void Begin(DrawMode mode)
        {
            EndIfBegun();
            this.mode = mode;
            translation = Vector2.Zero;
            contexts.Clear();
            Restart();
        }

        internal void EndIfBegun()
        {
            if (begun)
                End();
            begun = false;
        }

        private void Restart()
        {
            if (begun)
                End();
            Matrix m = Matrix.CreateTranslation(translation.X, translation.Y, 0) * (mode == null ? Matrix.Identity : mode.Transform);
            Begin(SpriteSortMode.Deferred, BlendState.AlphaBlend, SamplerState.LinearClamp, null, null, null, m);
            begun = true;
        }

        public void SaveContext()
        {
            contexts.Push(translation);
        }

        public void RestoreContext()
        {
            translation = contexts.Pop();
            Restart();
        }

        /// <summary>
        /// Moves everything drawn after it by offset, until RestoreContext.
        /// </summary>
        public void TranslateContext(Vector2 offset)
        {
            translation += offset;
            Restart();
        }

        public void DrawAssetCentered(Texture2D texture, Vector2 center, Color color)
        {
            Draw(texture, center, null, color, 0, new Vector2(texture.Width, texture.Height) / 2, 1f, SpriteEffects.None, 0);
        }

        public void DrawWrappedString(BMFont font, params WrappedTextCall[] calls)
        {
            foreach (WrappedTextCall c in calls)
                DrawWrappedString(c.Text, c.Rect, c.HorizontalMode, c.VerticalAlign, c.Color, c.Wrap, font);
        }

        /// <summary>
        /// Draws text in rect: wrapped at word breaks when wrap is set, else one line per line
        /// break; shrunk until it fits.
        /// </summary>
        public void DrawWrappedString(string text, Rectangle rect, FontMode h, VerticalAlign v, Color color, bool wrap, params BMFont[] fonts)
        {
            if (string.IsNullOrEmpty(text))
                return;
            SpriteFontBase font = fonts[0].Font;
            float scale = 1;
            List<string> lines;
            while (true)
            {
                lines = wrap ? Wrap(font, text, rect.Width / scale) : text.Split('\n').ToList();
                float width = lines.Max(l => font.MeasureString(l).X) * scale;
                if (width <= rect.Width && lines.Count * font.LineHeight * scale <= rect.Height || scale < 0.3f)
                    break;
                scale *= 0.9f;
            }
            float lineHeight = font.LineHeight * scale;
            float y = v == VerticalAlign.Top ? rect.Y : v == VerticalAlign.Center ? rect.Center.Y - lines.Count * lineHeight / 2 : rect.Bottom - lines.Count * lineHeight;
            foreach (string line in lines)
            {
                float w = font.MeasureString(line).X * scale;
                float x = h == FontMode.LeftJustify ? rect.X : h == FontMode.RightJustify ? rect.Right - w : rect.Center.X - w / 2;
                font.DrawText(this, line, new Vector2(x, y), color, scale: new Vector2(scale));
                y += lineHeight;
            }
        }

        private static List<string> Wrap(SpriteFontBase font, string text, float width)
        {
            var lines = new List<string>();
            foreach (string paragraph in text.Split('\n'))
            {
                string line = "";
                foreach (string word in paragraph.Split(' '))
                {
                    string longer = line.Length == 0 ? word : line + " " + word;
                    if (line.Length > 0 && font.MeasureString(longer).X > width)
                    {
                        lines.Add(line);
                        line = word;
                    }
                    else
                        line = longer;
                }
                lines.Add(line);
            }
            return lines;
        }

        /// <summary>
        /// One line centred on pos, shrunk to fit width.
        /// </summary>
        public void DrawFittedString(string text, Vector2 pos, FontMode mode, int width, Color color, string fontName)
        {
            Backgammon.Extensions.DrawFittedString(this, text, pos, mode, width, color, fontName, AssetHelper.GetBMFont(fontName).Font.LineHeight);
        }
    }
}
