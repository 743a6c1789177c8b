// Stands in for Mono.Android's Java.Lang.Object and Java.Util.Locale (the default locale is the current culture).
using System.Globalization;

namespace Java.Lang
{
    public class Object { }
}

namespace Java.Util
{
    public sealed class Locale
    {
        public static Locale Default => new Locale();

        public string ISO3Country => new RegionInfo(CultureInfo.CurrentCulture.Name).ThreeLetterISORegionName;
        public string ISO3Language => CultureInfo.CurrentCulture.ThreeLetterISOLanguageName;
    }
}
