using System;
using System.Collections.ObjectModel;
using Backgammon.Model;
using BackgammonAdviserMVVM.DataAccess;
using GalaSoft.MvvmLight;
using GalaSoft.MvvmLight.Command;

namespace Backgammon.ViewModel
{
    /// <summary>
    /// The board of one game. Points are numbered as the player who has the turn moves, from 24
    /// down to 1: Points[1..24] the board, Points[0] and Points[25] the player's borne-off checkers
    /// and bar, Points[26] and Points[27] the opponent's (Red) borne-off checkers and bar.
    /// </summary>
    public class BoardViewModel : ViewModelBase
    {
        private readonly IDataService _dataService;
        private readonly int _userID;
        private int _gameID;
        private TurnState _turnState;

        public event EventHandler RequestClose;

        /// <summary>
        /// A gameID of -1 creates a new game, any other joins that game.
        /// </summary>
        public BoardViewModel(int gameID, int userID)
        {
            _gameID = gameID;
            _userID = userID;
            Points = new ObservableCollection<PointInfo>();
            for (int i = 0; i < 28; i++)
            {
                Points.Add(new PointInfo(i));
            }
            RemainingMoves = new ObservableCollection<int>();
            CloseCommand = new RelayCommand(Close);

            _dataService = new DesignDataService(BoardStateChanged);
            if (gameID == -1)
                _dataService.CreateGame(userID, GameOpened);
            else
                _dataService.JoinGame(userID, gameID, GameOpened);
        }

        public ObservableCollection<PointInfo> Points
        {
            get; private set;
        }

        /// <summary>
        /// The dice of this turn not yet played.
        /// </summary>
        public ObservableCollection<int> RemainingMoves
        {
            get; private set;
        }

        public RelayCommand CloseCommand
        {
            get; private set;
        }

        /// <summary>
        /// A created game reports its ID in Data.
        /// </summary>
        private void GameOpened(BackgammonOperationResult result)
        {
            if (!result.IsError && result.Data is int)
                _gameID = (int)result.Data;
        }

        private void BoardStateChanged(TurnState ts)
        {
            _turnState = ts;

            // Copied: the service may hand the same dice list to later turns.
            RemainingMoves.Clear();
            foreach (int move in ts.RemainingMoves)
            {
                RemainingMoves.Add(move);
            }
            ts.RemainingMoves = RemainingMoves;

            // The opponent counts the points the other way round: its point 25-i is point i here.
            int[] player = ts.PlayerState.State;
            int[] opponent = ts.OpponentState.State;
            for (int i = 0; i <= 25; i++)
            {
                Fill(Points[i], player[i], i >= 1 && i <= 24 ? opponent[25 - i] : 0);
            }
            Fill(Points[26], 0, opponent[0]);
            Fill(Points[27], 0, opponent[25]);
        }

        private static void Fill(PointInfo point, int playerStones, int opponentStones)
        {
            point.ItemsSource.Clear();
            for (int i = 0; i < playerStones; i++) point.ItemsSource.Add(0);
            for (int i = 0; i < opponentStones; i++) point.ItemsSource.Add(1);
        }

        public void HighlightClear()
        {
            foreach (PointInfo point in Points)
            {
                point.SelectedIndex = -1;
            }
        }

        /// <summary>
        /// The move from one point to a lower one uses the die of that distance; when no die is
        /// left the turn goes to the opponent.
        /// </summary>
        public void UpdateRemainingMoves(int from, int to)
        {
            RemainingMoves.Remove(from - to);
            if (RemainingMoves.Count == 0)
                _dataService.ChangeTurn(_gameID, _turnState);
        }

        private void Close()
        {
            _dataService.AbordGame(_userID, _gameID);
            EventHandler handler = RequestClose;
            if (handler != null)
                handler(this, EventArgs.Empty);
        }
    }
}
