using Backgammon;

// What Android does when it launches the app: create the main activity and call its OnCreate,
// which builds the game and runs it (here in a desktop window) until it exits.
new MainActivity().PerformCreate(null);
