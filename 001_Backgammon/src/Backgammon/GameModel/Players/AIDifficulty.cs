/*
 * Data-contract enum of four difficulty levels, Easy through Expert, each serialized.
 */
using System.Runtime.Serialization;

namespace Backgammon.GameModel.Players
{   
    [DataContract]
    public enum AIDifficulty
    {
        [EnumMember] Easy,
        [EnumMember] Medium,
        [EnumMember] Hard,
        [EnumMember] Expert
    }
}
