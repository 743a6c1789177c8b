using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Salad
{
    /// <summary>
    /// A player's name and score.
    /// </summary>
    [DataContract]
    public class ScoreRecord
    {
        [DataMember]
        public string Name;
        [DataMember]
        public int Score;

        public ScoreRecord(string name, int score)
        {
            Name = name;
            Score = score;
        }
    }

    /// <summary>
    /// Keeps the score records of one id in SaladSettings, saved with the settings.
    /// </summary>
    public class ScoreManager
    {
        public string Id { get; private set; }

        internal ScoreManager(string id)
        {
            Id = id;
        }

        /// <summary>
        /// Keeps the record; the flag and the three strings (category, winner, moves) describe
        /// it for tracking and are not stored.
        /// </summary>
        public void SaveScore(ScoreRecord record, bool track, string category, string winner, string moves)
        {
            List<ScoreRecord> records;
            if (!AppSettingsManager.SaladSettings.Scores.TryGetValue(Id, out records))
                AppSettingsManager.SaladSettings.Scores[Id] = records = new List<ScoreRecord>();
            records.Add(record);
        }
    }
}
