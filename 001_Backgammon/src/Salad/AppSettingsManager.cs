using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.Serialization;

namespace Salad
{
    /// <summary>
    /// The framework's own settings, saved beside AppSettings.
    /// </summary>
    [DataContract]
    public class SaladSettings
    {
        [DataMember]
        public bool SFXEnabled = true;
        [DataMember]
        public string PlayerName;
        /// <summary>
        /// The records each score manager keeps, by its id.
        /// </summary>
        [DataMember]
        public Dictionary<string, List<ScoreRecord>> Scores = new Dictionary<string, List<ScoreRecord>>();
    }

    /// <summary>
    /// Holds the settings and saves them with DataContract serialization in the user's local
    /// application data folder.
    /// </summary>
    public static class AppSettingsManager
    {
        public static AppSettings AppSettings { get; private set; } = new AppSettings();
        public static SaladSettings SaladSettings { get; private set; } = new SaladSettings();

        private static string Folder
        {
            get { return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData, Environment.SpecialFolderOption.Create), "Salad"); }
        }

        /// <summary>
        /// Restores the saved settings; defaults where none were saved.
        /// </summary>
        public static void LoadSettings()
        {
            AppSettings = Load<AppSettings>("AppSettings.xml") ?? new AppSettings();
            SaladSettings = Load<SaladSettings>("SaladSettings.xml") ?? new SaladSettings();
        }

        public static void SaveSettings()
        {
            Directory.CreateDirectory(Folder);
            Save("AppSettings.xml", AppSettings);
            Save("SaladSettings.xml", SaladSettings);
        }

        private static T Load<T>(string file) where T : class
        {
            string path = Path.Combine(Folder, file);
            if (!File.Exists(path))
                return null;
            using (FileStream s = File.OpenRead(path))
                return (T)new DataContractSerializer(typeof(T), AppSettings.SerializationTypes).ReadObject(s);
        }

        private static void Save<T>(string file, T value)
        {
            using (FileStream s = File.Create(Path.Combine(Folder, file)))
                new DataContractSerializer(typeof(T), AppSettings.SerializationTypes).WriteObject(s, value);
        }
    }
}
