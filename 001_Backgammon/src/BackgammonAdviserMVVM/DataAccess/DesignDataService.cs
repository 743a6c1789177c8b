/*
 * Serves fixed game data to the view model, delivering every TurnState through the callback given
 * to the constructor. CreateGame hands a turn over at once, while ChangeTurn builds one with a
 * random dice roll that a DispatcherTimer sends two seconds later. The join, abort and update
 * calls do nothing.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using Backgammon.Model;
using System;
using System.Windows.Threading;

namespace BackgammonAdviserMVVM.DataAccess
{
	public class DesignDataService : IDataService
	{
		 /// <summary>
		 /// Maps 1 to 36 onto every ordered pair of dice; a double holds its value four times
		 /// because it is played four times.
		 /// </summary>
		 private readonly Dictionary<int, ObservableCollection<int>> dices = new Dictionary<int, ObservableCollection<int>>();
		 
		private TurnState startTurnState;
		DispatcherTimer dt = new DispatcherTimer() { Interval = new TimeSpan(0,0,0,2,0)};
		Action<TurnState> _boardStateChangedCallback;


		public DesignDataService(Action<TurnState> boardStateChangedCallback)
		{
			_boardStateChangedCallback = boardStateChangedCallback;
			dt.Tick += new EventHandler(dt_Tick);

			for (int i = 1; i <= 36; i++)
			{
				// E.g. i = 9 gives a = 2, b = 3, moves {2,3}; i = 8 gives a = b = 2, moves
				// {2,2,2,2}.
				int a = (i - 1) / 6 + 1;
				int b = (i - 1) % 6 + 1;

				if (a == b)
				{
					dices.Add(i, new ObservableCollection<int>() { a, a, a, a });
				}
				else
				{
					dices.Add(i, new ObservableCollection<int>() { a, b });
				}
			}

		}

		private void dt_Tick(object sender, EventArgs e)
		{
			_boardStateChangedCallback(startTurnState);
			// Stopping here makes each ChangeTurn deliver exactly one turn.
			dt.Stop();
		}

		#region IDataService Members

		void IDataService.CreateGame(int userID, Action<BackgammonOperationResult> callback)
		{
			string state = "0000000000000500030000000005000000000000000000000200";

			PlayerState ps = new PlayerState()
			{
				PlayerID = 0,
				State = PlayerState.GetStateFromString(state),
				FirstHalfState = 117440512,
				LastHalfState = 281474976710656,
				HasTurn = true
			};

			PlayerState os = new PlayerState()
			{
				PlayerID = 3,
				State = PlayerState.GetStateFromString(state),
				FirstHalfState = 35791360,
				LastHalfState = 35184372088837,
				HasTurn = false
			};

			TurnState ts=new TurnState()
				{
					PlayerState = ps,
					OpponentState = os,
					RemainingMoves = new ObservableCollection<int> {1,6},
					OriginalMoves = new ObservableCollection<int> {1,6},
					TurnNR = 1

				};


			// The turn reaches the view model synchronously, before CreateGame returns.
			_boardStateChangedCallback(ts);


		}

		void IDataService.AbordGame(int userID, int gameID)
		{
			
		}

		void IDataService.JoinGame(int userID, int gameID, Action<BackgammonOperationResult> callback)
		{
			
		}

		void IDataService.ChangeTurn(int GameID, TurnState ts)
		{

			string state = "0000000000000500030000000005000000000000000000000200";

			PlayerState ps = new PlayerState()
			{
				PlayerID = 0,
				State = PlayerState.GetStateFromString(state),
				FirstHalfState = 117440512,
				LastHalfState = 281474976710656,
				HasTurn = true
			};

			PlayerState os = new PlayerState()
			{
				PlayerID = 3,
				State = PlayerState.GetStateFromString(state),
				FirstHalfState = 35791360,
				LastHalfState = 35184372088837,
				HasTurn = false
			};

			// Next(36) yields 0 to 35, so nr covers 1 to 36, every key of dices.
			int nr = new Random(DateTime.Now.Millisecond).Next(36) + 1;
			// RemainingMoves and OriginalMoves are copies of the entry in dices, so playing the
			// turn leaves that entry whole for later turns.
			startTurnState = new TurnState()
					{
						PlayerState = ps,
						OpponentState = os,
						RemainingMoves = new ObservableCollection<int>(dices[nr]),
						OriginalMoves =new ObservableCollection<int>(dices[nr]),
						TurnNR = 1
					};

			// Only schedules delivery; the turn reaches the callback on the timer's first tick,
			// two seconds later.
			dt.Start();

		}

		void IDataService.UpdateGame(int gameID, TurnState state)
		{
			
		}

		#endregion
	}
}
