using System;


namespace Backgammon.Model
{
    /// <summary>
    /// One player's checker position, held as an int array and as two 64-bit halves.
    /// </summary>
    public class PlayerState
    {
        // Is is used only in the Add turn state!
        public int PlayerID
        {
            get; set;

        }

        public int[] State
        {
            set;
            get;
        }

        public Int64 FirstHalfState
        {
            set;
            get;
        }

        public Int64 LastHalfState
        {
            set;
            get;
        }




        // This only has an influence in the Add Turn state
        public bool HasTurn
        {
            get; set;
        }


        // Returns the state as array
        public static int[] GetStateFromString(string state)
        {
            int[] stateInt= new int[26];
            for (int i=0;i<26;i++)
            {
                // The input must hold at least 52 characters, read as 26 two-digit fields. Field i
                // comes from characters 2i and 2i+1, so "0315" gives 3 and then 15. A shorter or
                // non-numeric string throws.
                stateInt[i]=Int32.Parse(state.Substring(2*i,2));
            }
            return stateInt;
        }

    }





}
