using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;
using Xunit.Abstractions;
using Xunit.Sdk;

namespace WombatTests
{
    /// <summary>
    /// Runs the stand-in ad server (stubs/adserver.py) on a free port, points the library at it and keeps its log.
    /// WombatLib reads the address once per process, so all tests share this one server.
    /// </summary>
    public sealed class AdServer : IDisposable
    {
        private readonly Process process;
        private readonly List<string> log = new List<string>();

        public string Url { get; }

        public AdServer()
        {
            string dir = AppContext.BaseDirectory;
            while (!File.Exists(Path.Combine(dir, "stubs", "adserver.py"))) dir = Path.GetDirectoryName(dir);
            process = Process.Start(new ProcessStartInfo("python3", "-u " + Path.Combine(dir, "stubs", "adserver.py") + " 0")
            {
                RedirectStandardOutput = true,
                UseShellExecute = false,
            });
            Url = process.StandardOutput.ReadLine().Split(' ').Last();
            new Thread(() =>
            {
                for (string line; (line = process.StandardOutput.ReadLine()) != null;) lock (log) log.Add(line);
            }) { IsBackground = true }.Start();
            Environment.SetEnvironmentVariable("WOMBAT_SERVER_URL", Url);
        }

        public string WaitForLog(string text)
        {
            string line = null;
            Wait.Until(() => (line = Log().FirstOrDefault(l => l.Contains(text))) != null);
            return line;
        }

        public string[] Log() { lock (log) return log.ToArray(); }

        public void Stop()
        {
            if (!process.HasExited)
            {
                process.Kill(true);
                process.WaitForExit();
            }
        }

        public void Dispose() => Stop();
    }

    public static class Wait
    {
        public static void Until(Func<bool> condition)
        {
            var end = DateTime.UtcNow.AddSeconds(15);
            while (!condition())
            {
                if (DateTime.UtcNow > end) throw new TimeoutException();
                Thread.Sleep(20);
            }
        }
    }

    /// <summary>WombatLib's state lives as long as the process, so the tests run in the order of their names.</summary>
    public class ByName : ITestCaseOrderer
    {
        public IEnumerable<T> OrderTestCases<T>(IEnumerable<T> testCases) where T : ITestCase
            => testCases.OrderBy(t => t.TestMethod.Method.Name);
    }
}
