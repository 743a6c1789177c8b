/*
 * Holds a player's name and index, both assigned by the constructor.
 */
namespace Backgammon.GameModel.Players
{
    public abstract class Player
    {
        public string Name;
        public int PlayerIndex;

        public Player(string name, int playerIndex)
        {
            this.Name = name;
            PlayerIndex = playerIndex;
        }
    }
}
