// Stands in for MonoGame's Android activity (Microsoft.Xna.Framework.AndroidGameActivity) and for XNA's keyboard input
// (Microsoft.Xna.Framework.GamerServices.Guide), which MonoGame DesktopGL lacks: the text is read from standard input.
using System;
using System.Threading.Tasks;

namespace Microsoft.Xna.Framework
{
    public class AndroidGameActivity : Android.App.Activity { }
}

namespace Microsoft.Xna.Framework.GamerServices
{
    public static class Guide
    {
        /// <summary>Asks on standard output, reads one line of standard input; the callback gets the result when it is read.</summary>
        public static IAsyncResult BeginShowKeyboardInput(PlayerIndex player, string title, string description,
            string defaultText, AsyncCallback callback, object state)
        {
            var input = new TaskCompletionSource<string>(state);
            Task.Run(() =>
            {
                Console.WriteLine(title + " - " + description + " [" + defaultText + "]:");
                input.SetResult(Console.In.ReadLine());
                callback?.Invoke(input.Task);
            });
            return input.Task;
        }

        /// <summary>The line typed, or null when standard input is closed.</summary>
        public static string EndShowKeyboardInput(IAsyncResult result) => ((Task<string>)result).Result;
    }
}
