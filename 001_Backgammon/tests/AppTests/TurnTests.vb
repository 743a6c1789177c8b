''' <summary>
''' Checks a game from the order throw to its end: the dice roll, moves and hits, undo, bearing off,
''' and the computer's turn. It also checks saved settings, the game log, and the restore and
''' removal of saved games. Turns are driven through Play, which sets the dice tags and calls the
''' program's handlers directly. The computer's turns and the dice roll run on the program's timers
''' and are awaited with Ui.WaitFor. Pawns holds thirty checkers, and these tests read Red's as the
''' first fifteen and Black's as the rest.
''' </summary>
Public Class TurnTests
    <Fact>
    Public Sub OrderThrowLetsTheHigherPlayFirstWithThoseDice()
        Ui.Run(Sub()
                   NewGame()
                   ' Each BepalenVolgorde call takes one player's order throw from Die1.Tag, Red's
                   ' first. Red throws 2 and Black 5, so Black plays first with 2 and 5.
                   Board.Die1.Tag = 2
                   BepalenVolgorde()
                   Board.Die1.Tag = 5
                   BepalenVolgorde()
                   Assert.Equal("Running", GameStage)
                   Assert.Equal("Black", PlayerSequence(0).MyColor)
                   ' the dice on screen are the dice a save stores
                   Assert.Same(My.MyProject.Forms.graphics.pb_dice_2.Image, Board.Die1.Image)
                   Assert.Equal(2, CInt(Board.Die1.Tag))
                   Assert.Equal(5, CInt(Board.Die2.Tag))
               End Sub)
    End Sub

    <Fact>
    Public Sub RollingTheDiceStartsTheTurn()
        Ui.Run(Sub()
                   StartRunning()
                   ' Clicking Die1 starts the dice timer; WaitFor pumps messages until the dice
                   ' have rolled and Waiting4Dice is cleared.
                   Ui.Click(Board.Die1)
                   Assert.True(Ui.WaitFor(Function() Not Waiting4Dice))
                   Assert.InRange(CInt(Board.Die1.Tag), 1, 6)
                   Assert.Equal("Red", TurnStatus(0).Player)
                   ' A double gives four move entries in TurnStatus, and any other throw gives
                   ' two.
                   Assert.Equal(If(CInt(Board.Die1.Tag) = CInt(Board.Die2.Tag), 4, 2), TurnStatus.Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub CheckerMovesAndHitsABlotToTheBar()
        Ui.Run(Sub()
                   RedHitsBlack()
                   Assert.Equal("Red", Points(22).Player)
                   ' The hit Black checker goes to the bar, index -42, and the bar count shows 01.
                   Assert.Equal("01", Board.lbl_blotbox_black.Text)
                   Assert.Contains(Pawns, Function(p) p.Player = "Black" AndAlso p.MyPointIndex = -42)
               End Sub)
    End Sub

    <Fact>
    Public Sub UndoTakesBackABarEntry()
        Ui.Run(Sub()
                   RedHitsBlack()
                   ' Red plays its 4 from index 18, then Black rolls 6-3 and enters from the bar
                   ' with the 3.
                   MoveFrom(18, Board.Die2)
                   Roll(6, 3)
                   Dim before = Positions()
                   MoveFrom(-42, Board.Die2)
                   Assert.Equal("00", Board.lbl_blotbox_black.Text)
                   ' Undo must put the entered checker back on the bar and restore the bar count,
                   ' not only move the checker.
                   Ui.Click(Board.pb_undo)
                   Assert.Equal(before, Positions())
                   Assert.Equal("01", Board.lbl_blotbox_black.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub BearingOffAllCheckersEndsTheGame()
        Ui.Run(Sub()
                   StartRunning()
                   ' Each 6-6 allows four moves, so four turns cover all fifteen checkers; the
                   ' GameStage check stops moving once the last checker is off and the game is
                   ' idle.
                   ResetBoardTest()
                   For turn = 1 To 4
                       CurrentPlayer = 0 ' Black passes
                       Roll(6, 6)
                       For m = 1 To 4
                           If GameStage = "Running" Then MoveWith(Board.Die1)
                       Next
                   Next
                   Assert.Equal("15", Board.lbl_redbox_count.Text)
                   Assert.Equal("Game over, player Red has won the game", Board.txt_info.Text)
                   Assert.Equal("Idle", GameStage)
                   Assert.True(Board.pb_crown.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ComputerPlaysBlacksTurn()
        Ui.Run(Sub()
                   StartRunning("Computer Opponent")
                   Roll(3, 1)
                   MoveFrom(11, Board.Die1)
                   MoveFrom(16, Board.Die2)
                   ' The last fifteen pawns are read as Black's; their positions must change once
                   ' the computer has played.
                   Dim black = Function() String.Join(",", Pawns.Skip(15).Select(Function(p) p.MyPointIndex))
                   Dim before = black()
                   ' The computer's turn runs on timers, so the test waits until Red is to roll
                   ' again.
                   Assert.True(Ui.WaitFor(Function() PlayerSequence(CurrentPlayer).MyColor = "Red" AndAlso Waiting4Dice))
                   Assert.NotEqual(before, black())
               End Sub)
    End Sub

    <Fact>
    Public Sub ComputerWaitsForItsOwnRoll()
        Ui.Run(Sub()
                   StartRunning()
                   PlayTurn(0, 3, 1, 11, 16)
                   ' Black's 6 from index 23 hits Red's blot on 17 and sends it to the bar; the 2
                   ' moves a checker from 7 to index 5.
                   PlayTurn(1, 6, 2, 23, 7)
                   ' Red's checker hit on 18 cannot enter on Black's 6-point with 6-6
                   Board.rb_vs_computer.Checked = True
                   Dim black = Function() String.Join(",", Pawns.Skip(15).Select(Function(p) p.MyPointIndex))
                   Dim before = black()
                   ' Red's 6-6 cannot enter, so the turn passes. Black's checkers must not move
                   ' with Red's dice, only after the computer's own roll, which brings the board
                   ' back to Red.
                   PlayTurn(0, 6, 6)
                   Assert.Equal(before, black())
                   Assert.True(Ui.WaitFor(Function() PlayerSequence(CurrentPlayer).MyColor = "Red" AndAlso Waiting4Dice))
               End Sub)
    End Sub

    <Fact>
    Public Sub OpponentAndPlaySpeedChoicesAreSaved()
        Ui.Run(Sub()
                   ' Changing the radio buttons and the speed combo must write the settings at
                   ' once; speed 3 gives a 3000 ms timer.
                   Board.rb_vs_computer.Checked = True
                   Assert.Equal("Computer Opponent", My.MySettings.Default.Opponent)
                   Board.rb_man_to_man.Checked = True
                   Assert.Equal("Human Opponent", My.MySettings.Default.Opponent)
                   Board.cmb_play_speed.SelectedIndex = 3
                   Assert.Equal("3", My.MySettings.Default.PlaySpeed)
                   Assert.Equal(3000, Board.PlayTimer.Interval)
               End Sub)
    End Sub

    <Fact>
    Public Sub GameLogIsSavedAndCleared()
        Ui.Run(Sub()
                   StartRunning()
                   Dim log = IO.Path.GetFullPath("gamelog.txt")
                   ' The file is deleted first, so the text read later comes only from this save.
                   IO.File.Delete(log)
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              ' The save dialog is found through its controls: the
                                                              ' file name box showing the default
                                                              ' Backgammon_gamelog_ name, and the Save button.
                                                              Ui.All(f).OfType(Of ComboBox).First(Function(c) c.Text.StartsWith("Backgammon_gamelog_")).Text = log
                                                              Ui.Click(Ui.All(f).OfType(Of Button).First(Function(b) b.Text = "Save"))
                                                          End Sub))
                   Board.ToolStripMenuItem1.PerformClick()
                   Assert.Equal("Game Log saved.", Ui.Shown.Last())
                   Assert.Contains("Red plays first, game on", IO.File.ReadAllText(log))
                   ' a file that cannot be created is reported, not thrown
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Ui.All(f).OfType(Of ComboBox).First(Function(c) c.Text.StartsWith("Backgammon_gamelog_")).Text = "/proc/gamelog.txt"
                                                              Ui.Click(Ui.All(f).OfType(Of Button).First(Function(b) b.Text = "Save"))
                                                          End Sub))
                   Board.ToolStripMenuItem1.PerformClick()
                   Assert.Equal("Can't create or write the file", Ui.Shown.Last())
                   ' Clear must empty the history list.
                   Ui.Click(Board.btn_clear)
                   Assert.Empty(Board.lst_history.Items)
               End Sub)
    End Sub

    <Fact>
    Public Sub SurplusLabelIsShownAfterARestore()
        Ui.Run(Sub()
                   StartRunning()
                   Roll(2, 1)
                   ' Red's 2 from index 16 lands on index 18, which the restore is expected to
                   ' show as 5+1.
                   MoveFrom(16, Board.Die1)
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Dim s = CType(f, Savegame)
                                                              s.txt_description.Text = "six on a point"
                                                              Ui.Click(s.btn_save)
                                                              Ui.Click(s.btn_exit)
                                                          End Sub))
                   Board.ToolStripMenuItem2.PerformClick()
                   ' A new game hides the label, so only the restore can show it again.
                   NewGame()
                   Assert.False(Board.lbl_plus1.Visible)
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   ' The restore form's own game id is left as it is, and the handler only
                   ' restores and closes.
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Ui.Click(CType(f, Restoregame).btn_restore)
                                                              Ui.Click(CType(f, Restoregame).btn_exit)
                                                          End Sub))
                   Board.ToolStripMenuItem3.PerformClick()
                   Assert.True(Board.lbl_plus1.Visible)
                   Assert.Equal("5+1", Board.lbl_plus1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub RemovedGameTakesItsRowsAlong()
        Ui.Run(Sub()
                   StartRunning()
                   Roll(3, 1)
                   Dim id = ""
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Dim s = CType(f, Savegame)
                                                              id = s.txt_game_id.Text
                                                              s.txt_description.Text = "to remove"
                                                              Ui.Click(s.btn_save)
                                                              Ui.Click(s.btn_exit)
                                                          End Sub))
                   Board.ToolStripMenuItem2.PerformClick()
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Dim r = CType(f, EditSaveGames)
                                                              ' The saved game is selected by its id; the form's
                                                              ' btn_restore then performs the removal that the
                                                              ' assertions check.
                                                              r.lv.Items.Cast(Of ListViewItem).First(Function(i) i.Text = id).Selected = True
                                                              Ui.Click(r.btn_restore)
                                                              Ui.Click(r.btn_exit)
                                                          End Sub))
                   Board.ToolStripMenuItem4.PerformClick()
                   ' Removing must delete the game's SaveGames row and its Checkers rows.
                   Assert.Equal(0, Get_Aantal("select count(*) from SaveGames where ID=" & id))
                   Assert.Equal(0, Get_Aantal("select count(*) from Checkers where GME_ID=" & id))
               End Sub)
    End Sub
End Class
