using System.Collections.Generic;
using Microsoft.Xna.Framework.Content;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Input;
using Microsoft.Xna.Framework.Input.Touch;

namespace Salad
{
    /// <summary>
    /// Whether a button takes input, combined with how it is drawn; Invisible draws nothing.
    /// </summary>
    public enum GameButtonState
    {
        ClickableNormal,
        ClickableGrey,
        ClickableHighlighted,
        ClickableInvisible,
        NonClickableNormal,
        NonClickableGrey,
        NonClickableHighlighted,
        NonClickableInvisible       
    }

    /// <summary>
    /// Lets a component write its settings into and read them from a shared key/value dictionary.
    /// </summary>
    public interface IAppSettings
    {
        void SaveSettings(Dictionary<string, object> dict);
        void LoadSettings(Dictionary<string, object> dict);
    }

    /// <summary>
    /// Explicit values, so the order Top, Center, Bottom is fixed.
    /// </summary>
    public enum VerticalAlign { Top = 0, Center = 1, Bottom = 2}
}
