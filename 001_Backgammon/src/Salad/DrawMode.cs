using System;
using System.Collections.Generic;
using Microsoft.Xna.Framework;

namespace Salad
{
    /// <summary>
    /// A virtual layout of the given size, drawn scaled to fit the screen and centred on it, with
    /// the buttons laid out in it.
    /// </summary>
    public class DrawMode
    {
        public int Width { get; private set; }
        public int Height { get; private set; }

        public List<GameButton> Buttons { get; private set; }

        /// <summary>
        /// Screen pixels per virtual unit.
        /// </summary>
        public Vector2 Scale { get; private set; }

        internal Vector2 Offset { get; private set; }

        public DrawMode(int width, int height)
        {
            Width = width;
            Height = height;
            Buttons = new List<GameButton>();
            Scale = Vector2.One;
        }

        internal void Fit(Point screen)
        {
            float s = Math.Min(screen.X / (float)Width, screen.Y / (float)Height);
            Scale = new Vector2(s, s);
            Offset = new Vector2((screen.X - Width * s) / 2, (screen.Y - Height * s) / 2);
        }

        internal Matrix Transform
        {
            get { return Matrix.CreateScale(Scale.X, Scale.Y, 1) * Matrix.CreateTranslation(Offset.X, Offset.Y, 0); }
        }

        internal Vector2 ToVirtual(Vector2 screenPos)
        {
            return (screenPos - Offset) / Scale;
        }
    }
}
