/*
 * Data-contract list of tutorial stages from Idle to Finish, each marked EnumMember so a
 * DataContractSerializer writes it by name. With no explicit values, each member's integer follows
 * its position from 0 up, so inserting a member renumbers all later ones for code that stores the
 * number rather than the name.
 */
using  System.Runtime.Serialization;

namespace Backgammon.GameModel
{
    [DataContract]
    public enum TutorialFlow
    {
        /// <summary>
        /// Idle is 0, the value an unset TutorialFlow field holds.
        /// </summary>
        [EnumMember] Idle,
        [EnumMember] InitRoll,
        [EnumMember] BeginGameInfo1,
        [EnumMember] BeginGameInfo2,
        [EnumMember] BeginGameInfo3,
        [EnumMember] MoveOptionsInfo1,
        [EnumMember] MoveOptionsInfo2,
        [EnumMember] MoveOptionsInfo3,
        [EnumMember] MoveOptionsInfo4,
        [EnumMember] MoveOptionsInfo5,
        [EnumMember] BlockedFields,
        [EnumMember] ShowBlockFields,
        [EnumMember] MoveChecker,
        [EnumMember] EndOfTurnInfo1,
        [EnumMember] EndOfTurnInfo2,
        [EnumMember] KnockPieces,
        [EnumMember] BarInfo,
        [EnumMember] BarInfo2,
        [EnumMember] GetPiecesOffTheBar,
        [EnumMember] MovePiecesFromTheBar1,
        [EnumMember] MovePiecesFromTheBar2,
        [EnumMember] OpponentMove,
        [EnumMember] RollingDiece1,
        [EnumMember] Double,
        [EnumMember] FinishGameInfo1,
        [EnumMember] FinishGameInfo2,
        [EnumMember] FinishGameInfo3,
        [EnumMember] RollingDiece2,
        [EnumMember] BearingOffPieces1,
        [EnumMember] BearingOffPieces2,
        [EnumMember] BearingOffPieces3,
        [EnumMember] MultipointGame,
        [EnumMember] Gammons1,
        [EnumMember] Gammons2,
        [EnumMember] Backgammons1,
        [EnumMember] Backgammons2,
        [EnumMember] Finish,
    }
}
