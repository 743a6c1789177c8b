/*
 * Serializable application settings built on DataContract. They hold player setup, display
 * choices, tutorial flags, play statistics and a free-form dictionary for the current game.
 * SerializationTypes gathers game model and framework types for the serializer. CurrentGameData
 * values are typed as object, and a data contract serializer can only round-trip such values when
 * their concrete types are supplied as known types.
 */
using Backgammon.GameModel;
using Backgammon.GameModel.Players;
using Microsoft.Xna.Framework;
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Salad
{
    [DataContract]
    public class AppSettings
    {
        public const int CUR_UPDATE = 1;

        public static Type[] SerializationTypes = { typeof(SaladSettings), typeof(AppSettings), typeof(List<int>),
            typeof(List<ScoreRecord>), typeof(List<int>), typeof(Vector2), typeof (AIDifficulty), typeof (RoundStats), typeof (List<RoundStats>), typeof (GameScore), typeof (GameState), typeof (TimeSpan),
        typeof (Vector2?), typeof (Move), typeof (List<Move>), typeof (List<List<Move>>), typeof (int?), typeof (ModelState), typeof (AIDifficulty), typeof (TutorialFlow), typeof (CheckerAnimationStep),
        typeof (List<GameState>)};

        [DataMember]
        public AIDifficulty Difficulty;

        /// <summary>
        /// Field initializers like this one and the defaults below apply to newly constructed
        /// settings. DataContractSerializer does not run them on deserialization, so a member
        /// missing from saved data gets its type's default (null, 0 or false).
        /// </summary>
        [DataMember]
        public Dictionary<string, object> CurrentGameData = new Dictionary<string, object>();

        /// <summary>
        /// Both dialogs treat a value of 1 as playing against the computer and draw the robot in
        /// place of a second avatar.
        /// </summary>
        [DataMember]
        public int PlayerCount = 1;

        [DataMember]
        public int AvatarIndex1;

        /// <summary>
        /// Column in the six-frame avatar sheet. The defaults of 0 and 1 give the two players
        /// different avatars from the start.
        /// </summary>
        [DataMember]
        public int AvatarIndex2 = 1;

        [DataMember]
        public int ScoreToPlayTo = 1;

        [DataMember]
        public string PlayerName1;

        [DataMember]
        public string PlayerName2;

        [DataMember]
        public bool ChangedNameAlready;

        [DataMember]
        public bool ChangedSecondNameAlready;

        [DataMember]
        public bool ReviewedGameAlready;

        [DataMember]
        public bool ShownTutorialAlready;

        [DataMember]
        public bool StartOnGameScreen;

        [DataMember]
        public bool DoublingCube;

        [DataMember]
        public bool CrawfordRule;

        [DataMember]
        public int BackgroundStyleIndex;

        [DataMember]
        public int GamesPlayed;

        [DataMember]
        public int RoundsPlayed;

        [DataMember]
        public int GamesWins;

        [DataMember]
        public int RoundsWins;

        [DataMember]
        public int Gammons;

        [DataMember]
        public int Backgammons;

        [DataMember]
        public int Doubles;

        [DataMember]
        public bool TutorialPassed;

        [DataMember]
        public bool TutorialStarted;

        [DataMember]
        public int Background;

        /// <summary>
        /// The defaults of 0 and 1 start the two players on different checker choices.
        /// </summary>
        [DataMember]
        public int FirstPlayerChecker = 0;

        [DataMember]
        public int SecondPlayerChecker = 1;

        [DataMember]
        public bool WonLastAIMatch;

        public AppSettings()
        {
        }
    }
}
