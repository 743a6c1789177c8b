// Stands in for Mono.Android's Android.Graphics and Android.Graphics.Drawables: bitmaps held as ARGB pixels in memory
// (decoded with StbImageSharp), copied by Canvas; drawables only hold them, as nothing is drawn here.
using System.IO;
using System.Threading.Tasks;
using StbImageSharp;

namespace Android.Graphics
{
    public class Bitmap
    {
        public sealed class Config
        {
            public static readonly Config Argb8888 = new Config();
        }

        internal readonly int[] Pixels;

        private Bitmap(int width, int height)
        {
            Width = width;
            Height = height;
            Pixels = new int[width * height];
        }

        public int Width { get; }
        public int Height { get; }

        /// <summary>
        /// The config argument is ignored, and GetConfig answers Argb8888 for every bitmap, where
        /// Android keeps the config a bitmap was made with.
        /// </summary>
        public static Bitmap CreateBitmap(int width, int height, Config config) => new Bitmap(width, height);
        public Config GetConfig() => Config.Argb8888;
        /// <summary>
        /// There is no bounds check, so an x at or past Width reads from the next row instead of
        /// throwing as Android does.
        /// </summary>
        public int GetPixel(int x, int y) => Pixels[y * Width + x];

        internal static Bitmap FromRgba(int width, int height, byte[] rgba)
        {
            var bitmap = new Bitmap(width, height);
            for (int i = 0; i < bitmap.Pixels.Length; i++)
                bitmap.Pixels[i] = rgba[4 * i + 3] << 24 | rgba[4 * i] << 16 | rgba[4 * i + 1] << 8 | rgba[4 * i + 2];
            return bitmap;
        }
    }

    public static class BitmapFactory
    {
        public static Task<Bitmap> DecodeStreamAsync(Stream stream)
        {
            return Task.Run(() =>
            {
                var bytes = new MemoryStream();
                stream.CopyTo(bytes);
                ImageResult image = ImageResult.FromMemory(bytes.ToArray(), ColorComponents.RedGreenBlueAlpha);
                return Bitmap.FromRgba(image.Width, image.Height, image.Data);
            });
        }
    }

    public class Canvas
    {
        private readonly Bitmap target;

        public Canvas(Bitmap bitmap) { target = bitmap; }

        /// <summary>Copies src of the bitmap into dst of the canvas' bitmap, scaling to the nearest pixel.</summary>
        public void DrawBitmap(Bitmap bitmap, Rect src, Rect dst, Paint paint)
        {
            // Pixels are overwritten rather than blended over the target, and paint is ignored.
            // Unlike on Android, dst is not clipped to the target bitmap.
            for (int y = dst.Top; y < dst.Bottom; y++)
                for (int x = dst.Left; x < dst.Right; x++)
                    target.Pixels[y * target.Width + x] = bitmap.GetPixel(
                        src.Left + (x - dst.Left) * src.Width() / dst.Width(),
                        src.Top + (y - dst.Top) * src.Height() / dst.Height());
        }
    }

    public class Paint { }

    public struct Color
    {
        private readonly int argb;
        public Color(int argb) { this.argb = argb; }
        public static Color White => new Color(unchecked((int)0xFFFFFFFF));
        public int ToArgb() => argb;
    }

    public class Rect
    {
        public int Left, Top, Right, Bottom;
        public Rect(int left, int top, int right, int bottom) { Left = left; Top = top; Right = right; Bottom = bottom; }
        public int Width() => Right - Left;
        public int Height() => Bottom - Top;
    }
}

namespace Android.Graphics.Drawables
{
    public class Drawable { }

    public class BitmapDrawable : Drawable
    {
        public BitmapDrawable(Bitmap bitmap) { Bitmap = bitmap; }
        public Bitmap Bitmap { get; }
    }

    public class TransitionDrawable : Drawable
    {
        private readonly Drawable[] layers;
        public TransitionDrawable(Drawable[] layers) { this.layers = layers; }
        public Drawable GetDrawable(int index) => layers[index];
        /// <summary>The cross-fade from the first layer to the second; nothing is drawn here.</summary>
        public void StartTransition(int durationMillis) { }
    }
}
