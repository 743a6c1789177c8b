using  System.Runtime.Serialization;

namespace Backgammon.GameModel
{
    /// <summary>
    /// Stages of a game's turn cycle, serialized by member name.
    /// </summary>
    [DataContract]
    public enum ModelState
    {
        /// <summary>
        /// The opening roll that decides who starts.
        /// </summary>
        [EnumMember] InitialRoll,                  // initial turn rool
        /// <summary>
        /// Shows the result of the opening roll.
        /// </summary>
        [EnumMember] DisplayWhoFirst,
        [EnumMember] WaitForMove,                  // waiting for player to make a move
		[EnumMember] AnimateMove,                  // plays animations of checkers being moved
		[EnumMember] LastMoveDelay,                // short delay before executing the next move for opponent
		[EnumMember] SwitchToNextPlayer,           // everything that needs to be done to initialize the turn
        [EnumMember] DiceRoll,                     // rolling dicee
        /// <summary>
        /// The states from AnimateDouble to AiDropDouble cover a doubling offer and its answer.
        /// </summary>
        [EnumMember] AnimateDouble,                // animating double offer
        [EnumMember] ConfirmDouble,                // confirmation for who is offering the double
        [EnumMember] TakeOrDrop,                   // waiting for player to take or drop doubled game
        [EnumMember] AiTakeDouble,                 // AI has accepted doubled game
        [EnumMember] AiDropDouble,                 // AI has rejected doubled game
        [EnumMember] GammonCelebration,            // a brief celebration when a gammon is detected
        [EnumMember] BackgammonCelebration,        // a brief celebration when a backgammon is detected
        [EnumMember] RoundComplete,                // at the end of the round and before the start of the new round
        [EnumMember] GameComplete,                 // game compleded, wait for overall score check
       
    };
}
