namespace Backgammon.GameModel
{
    /// <summary>
    /// Values of GameState.GetWinner: the winning player, 1 or 2, or NotYet while nobody has won.
    /// </summary>
    public static class WinStates
    {
        public const int NotYet = 0;
    }
}
