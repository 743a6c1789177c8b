using Microsoft.Xna.Framework;

namespace Salad
{
    /// <summary>
    /// A button of a DrawMode: a texture centred on a point, with an optional caption, and the
    /// sound played when it is tapped.
    /// </summary>
    public class GameButton
    {
        internal const string DEFAULT_FONT = "fonts/calibria";

        public string ButtonTex { get; set; }
        public Vector2 Center { get; set; }
        public Vector2 OrigCenter { get; private set; }
        public string Text { get; private set; }
        public string Font { get; private set; }
        public string Sound { get; private set; }
        public float Scale { get; private set; }

        /// <param name="pressedTex">unused: always null</param>
        /// <param name="textColor">unused: always null</param>
        /// <param name="toggle">unused: always false</param>
        /// <param name="frames">unused: always 1</param>
        public GameButton(Vector2 center, string buttonTex, string pressedTex = null, string text = null, string font = null,
            string textColor = null, bool toggle = false, string sound = null, float scale = 1f, int frames = 1)
        {
            Center = OrigCenter = center;
            ButtonTex = buttonTex;
            Text = text;
            Font = font;
            Sound = sound;
            Scale = scale;
        }
    }
}
