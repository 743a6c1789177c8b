/*
 * Keeps one process-wide ad session and hands out ads for it. Initialize stores the key, mode and
 * experiment type, then on a thread-pool task builds device state and sends a session-start GET;
 * the line-based response gives the session id. Ad requests made before that id is known are
 * queued under adRequestLock. When the session response is read in Advertising mode, the id is
 * stored and each queued request is replayed; if session start throws, every queued receiver gets
 * an error AdData instead. Once an id is known, each request goes straight out, and its response
 * lines fill an AdData and choose Finish or FinishAndFallback.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;
using System.Runtime;
using System.Text;
using System.Threading.Tasks;

namespace Wombat
{
    public static class WombatLib
    {

        /// <summary>
        /// Becomes true once the session response has been read in Advertising mode, or once
        /// session start has failed; Initialize resets it to false when a new key arrives.
        /// </summary>
        public static bool IsSessionReady { get; private set; }

        /// <summary>
        /// Session id 0 means no session answer yet, so RequestAd queues the request.
        /// </summary>
        private const int UNKNOWN_SESSION = 0;
        /// <summary>
        /// Session id -1 means session start failed or its response had no session line, so
        /// RequestAd answers at once with an error AdData.
        /// </summary>
        private const int INVALID_SESSION = -1;
        private static readonly string GENERAL_SESSION_ERROR = "Error Reporting Session";
        private const int STARTUP_DELAY_MS = 15;
        // WOMBAT_SERVER_URL (e.g. http://127.0.0.1:8642) points the library at another server.
        private static readonly string SESSION_URL = (Environment.GetEnvironmentVariable("WOMBAT_SERVER_URL") ?? "https://data.adserver.example") + "/session";
        /// <summary>
        /// Both URLs are built once when the type initializes, so changing the variable later has
        /// no effect.
        /// </summary>
        private static readonly string ADREQ_URL = (Environment.GetEnvironmentVariable("WOMBAT_SERVER_URL") ?? "https://data.adserver.example") + "/adrequest";
        /// <summary>
        /// Shared by both request builders to add a nonce from 0 to 999999 to each URL.
        /// </summary>
        private static Random rand = new Random();

        /// <summary>
        /// Filled by SetupState; SendSessionStart reads it, so it must be set before the session
        /// request is built.
        /// </summary>
        private static WombatState stateData;
        private static ElbeRexMode mode;
        private static string applicationKey;
        private static long sessionId = UNKNOWN_SESSION;
        private static HttpWebRequest sessionReq;
        /// <summary>
        /// Holds the server's error text from the session response, or GENERAL_SESSION_ERROR when
        /// session start throws.
        /// </summary>
        private static string sessionError;
        /// <summary>
        /// When null, no exp parameter is sent, but exp response lines are still passed to the
        /// helper with this null type.
        /// </summary>
        private static Type experimentType;

        /// <summary>
        /// Guards sessionId and the queue reference together, so a request is never left in a queue
        /// that has already been drained.
        /// </summary>
        private static object adRequestLock = new object();
        internal class AdRequestQueueObject
        {
            public Action<AdData> adDataAction;
            public WombatAdType customType;
            public AdRequestQueueObject(Action<AdData> adDataAction, WombatAdType customType)
            {
                this.adDataAction = adDataAction;
                this.customType = customType;
            }
        }
        /// <summary>
        /// Swapped for a new list rather than cleared, so the old list can be replayed outside the
        /// lock.
        /// </summary>
        private static List<AdRequestQueueObject> adRequestQueue = new List<AdRequestQueueObject>();

        /// <summary>
        /// Decides under the lock, so a call racing with the session response is either queued
        /// before the swap and replayed, or sees the new id. DoRequestAd is async void and runs
        /// only up to its first await while the lock is held.
        /// </summary>
        internal static void RequestAd(Action<AdData> dataReceiver, WombatAdType type)
        {
            lock (adRequestLock)
            {
                if (sessionId == INVALID_SESSION)
                {
                    dataReceiver(new AdData("Cannot connect to elberex"));
                }
                else if (sessionId == UNKNOWN_SESSION)
                {
                    adRequestQueue.Add(new AdRequestQueueObject(dataReceiver, type));
                }
                else
                {
                    DoRequestAd(dataReceiver, type);
                }
            }
        }

        /// <summary>
        /// This is async void, so exceptions cannot reach the caller. Every failure path must end
        /// in a FinishAndFallback call, or the receiver is never answered. A receiver that has been
        /// answered is not answered again when it throws.
        /// </summary>
        private static async void DoRequestAd(Action<AdData> dataReceiver, WombatAdType type)
        {
            // The receiver travels inside AdData; the parsed fields are set on it before one of
            // the finish calls.
            AdData data = new AdData(dataReceiver);
            bool answered = false;

            try
            {
                // build request string
                StringBuilder sb = new StringBuilder(ADREQ_URL);
                // For session 42 and Web728x90 the query reads session=42&appkey=…&type=8&nonce=n,
                // where type is the enum's integer value.
                sb.Append("?");
                sb.Append("session=");
                sb.Append(WebUtility.UrlEncode(sessionId.ToString(CultureInfo.InvariantCulture)));
                sb.Append("&appkey=");
                sb.Append(WebUtility.UrlEncode(applicationKey));
                sb.Append("&type=");
                sb.Append(((int)type).ToString(CultureInfo.InvariantCulture));
                sb.Append("&nonce=");
                sb.Append(rand.Next(1000000));

                // send request
                HttpWebRequest adReq = WebRequest.Create(sb.ToString()) as HttpWebRequest;
                using (WebResponse resp = await adReq.GetResponseAsync())
                {

                    // read response
                    using (StreamReader sr = new StreamReader(resp.GetResponseStream()))
                    {

                        // read values
                        string error = null;
                        for (string line = ""; (line = sr.ReadLine()) != null;)
                        {
                            if (line.StartsWith("result:"))
                            {
                                string result = line.Substring(line.IndexOf(":") + 1);
                                // currently no other results, so we don't parse this
                            }
                            else if (line.StartsWith("error:"))
                            {
                                error = line.Substring(line.IndexOf(":") + 1);
                            }
                            else if (line.StartsWith("type:"))
                            {
                                // A non-numeric value makes int.Parse throw; the general catch
                                // then answers with a fallback because answered is still false. An
                                // unlisted number is cast without a check and ends in the last
                                // branch.
                                data.ResponseType = (ResponseType)int.Parse(line.Substring(line.IndexOf(":") + 1));
                            }
                            else if (line.StartsWith("url:"))
                            {
                                data.ClickUrl = line.Substring(line.IndexOf(":") + 1);
                            }
                            else if (line.StartsWith("image:"))
                            {
                                data.ImageUrl = line.Substring(line.IndexOf(":") + 1);
                            }
                            else if (line.StartsWith("marketid:"))
                            {
                                data.MarketId = line.Substring(line.IndexOf(":") + 1);
                            }
                        }

                        // finish ad request
                        answered = true;
                        // An error line wins even when type and image are present. Both banner
                        // types need an image line, AdsHidden needs nothing, and any other outcome
                        // falls back with "Reporting no ad!".
                        if (error != null)
                        {
                            data.FinishAndFallback(error);
                        }
                        else if (data.ResponseType == ResponseType.StandardWPBanner && data.ImageUrl != null)
                        {
                            data.Finish();
                        }
                        else if (data.ResponseType == ResponseType.FallbackToStandardWPBanner && data.ImageUrl != null)
                        {
                            data.Finish();
                        }
                        else if (data.ResponseType == ResponseType.AdsHidden)
                        {
                            data.Finish();
                        }
                        else
                        {
                            data.FinishAndFallback("Reporting no ad!");
                        }
                    }
                }
            }
            catch (WebException e)
            {
                // GetResponseAsync raises WebException for failed connections and for error HTTP
                // status codes.
                if (!answered)
                {
                    data.FinishAndFallback("WebException while requesting ad, check internet connection");
                }
            }
            catch (Exception e)
            {
                if (!answered)
                {
                    data.FinishAndFallback("Exception while requesting ad");
                }
            }
        }

        /// <summary>
        /// Sent unchanged as the version parameter of the session request.
        /// </summary>
        private static string GetOSVersionString()
        {
            return "win8xaml";
        }

        /// <summary>
        /// Runs on the task started by Initialize and returns to it at the first await, so the rest
        /// finishes later on whatever thread resumes the call.
        /// </summary>
        private static async void SendSessionStart()
        {
            try
            {
                // build request string
                StringBuilder sb = new StringBuilder(SESSION_URL);
                sb.Append("?");
                sb.Append("user=");
                sb.Append(WebUtility.UrlEncode(stateData.UserId));
                sb.Append("&appkey=");
                sb.Append(WebUtility.UrlEncode(applicationKey));
                sb.Append("&platform=");
                // The platform goes as its enum number, for example AndroidAmazon is sent as 4.
                sb.Append(WebUtility.UrlEncode(((int)stateData.Platform).ToString()));
                sb.Append("&version=");
                sb.Append(WebUtility.UrlEncode(GetOSVersionString()));
                sb.Append("&appversion=");
                sb.Append(WebUtility.UrlEncode(stateData.AppVersion));
                sb.Append("&country=");
                sb.Append(WebUtility.UrlEncode(stateData.Region));
                // The exp parameter is added only when Initialize received an experiment type.
                if (experimentType != null)
                {
                    sb.Append("&exp=");
                    sb.Append(WebUtility.UrlEncode(global::WombatLib.ExperimentHelper.GetRequestString(experimentType)));
                }
                sb.Append("&nonce=");
                sb.Append(rand.Next(1000000));

                // send request
                sessionReq = WebRequest.Create(sb.ToString()) as HttpWebRequest;
                using (WebResponse resp = await sessionReq.GetResponseAsync())
                {

                    // read response
                    using (StreamReader sr = new StreamReader(resp.GetResponseStream()))
                    {

                        // read values
                        long id = INVALID_SESSION;
                        for (string line = ""; (line = sr.ReadLine()) != null;)
                        {
                            if (line.StartsWith("session:"))
                            {
                                id = long.Parse(line.Substring(line.IndexOf(":") + 1));
                            }
                            else if (line.StartsWith("error:"))
                            {
                                sessionError = line.Substring(line.IndexOf(":") + 1);
                            }
                            else if (line.StartsWith("exp:"))
                            {
                                global::WombatLib.ExperimentHelper.ProcessResponseString(line.Substring(line.IndexOf(":") + 1), experimentType);
                            }
                        }

                        // requeue ad requests
                        if (mode == ElbeRexMode.Advertising)
                        {
                            List<AdRequestQueueObject> oldQueue = null;
                            lock (adRequestLock)
                            {
                                // The id and the queue swap change in one locked step, so no
                                // request can land in the old list after it is taken.
                                sessionId = id;
                                oldQueue = adRequestQueue;
                                adRequestQueue = new List<AdRequestQueueObject>();
                                IsSessionReady = true;
                            }
                            // Replayed outside the lock through RequestAd, which takes the lock
                            // again and now sends each request, or answers it with an error if the
                            // id is -1.
                            foreach (AdRequestQueueObject obj in oldQueue)
                            {
                                RequestAd(obj.adDataAction, obj.customType);
                            }
                        }
                    }
                }
            }
            catch (Exception e)
            {
                // Any failure lands here: the network, long.Parse, or the experiment helper.
                sessionError = GENERAL_SESSION_ERROR;
                IsSessionReady = true;

                // multithreading hack for invalid response.
                if (mode == ElbeRexMode.Advertising)
                {
                    List<AdRequestQueueObject> oldQueue = null;
                    lock (adRequestLock)
                    {
                        // Setting -1 makes later RequestAd calls answer with an error instead of
                        // queuing forever.
                        sessionId = INVALID_SESSION;
                        oldQueue = adRequestQueue;
                        adRequestQueue = new List<AdRequestQueueObject>();
                    }
                    foreach (AdRequestQueueObject obj in oldQueue)
                    {
                        // Receivers are called outside the lock on the detached list.
                        obj.adDataAction(new AdData("Cannot connect to elberex"));
                    }
                }
            }
        }

        private static void SetupState()
        {
            stateData = new WombatState();
        }

        /// <summary>
        /// SetupState must come first because SendSessionStart reads stateData when building its
        /// URL.
        /// </summary>
        private static void InitWombatThread()
        {
            SetupState();
            SendSessionStart();
        }

        /// <summary>
        /// A repeat call with the same key does nothing; a different key resets the mode,
        /// experiment type and readiness and starts a new session. The field starts as null, so the
        /// first non-null key always starts one.
        /// </summary>
        public static async void Initialize(string applicationKey, Type experimentStaticType = null)
        {
            if (WombatLib.applicationKey != applicationKey)
            {
                WombatLib.applicationKey = applicationKey;
                WombatLib.mode = ElbeRexMode.Advertising;
                WombatLib.experimentType = experimentStaticType;
                IsSessionReady = false;
                // The await ends when InitWombatThread returns, which is when SendSessionStart
                // reaches its first await, not when the session is ready; callers should check
                // IsSessionReady.
                await Task.Run(() => WombatLib.InitWombatThread());
            }
        }

        private static void DoInitialize(string applicationKey, ElbeRexMode mode)
        {
            InitWombatThread();
        }

    }

    public enum ElbeRexMode
    {
        SessionTracking,
        Advertising
    }
}
