/*
 * Holds match scoring state for two players in data-contract-serializable objects. GameScore keeps
 * running scores, current-round scores, rounds won and the Crawford flags, while RoundStats
 * records per-round counters. NewRound clears the round scores and starts a fresh RoundStats,
 * which becomes both the current record and the newest history entry.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;


namespace Backgammon.GameModel
{
    /// <summary>
    /// Holds per-round counters for each player, serialized as a data contract.
    /// </summary>
    [DataContract]
    public class RoundStats
    {
        public RoundStats()
        {
            // Sets every counter to zero explicitly. DataContractSerializer does not run this
            // constructor when deserializing, so loaded values come only from the stored members.
            FirstPlayerDouble = SecondPlayerDouble = 0;
            FirstPlayerBeat = SecondPlayerBeat = 0;
            FirstPlayerTotalDice = SecondPlayerTotalDice = 0;
            FirstPlayerRound = SecondPlayerRound = 0;
        }

        #region Properties

        [DataMember]
        public int FirstPlayerDouble { get; set; }
        [DataMember]
        public int SecondPlayerDouble { get; set; }

        [DataMember]
        public int FirstPlayerBeat { get; set; }
        [DataMember]
        public int SecondPlayerBeat { get; set; }

        [DataMember]
        public int FirstPlayerTotalDice { get; set; }
        [DataMember]
        public int SecondPlayerTotalDice { get; set; }

        [DataMember]
        public int FirstPlayerRound { get; set; }
        [DataMember]
        public int SecondPlayerRound { get; set; }

        #endregion
    }

    [DataContract]
    public class GameScore
    {
        public GameScore()
        {
            // This initial CurrentRoundStats is not added to RoundsHistory; only records created
            // by NewRound are.
            CurrentRoundStats = new RoundStats();
            FirstPlayerScore = SecondPlayerScore = 0;
            FirstPlayerCurrentRoundScore = SecondPlayerCurrentRoundScore = 0;
            FirstPlayerRoundsWin = SecondPlayerRoundsWin = 0;
            // IsCrawfordRound is not set here and stays at its default of false.
            IsCrawfordRoundWasAlready = false;
            RoundsHistory = new List<RoundStats>();
        }

        #region Properties

        [DataMember]
        public RoundStats CurrentRoundStats { get; set; }
        [DataMember]
        public List<RoundStats> RoundsHistory { get; set; }

        [DataMember]
        public int FirstPlayerScore { get; set; }
        [DataMember]
        public int SecondPlayerScore { get; set; }

        [DataMember]
        public int FirstPlayerCurrentRoundScore { get; set; }
        [DataMember]
        public int SecondPlayerCurrentRoundScore { get; set; }

        [DataMember]
        public int FirstPlayerRoundsWin { get; set; }
        [DataMember]
        public int SecondPlayerRoundsWin { get; set; }

        [DataMember]
        public Boolean IsCrawfordRoundWasAlready { get; set; }
        [DataMember]
        public Boolean IsCrawfordRound { get; set; }

        #endregion

        /// <summary>
        /// Resets only the current-round scores and leaves FirstPlayerScore, SecondPlayerScore and
        /// the rounds-won counts unchanged.
        /// </summary>
        public void NewRound()
        {
            FirstPlayerCurrentRoundScore = SecondPlayerCurrentRoundScore = 0;
            CurrentRoundStats = new RoundStats();
            // The same object is stored in both places, so later changes made through
            // CurrentRoundStats also appear in the last history entry.
            RoundsHistory.Add(CurrentRoundStats);
        }

    }
}
