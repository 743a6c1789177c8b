// Stands in for Mono.Android's smaller namespaces: Android.Net (Uri), Android.OS (Bundle), Android.Provider (Settings),
// Android.Resource (attribute ids), Android.Runtime (resource designer), Android.Text, Android.Text.Method, Android.Util.
using System;
using System.Net;
using System.Reflection;
using System.Text.RegularExpressions;

namespace Android.Net
{
    public sealed class Uri
    {
        private readonly string uriString;
        private Uri(string uriString) { this.uriString = uriString; }
        public static Uri Parse(string uriString) => new Uri(uriString);
        public override string ToString() => uriString;
    }
}

namespace Android.OS
{
    public class Bundle { }
}

namespace Android.Provider
{
    public static class Settings
    {
        public static class Secure
        {
            public const string AndroidId = "android_id";

            /// <summary>There is no device here, so no setting has a value.</summary>
            public static string GetString(Android.Content.ContentResolver resolver, string name) => null;
        }
    }
}

namespace Android
{
    public static class Resource
    {
        public static class Attribute
        {
            public const int StateFocused = 16842908;
            public const int StateEnabled = 16842910;
            public const int StatePressed = 16842919;
        }
    }
}

namespace Android.Runtime
{
    [AttributeUsage(AttributeTargets.Assembly)]
    public sealed class ResourceDesignerAttribute : System.Attribute
    {
        public ResourceDesignerAttribute(string fullName) { FullName = fullName; }
        public string FullName { get; }
        public bool IsApplication { get; set; }
    }

    public static class ResourceIdManager
    {
        private static bool updated;

        /// <summary>Once: calls UpdateIdValues of the application's Resource class, which hands its ids to the libraries.</summary>
        public static void UpdateIdValues()
        {
            if (updated) return;
            updated = true;
            foreach (Assembly assembly in AppDomain.CurrentDomain.GetAssemblies())
            {
                var designer = assembly.GetCustomAttribute<ResourceDesignerAttribute>();
                if (designer != null && designer.IsApplication)
                    assembly.GetType(designer.FullName)?.GetMethod("UpdateIdValues")?.Invoke(null, null);
            }
        }
    }
}

namespace Android.Text
{
    public interface ISpanned { }

    public static class Html
    {
        public interface IImageGetter
        {
            Android.Graphics.Drawables.Drawable GetDrawable(string source);
        }

        public interface ITagHandler { }

        /// <summary>The text of the HTML: line breaks for br, blank lines after paragraphs and headings, tags dropped.</summary>
        public static ISpanned FromHtml(string source, IImageGetter imageGetter, ITagHandler tagHandler)
        {
            // Neither imageGetter nor tagHandler is ever called, so img and unknown tags leave
            // nothing. Whitespace in the source is kept as it is, and no styling spans are made,
            // where Android collapses runs of whitespace and styles tags such as b and i.
            string text = Regex.Replace(source, @"<br\s*/?>", "\n");
            text = Regex.Replace(text, @"</(p|h\d)>", "\n\n");
            text = Regex.Replace(text, "<[^>]*>", "");
            return new Spanned(WebUtility.HtmlDecode(text));
        }

        private sealed class Spanned : ISpanned
        {
            private readonly string text;
            public Spanned(string text) { this.text = text; }
            public override string ToString() => text;
        }
    }
}

namespace Android.Text.Method
{
    public class ScrollingMovementMethod { }
}

namespace Android.Util
{
    public enum ComplexUnitType { Pt = 3 }
}
