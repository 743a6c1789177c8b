using System;
using System.Collections.Generic;
using System.IO;
using FontStashSharp;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Audio;
using Microsoft.Xna.Framework.Graphics;

namespace Salad
{
    /// <summary>
    /// An asset known to AssetHelper, and when it gets loaded.
    /// </summary>
    public class Asset
    {
        public LoadType LoadType;
        public Texture2D Texture;

        public Asset(LoadType loadType)
        {
            LoadType = loadType;
        }
    }

    /// <summary>
    /// Loads the game's content from the Content folder beside the program: textures from
    /// name.png, sounds from name.wav, fonts from name.txt (a TrueType file and a size).
    /// </summary>
    public static class AssetHelper
    {
        internal static GraphicsDevice Device;
        private static readonly Dictionary<string, Asset> assets = new Dictionary<string, Asset>();
        private static readonly Dictionary<string, BMFont> fonts = new Dictionary<string, BMFont>();
        private static readonly Dictionary<string, FontSystem> fontSystems = new Dictionary<string, FontSystem>();
        private static readonly Dictionary<string, SoundEffect> sounds = new Dictionary<string, SoundEffect>();

        /// <summary>
        /// Set once the game's load steps have all run.
        /// </summary>
        public static bool Loaded { get; internal set; }

        private static Stream Open(string file)
        {
            return Microsoft.Xna.Framework.TitleContainer.OpenStream(Path.Combine("Content", file));
        }

        internal static Asset Register(string name, LoadType loadType)
        {
            Asset asset;
            if (!assets.TryGetValue(name, out asset))
                assets[name] = asset = new Asset(loadType);
            return asset;
        }

        /// <summary>
        /// Loads an asset ahead of its first use.
        /// </summary>
        public static void Demand(string name)
        {
            Asset asset = Register(name, LoadType.Demand);
            if (Device != null)
                GetTexture(name);
        }

        /// <summary>
        /// Lets go of an asset loaded on demand.
        /// </summary>
        internal static void Release(string name)
        {
            Asset asset = Register(name, LoadType.Demand);
            if (asset.LoadType != LoadType.Demand)
                return;
            if (asset.Texture != null)
                asset.Texture.Dispose();
            asset.Texture = null;
        }

        public static Texture2D GetTexture(string name)
        {
            Asset asset = Register(name, LoadType.Normal);
            if (asset.Texture == null)
            {
                using (Stream s = Open(name + ".png"))
                    asset.Texture = Texture2D.FromStream(Device, s);
            }
            return asset.Texture;
        }

        /// <summary>
        /// A texture's size, read from the PNG header while it is not loaded.
        /// </summary>
        internal static Vector2 GetTextureSize(string name)
        {
            Asset asset = Register(name, LoadType.Normal);
            if (asset.Texture != null)
                return new Vector2(asset.Texture.Width, asset.Texture.Height);
            byte[] header = new byte[24];
            using (Stream s = Open(name + ".png"))
                s.ReadExactly(header, 0, 24);
            return new Vector2(header[16] << 24 | header[17] << 16 | header[18] << 8 | header[19],
                header[20] << 24 | header[21] << 16 | header[22] << 8 | header[23]);
        }

        public static BMFont GetBMFont(string name)
        {
            BMFont font;
            if (!fonts.TryGetValue(name, out font))
            {
                string[] spec;
                using (var r = new StreamReader(Open(name + ".txt")))
                    spec = r.ReadToEnd().Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                FontSystem system;
                if (!fontSystems.TryGetValue(spec[0], out system))
                {
                    system = new FontSystem();
                    using (Stream s = Open(Path.Combine(Path.GetDirectoryName(name), spec[0])))
                        system.AddFont(s);
                    fontSystems[spec[0]] = system;
                }
                fonts[name] = font = new BMFont(system.GetFont(float.Parse(spec[1], System.Globalization.CultureInfo.InvariantCulture)));
            }
            return font;
        }

        /// <summary>
        /// Plays a sound; without an audio device there is none to play.
        /// </summary>
        internal static void PlaySound(string name)
        {
            SoundEffect sound;
            if (!sounds.TryGetValue(name, out sound))
            {
                try
                {
                    using (Stream s = Open(name + ".wav"))
                        sound = SoundEffect.FromStream(s);
                }
                catch (NoAudioHardwareException)
                {
                    sound = null;
                }
                sounds[name] = sound;
            }
            if (sound != null)
                sound.Play();
        }
    }
}
