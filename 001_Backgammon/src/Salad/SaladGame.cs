using System.Runtime.Serialization.Json;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework.Audio;
using Microsoft.Xna.Framework.Content;
using Microsoft.Xna.Framework.Input.Touch;

using Newtonsoft.Json.Linq;

namespace Salad
{
    /// <summary>
    /// Callback that loads a game's assets through the given content manager.
    /// </summary>
    public delegate void AssetLoad(SaladGame game, ContentManager content);

    /// <summary>
    /// Horizontal text placement relative to the given position.
    /// </summary>
    public enum FontMode {LeftJustify, RightJustify, Center}
}
