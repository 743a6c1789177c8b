''' <summary>
''' Checks recording and replay of games on the shared board. MakeRecording records Red's first two
''' moves and returns the recording's id. The load dialog is opened from the File menu, and an
''' Action queued in Ui.Answers fills and clicks the modal form when Ui's timer finds it. Replay is
''' then driven through the play, pause, jump and stop picture boxes. Its state is read from shared
''' globals such as SessionIsRecording, CurrentMove and RecordingID, and from Positions, a comma
''' list of every checker's point index. Each test makes its own recording first, so no test relies
''' on an id from another.
''' </summary>
Public Class RecordingTests
    <Fact>
    Public Sub LoadedRecordingStepsToItsEnd()
        Ui.Run(Sub()
                   ' ended holds the board right after Red's two recorded moves; with a human
                   ' opponent no computer move follows, so this is the position the replay must
                   ' reach.
                   Dim id = MakeRecording()
                   Dim ended = Positions()
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Dim l = CType(f, LoadRecording)
                                                              Assert.Contains(l.lv.Items.Cast(Of ListViewItem), Function(i) i.Text = id.ToString)
                                                              l.txt_game_id.Text = id.ToString
                                                              Ui.Click(l.btn_load)
                                                              Ui.Click(l.btn_exit)
                                                          End Sub))
                   Board.ToolStripMenuItem5.PerformClick()
                   ' Loading puts the board into replay: the progress group shows, the bar's
                   ' maximum equals the two recorded moves, and the checkers return to the
                   ' recording's start, so they differ from ended.
                   Assert.True(SessionIsRecording)
                   Assert.True(Board.grp_progression.Visible)
                   Assert.Equal(2, Board.pgr_bar.Maximum)
                   Assert.NotEqual(ended, Positions())
                   ' At speed index 0 the test expects each click on play to step exactly one
                   ' move: one click shows "Move 1 of 2" and the second reaches the end and the
                   ' recorded final position.
                   Board.cmb_play_speed.SelectedIndex = 0
                   Ui.Click(Board.pb_rec_play)
                   Assert.Equal("Move 1 of 2", Board.lbl_pgr.Text)
                   Ui.Click(Board.pb_rec_play)
                   Assert.Equal("End of Recording reached.", Board.lbl_pgr.Text)
                   Assert.Equal(ended, Positions())
               End Sub)
    End Sub

    <Fact>
    Public Sub UnfinishedRecordingIsNotListed()
        Ui.Run(Sub()
                   Dim finished = MakeRecording()
                   ' A second recording is started with a description but is never stopped or
                   ' saved as ended, so its id stays unfinished.
                   Ui.Answers.Enqueue("left unfinished")
                   Ui.Click(Board.pb_rec_record)
                   Roll(3, 1)
                   MoveWith(Board.Die1)
                   Dim unfinished = RecordingID
                   Dim listed As List(Of String) = Nothing
                   ' This handler only reads the listed ids and closes the dialog without loading,
                   ' so the running game is left as it is.
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Dim l = CType(f, LoadRecording)
                                                              listed = l.lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
                                                              Ui.Click(l.btn_exit)
                                                          End Sub))
                   Board.ToolStripMenuItem5.PerformClick()
                   Assert.Contains(finished.ToString, listed)
                   Assert.DoesNotContain(unfinished.ToString, listed)
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadingDuringAReplayLeavesTheNewRecordingAtItsStart()
        Ui.Run(Sub()
                   Dim first = MakeRecording()
                   Dim second = MakeRecording("Computer Opponent")
                   LoadRecorded(first)
                   Board.cmb_play_speed.SelectedIndex = 1
                   ' Speed index 1 lets PlayTimer step on its own; WaitFor pumps messages until
                   ' the first move has been replayed, so the next load happens in the middle of a
                   ' replay.
                   Ui.Click(Board.pb_rec_play)
                   Assert.True(Ui.WaitFor(Function() CurrentMove = 1))
                   ' Loading another recording while PlayTimer runs must stop the timer, reset
                   ' CurrentMove to 0 and take the new recording's opponent, here the computer.
                   LoadRecorded(second)
                   Assert.False(Board.PlayTimer.Enabled)
                   Assert.Equal(0, CurrentMove)
                   Assert.True(Board.rb_vs_computer.Checked)
               End Sub)
    End Sub
End Class

Public Class RecordingControlTests
    <Fact>
    Public Sub StopKeepsTheRecordedMoves()
        Ui.Run(Sub()
                   StartRunning()
                   Ui.Answers.Enqueue("stopped by hand")
                   Ui.Click(Board.pb_rec_record)
                   Assert.True(CurrentlyRecording)
                   Roll(3, 1)
                   MoveFrom(11, Board.Die1)
                   Ui.Click(Board.pb_rec_stop)
                   Assert.False(CurrentlyRecording)
                   ' Stopping by hand keeps the one move made: one Moves row for this id, and one
                   ' SaveGames row marked IS_RECORDING=1 with a game id set.
                   Assert.Equal(1, Get_Aantal("select count(*) from Moves where GME_ID=" & RecordingID))
                   Assert.Equal(1, Get_Aantal("select count(*) from SaveGames where IS_RECORDING=1 and GME_ID is not null and ID=" & RecordingID))
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelledDescriptionStartsNoRecording()
        Ui.Run(Sub()
                   StartRunning()
                   ' A cancelled description box must start no recording and must leave the record
                   ' button usable for another try.
                   Ui.Answers.Enqueue(Nothing)
                   Ui.Click(Board.pb_rec_record)
                   Assert.Equal("No description given, recording cancelled.", Ui.Shown.Last())
                   Assert.False(CurrentlyRecording)
                   Assert.True(Board.pb_rec_record.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ReplayPlaysPausesAndJumps()
        Ui.Run(Sub()
                   Dim id = MakeRecording()
                   Dim ended = Positions()
                   LoadRecorded(id)
                   Dim start = Positions()
                   Board.cmb_play_speed.SelectedIndex = 1
                   Ui.Click(Board.pb_rec_play)
                   Assert.True(Ui.WaitFor(Function() CurrentMove = 1))
                   Ui.Click(Board.pb_rec_pause)
                   Assert.False(Board.PlayTimer.Enabled)
                   ' Jumping to the end must show the final board and set CurrentMove to 2, the
                   ' recording's move count.
                   Ui.Click(Board.pb_rec_move2end)
                   Assert.Equal(ended, Positions())
                   Assert.Equal(2, CurrentMove)
                   Ui.Click(Board.pb_rec_back2start)
                   Assert.Equal(start, Positions())
                   Assert.Equal(0, CurrentMove)
                   Ui.Click(Board.pb_rec_stop)
                   Assert.False(SessionIsRecording)
                   Assert.False(Board.grp_progression.Visible)
                   Assert.True(Waiting4Dice)
               End Sub)
    End Sub

    <Fact>
    Public Sub ReplayTakesTheRecordedOpponent()
        Ui.Run(Sub()
                   Dim id = MakeRecording("Computer Opponent")
                   ' The radio is set to human first, so only the load can switch it back to the
                   ' computer stored with the recording.
                   Board.rb_man_to_man.Checked = True
                   LoadRecorded(id)
                   Assert.True(Board.rb_vs_computer.Checked)
                   Assert.Equal("Computer Opponent", Opponent)
               End Sub)
    End Sub
End Class
