/*
 * Declares game operations: creating and joining report their outcome via a
 * BackgammonOperationResult callback, while updating, aborting and changing turn return nothing.
 */
using System;
using GalaSoft.MvvmLight;
using Backgammon.Model;



namespace BackgammonAdviserMVVM.DataAccess
{
    public interface IDataService
    {
	// Method that starts a new game
	void CreateGame(int userID ,Action<BackgammonOperationResult> callback);

	void JoinGame(int userID, int gameID,Action<BackgammonOperationResult> callback);

	void UpdateGame(int gameID,TurnState state);

	void AbordGame(int userID, int gameID);

	void ChangeTurn(int GameID, TurnState ts);
   }
}
