/*
 * Data-contract enum of an idle value and three numbered steps.
 */
using  System.Runtime.Serialization;

namespace Backgammon.GameModel
{
    [DataContract]
    public enum CheckerAnimationStep
    {
        [EnumMember] Idle,
		[EnumMember] Step1,
		[EnumMember] Step2,
		[EnumMember] Step3
    };
}
