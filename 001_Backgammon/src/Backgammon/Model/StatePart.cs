/*
 * Packs thirteen stone counts of up to 15 each into one long, four bits per slot with slot 0
 * lowest, and unpacks them. The long constructor decodes every slot into StateAsArray, the array
 * constructor encodes into StateAsLong, and the pip-count properties weight the array by slot.
 */
using System;

namespace Backgammon.Model
{
    public class StatePart
    {
        /// <summary>
        /// masks[i] keeps the low 4*(i+1) bits, slots 0 through i, so shifting right by 4*i then
        /// leaves slot i alone.
        /// </summary>
        private static readonly long[] masks = new long[] { 15, 255, 4095, 65535, 1048575, 16777215, 268435455, 4294967295, 68719476735, 1099511627775, 17592186044415, 281474976710655, 4503599627370495 };

        public long StateAsLong;
        public int[] StateAsArray;
        public string StateAsString;

        public StatePart(long state)
        {
            StateAsLong = state;
            StateAsArray = new int[13];
            for (int i = 0; i < 13; i++)
            {
                StateAsArray[i] = GetNumberOfStones(i, state);
            }
        }

        public StatePart(int[] state)
        {
            StateAsArray = state;
            StateAsLong = GetStateAsLong(state);
        }

        public int PipCountFirstHalf
        { 
            get 
            {
                int count = 0;
                for (int i = 0; i < StateAsArray.Length; i++)
                {
                    count += i * StateAsArray[i];
                }
                return count;
            }
        }

        public int PipCountSecondHalf
        {
            get
            {
                int count = 0;
                for (int i = 0; i < StateAsArray.Length; i++)
                {
                    count += (i + 13) * StateAsArray[i];
                }
                return count;
            }
        }

        public static int GetNumberOfStones(int poz, long state)
        {
            // E.g. state 33, poz 1: 33 & 255 = 33, shifted right by 4 gives 2; with poz 0, 33 & 15
            // = 1.
            long res = state & masks[poz];
            res >>= (4 * poz);
            if (res > 15) throw new Exception("Invalid State.Maximum number of Stones is 15.");
            return (int)res;
        }

        public static long GetStateAsLong(int[] state)
        {
            if (state == null || state.Length != 13)
            {
                throw new Exception("State is null or state.lenght!=13.");
            }

            for (int i = 12; i >= 0; i--)
            {
                if (state[i] > 15) throw new Exception("Invalid State.Maximum number of Stones is 15.");
            }

            long res = state[12];

            for (int i = 11; i >= 0; i--)
            {
                // Built from slot 12 down, so each earlier slot lands below the later ones;
                // [1,2,0,...] gives (2<<4)+1 = 33, which GetNumberOfStones reads back.
                res = (res << 4) + state[i];
            }

            return res;

        }
    }

 
}
