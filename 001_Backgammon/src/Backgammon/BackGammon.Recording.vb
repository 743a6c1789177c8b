' Provides the playback and stop controls for recorded games on the main form. The picture-box
' buttons swap between live, gotfocus and disabled images taken from the graphics form. Play
' either runs one recorded move at once (speed 0) or arms PlayTimer, which switches itself off on
' each tick and calls do_RecordedMove. Back-to-start and move-to-end reload the board through
' LoadBeginningOfGame and LoadEndGame, then reset the move counter, the progress bar and the
' buttons. doRecstop decides whether stopping cancels an empty recording, ends a playback, hands
' the game back to the user, or saves a live recording. The stop and pause buttons are disabled
' later by one-shot timers, not inside their own Click handlers.
Namespace Backgammon
Partial Public Class BackGammon
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each hover pair below restores the live image on leave and shows the gotfocus image on
    ''' enter.
    ''' </summary>
    Private Sub pb_rec_record_MouseLeave(sender As Object, e As EventArgs) Handles pb_rec_record.MouseLeave
        pb_rec_record.Image = graphics.pb_rec_record_live.Image
    End Sub

    Private Sub pb_rec_stop_MouseEnter(sender As Object, e As EventArgs) Handles pb_rec_stop.MouseEnter
        pb_rec_stop.Image = graphics.pb_rec_stop_gotfocus.Image
    End Sub

    Private Sub pb_rec_stop_MouseLeave(sender As Object, e As EventArgs) Handles pb_rec_stop.MouseLeave
        pb_rec_stop.Image = graphics.pb_rec_stop_live.Image
    End Sub

    Private Sub pb_rec_stop_Click(sender As Object, e As EventArgs) Handles pb_rec_stop.Click
        doRecstop()
    End Sub

    ''' <summary>
    ''' Only a disabled stop button is repainted here; while it is enabled, the image set by
    ''' MouseEnter stays.
    ''' </summary>
    Private Sub pb_rec_stop_MouseHover(sender As Object, e As EventArgs) Handles pb_rec_stop.MouseHover
        If pb_rec_stop.Enabled = False Then
            pb_rec_stop.Image = graphics.pb_rec_stop_disabled.Image
        End If
    End Sub

    Private Sub pb_rec_play_MouseEnter(sender As Object, e As EventArgs) Handles pb_rec_play.MouseEnter
        pb_rec_play.Image = graphics.pb_rec_play_gotfocus.Image
    End Sub

    Private Sub pb_rec_play_MouseLeave(sender As Object, e As EventArgs) Handles pb_rec_play.MouseLeave
        pb_rec_play.Image = graphics.pb_rec_play_live.Image
    End Sub

    ''' <summary>
    ''' The timer is switched off before the move is played, so each tick plays exactly one move. In
    ''' this file only the play button turns it back on.
    ''' </summary>
    Private Sub PlayTimer_Tick(sender As Object, e As EventArgs) Handles PlayTimer.Tick
        PlayTimer.Enabled = False
        do_RecordedMove()
    End Sub

    ''' <summary>
    ''' Play enables stop, back-to-start and move-to-end. Pause is enabled only when a speed is set,
    ''' because at speed 0 a single move is played at once and there is no timer to pause.
    ''' </summary>
    Private Sub pb_rec_play_Click(sender As Object, e As EventArgs) Handles pb_rec_play.Click
        pb_rec_stop.Enabled = True
        pb_rec_stop.Image = graphics.pb_rec_stop_live.Image
        ' Clears the flag that the pause button sets.
        RecPlaypausePressed = False
        If PlaySpeed = 0 Then
            pb_rec_pause.Enabled = False
            pb_rec_pause.Image = graphics.pb_rec_pause_disabled.Image
        Else
            pb_rec_pause.Enabled = True
            pb_rec_pause.Image = graphics.pb_rec_pause_live.Image
        End If
        pb_rec_back2start.Enabled = True
        pb_rec_back2start.Image = graphics.pb_rec_back2start_live.Image
        pb_rec_move2end.Enabled = True
        pb_rec_move2end.Image = graphics.pb_rec_move2end_live.Image
        If PlaySpeed = 0 Then
            do_RecordedMove()
        Else
            PlayTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Stops the timer and raises the pause flag. The pause button is disabled one Pause_stop_timer
    ''' tick later rather than inside this handler.
    ''' </summary>
    Private Sub pb_rec_pause_Click(sender As Object, e As EventArgs) Handles pb_rec_pause.Click
        RecPlaypausePressed = True
        PlayTimer.Enabled = False
        Log("Run of Game " & RecordingID & " paused")
        doPauseDisable()
    End Sub

    Private Sub pb_rec_pause_MouseEnter(sender As Object, e As EventArgs) Handles pb_rec_pause.MouseEnter
        pb_rec_pause.Image = graphics.pb_rec_pause_gotfocus.Image
    End Sub

    Private Sub pb_rec_pause_MouseLeave(sender As Object, e As EventArgs) Handles pb_rec_pause.MouseLeave
        If pb_rec_pause.Enabled = True Then
            pb_rec_pause.Image = graphics.pb_rec_pause_live.Image
        End If
    End Sub

    ''' <summary>
    ''' Rewinds playback to the first recorded move. RecordedMoves must hold at least one entry,
    ''' because element 0 supplies the dice, the player and the colour.
    ''' </summary>
    Private Sub pb_rec_back2start_Click(sender As Object, e As EventArgs) Handles pb_rec_back2start.Click
        Me.Cursor = Cursors.Default
        Dim bekl As Boolean = False

        RecordingID = Recording_GME_ID

        ' Parks the red cross back on pb_park_vink and hides it, so no die from the earlier
        ' position stays crossed out.
        pb_red_cross.Parent = pb_park_vink
        pb_red_cross.Visible = False
        LoadBeginningOfGame(bekl)
        ' The flag passed to the loader is checked afterwards. If it is still False, the method
        ' stops and leaves the board as the loader left it.
        If bekl = False Then
            Me.Cursor = Cursors.Default
            Log("Unexpected error loading beginning of recording")
            MsgBox("Could not succesfully load beginning of game, game may be unplayable now.", MsgBoxStyle.Exclamation, "Backgammon says:")
            Exit Sub
        End If
        CurrentMove = 0
        pgr_bar.Value = 0
        pb_rec_play.Enabled = True
        pb_rec_play.Image = graphics.pb_rec_play_live.Image
        ' The die image is looked up by control name, for example a die value of 5 selects
        ' graphics.pb_dice_5.
        Die1.Image = TryCast(graphics.Controls("pb_dice_" & RecordedMoves(0).Die1.ToString), PictureBox).Image
        Die2.Image = TryCast(graphics.Controls("pb_dice_" & RecordedMoves(0).Die2.ToString), PictureBox).Image
        CurrentPlayer = RecordedMoves(0).PlayerID
        ' Both branches set Lastplayer and PlayerMoveNumber the same way and differ only in the
        ' colour image. Any other Player value leaves all three unchanged.
        Select Case RecordedMoves(0).Player
            Case "Red"
                Lastplayer = CurrentPlayer
                PlayerMoveNumber = 0
                pctCurrKleur.Image = graphics.pb_red.Image
            Case "Black"
                PlayerMoveNumber = 0
                Lastplayer = CurrentPlayer
                pctCurrKleur.Image = graphics.pb_black.Image
        End Select
        txt_info.Text = "Press Start to run Recording"
        lbl_pgr.Text = "Beginning of Recording reached."
        Log("Move to beginning of recording succesful")
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub pb_rec_back2start_MouseEnter(sender As Object, e As EventArgs) Handles pb_rec_back2start.MouseEnter
        pb_rec_back2start.Image = graphics.pb_rec_back2start_gotfocus.Image
    End Sub

    Private Sub pb_rec_back2start_MouseLeave(sender As Object, e As EventArgs) Handles pb_rec_back2start.MouseLeave
        pb_rec_back2start.Image = graphics.pb_rec_back2start_live.Image
    End Sub

    ''' <summary>
    ''' Jumps to the final position. RecordingID becomes the ID of the SaveGames row whose GME_ID
    ''' matches Recording_GME_ID.
    ''' </summary>
    Private Sub pb_rec_move2end_Click(sender As Object, e As EventArgs) Handles pb_rec_move2end.Click
        Dim bekl As Boolean = False, iSQL As String = "select ID from SaveGames where GME_ID=" & Recording_GME_ID

        RecordingID = Get_Aantal(iSQL)
        Savegame.txt_game_id.Text = RecordingID.ToString
        Me.Cursor = Cursors.AppStarting
        LoadEndGame(bekl)
        ' On a load failure the method returns early and the play button keeps its previous state.
        If bekl = False Then
            Me.Cursor = Cursors.Default
            Log("Unexpected error loading end of recording")
            MsgBox("Could not succesfully load End of game, game may be unplayable now.", MsgBoxStyle.Exclamation, "Backgammon says:")
            Exit Sub
        End If
        pb_rec_play.Enabled = False
        pb_rec_play.Image = graphics.pb_rec_play_disabled.Image
        ' CurrentMove is set one past the last index. doRecstop then computes LastMoveIx = Length
        ' - 1 and takes the end-of-game branch. For example, with 10 moves, CurrentMove becomes 10
        ' and LastMoveIx becomes 9.
        CurrentMove = RecordedMoves.Length
        pgr_bar.Value = RecordedMoves.Length
        lbl_pgr.Text = "End of Recording reached."
        Log("Move to end of recording succesful")
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub pb_rec_move2end_MouseEnter(sender As Object, e As EventArgs) Handles pb_rec_move2end.MouseEnter
        pb_rec_move2end.Image = graphics.pb_rec_move2end_gotfocus.Image
    End Sub

    Private Sub pb_rec_move2end_MouseLeave(sender As Object, e As EventArgs) Handles pb_rec_move2end.MouseLeave
        pb_rec_move2end.Image = graphics.pb_rec_move2end_live.Image
    End Sub

    ''' <summary>
    ''' Public entry point that arms the one-shot timer which disables the pause button.
    ''' </summary>
    Public Sub doPauseDisable()
        Pause_stop_timer.Enabled = True
    End Sub

    ''' <summary>
    ''' The first case handles a recording session with no Moves rows for RecordingID. Its SaveGames
    ''' row is deleted with SQLite foreign-key enforcement turned on, so any foreign-key actions
    ''' declared in the schema apply to the delete.
    ''' </summary>
    Private Sub doRecstop()
        If CurrentlyRecording = True AndAlso Get_Aantal("select count(*) from Moves where gme_id = " & RecordingID) = 0 Then
            'Delete unsaved game details from savegame table
            Me.Cursor = Cursors.AppStarting
            Log("Nothing recorded, Recording cancelled.")
            ExecuteSQL("PRAGMA foreign_keys = ON; delete from SaveGames where ID =" & RecordingID)
            grp_progression.Visible = False
            grp_progression.Parent = Me
            grp_progression.SendToBack()
            SessionIsRecording = False
            CurrentlyRecording = False
            RecordingAllowed = True
            SetRecordingButtons()
            Stop_timer.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Sub
        ElseIf SessionIsRecording = True And CurrentMove = 0 Then
            'it is recorded but cancel before first move
            grp_progression.Visible = False
            grp_progression.Parent = Me
            grp_progression.SendToBack()
            doRecStopEndGame()
            txt_info.Text = SaveGameArray(0).TXT_INFO
            Exit Sub
        Else
            Me.Cursor = Cursors.AppStarting
            ' The third case is a playback stopped part-way through. LastMoveIx is the index of
            ' the last move shown, so the user takes over from that position.
            If SessionIsRecording = True Then
                PlayTimer.Enabled = False
                SessionIsRecording = False
                CurrentlyRecording = False
                RecordingAllowed = True 'as the user decided to take control the player will be the active player to process his turn
                grp_progression.Visible = False
                grp_progression.Parent = Me
                grp_progression.SendToBack()
                Dim LastMoveIx As Integer = CurrentMove - 1
                If LastMoveIx = RecordedMoves.Length - 1 Then
                    doRecStopEndGame()
                    Exit Sub
                Else
                    'Prepare for user to continue game from paused recoring:
                    'First Check for the actual active player as "swaping players" will
                    'be called and only if the active player really will change it is 
                    'allowed to swap

                    Dim iPlayer As String = RecordedMoves(LastMoveIx).Player, iNxtPlayer As String = "", iNxtInfo As String = "", currGME_ID As Integer = 0
                    ' The next player and info text normally come from the following recorded
                    ' move. Otherwise they are read from the SaveGames txt_info, and the player
                    ' counts as Red if that text contains "Red" and as Black if not.
                    If LastMoveIx < RecordedMoves.Length - 1 Then
                        iNxtPlayer = RecordedMoves(LastMoveIx + 1).Player
                        iNxtInfo = RecordedMoves(LastMoveIx + 1).Txt_info
                    Else
                        'User is viewing last move processed (of the total game !) 
                        'the recording was aaerted at the last moment of the game
                        'in other terms the recording reached the end of the game 
                        'unattended 
                        currGME_ID = Get_Aantal("select GME_ID from Savegames where ID= " & Recording_GME_ID)
                        iNxtInfo = Get_String("select txt_info from SaveGames where ID  =" & currGME_ID)
                        If InStr(iNxtInfo, "Red") <> 0 Then
                            iNxtPlayer = "Red"
                        Else
                            iNxtPlayer = "Black"
                        End If

                    End If
                    ' If the next move belongs to the other player, the flags and buttons are
                    ' reset and SwapPlayers runs. The method returns before the shared tail below.
                    If iPlayer <> iNxtPlayer Then ' a player swap will be executed
                        Me.Cursor = Cursors.Default
                        SessionIsRecording = False
                        CurrentlyRecording = False
                        RecordingAllowed = True 'as the user decided to take control of the game the player will be the active player and is allowed to process his turn
                        SetRecordingButtons()
                        Log("Run of Game " & Recording_GME_ID & " ended.")
                        Log("User back in control, swapping players")
                        Stop_timer.Enabled = True
                        SwapPlayers()
                        Exit Sub
                    Else ' no player swap
                        ' If the same player continues, that player's turn state is rebuilt from
                        ' the last move. A double grants the recorded AllowedDoubleCount plus one.
                        txt_info.Text = iNxtInfo
                        If RecordedMoves(LastMoveIx).Die1 = RecordedMoves(LastMoveIx).Die2 Then
                            AllowedDoubleCount = RecordedMoves(LastMoveIx).AllowedDoubleCount + 1
                        End If

                        pb_groene_vink.Parent = pb_park_vink
                        pb_groene_vink.Visible = False

                        ' A die marked as used gets count 0 and the red cross overlay, and an
                        ' unused die gets count 1. Only one pb_red_cross control exists, so when
                        ' both dice are used it ends up on Die2.
                        If RecordedMoves(LastMoveIx).Die1_checked Then
                            AllowedDie1Count = 0
                            pb_red_cross.Parent = Die1
                            pb_red_cross.Location = New Point(0, 0)
                            pb_red_cross.BringToFront()
                            pb_red_cross.Visible = True
                        Else
                            AllowedDie1Count = 1

                        End If
                        If RecordedMoves(LastMoveIx).Die2_checked Then
                            AllowedDie2Count = 0
                            pb_red_cross.Parent = Die2
                            pb_red_cross.Location = New Point(0, 0)
                            pb_red_cross.BringToFront()
                            pb_red_cross.Visible = True
                        Else
                            AllowedDie2Count = 1
                        End If

                        ' The last move's own text overwrites iNxtInfo, and that text decides
                        ' which waiting state is restored below.
                        txt_info.Text = RecordedMoves(LastMoveIx).Txt_info 'the fact of resuming from the recording is saved with the last move
                        ' The player is waiting to pick a checker. For a computer opponent,
                        ' doBlack continues the turn at once.
                        If InStr(txt_info.Text, "selects the next Checker to move.") <> 0 Then
                            Waiting4Selection = True
                            Waiting4SelectDice2Play = True
                            Waiting4Dice = False
                            If PlayerSequence(CurrentPlayer).MyTypeOfPlayer = "Computer Opponent" Then
                                doBlack()
                            End If
                        End If
                        ' The player is waiting to pick a die. The next recorded move's checker is
                        ' marked as selected, and the green tick is put on the picture box inside
                        ' its source control that has the same name. This needs a move at
                        ' LastMoveIx + 1.
                        If InStr(txt_info.Text, "Click the desired Die to complete the move.") <> 0 Then
                            Pawns(RecordedMoves(LastMoveIx + 1).Checker_ID).Selected4Move = True
                            Dim ConPan As PictureBox = TryCast(Controls(RecordedMoves(LastMoveIx + 1).Source), PictureBox)
                            For Each vPawn As PictureBox In ConPan.Controls.OfType(Of PictureBox)()
                                If vPawn.Name = Pawns(RecordedMoves(LastMoveIx + 1).Checker_ID).Name Then
                                    pb_groene_vink.Parent = vPawn
                                    pb_groene_vink.Location = New Point(6, 7)
                                    pb_groene_vink.Visible = True
                                    pb_groene_vink.BringToFront()

                                    Exit For
                                End If
                            Next
                            Waiting4Selection = False
                            Waiting4SelectDice2Play = True
                            Waiting4Dice = True
                        End If
                        ' An exact match on the info text resumes a computer opponent's turn that
                        ' was in progress.
                        If PlayerSequence(CurrentPlayer).MyTypeOfPlayer = "Computer Opponent" AndAlso txt_info.Text = "Player Black Processes his turn." Then
                            Waiting4Selection = True
                            Waiting4SelectDice2Play = True
                            Waiting4Dice = False
                            doBlack()
                        End If

                    End If
                    SessionIsRecording = False
                    CurrentlyRecording = False
                    RecordingAllowed = True
                    Log("Run of Game " & Recording_GME_ID & " ended.")
                    Log("User back in control")
                End If
            ElseIf CurrentlyRecording = True Then
                'the recording is stopped before the end of the game is reached
                SessionIsRecording = False
                CurrentlyRecording = False
                RecordingAllowed = True
                SaveEndGame()
                Log("Recording " & RecordingID & " ended.")
            End If
            ' Shared tail for the third case: restore the cursor and buttons, and disable the stop
            ' button one timer tick later.
            Me.Cursor = Cursors.Default
            SetRecordingButtons()
            Stop_timer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' One-shot timer: it disables the stop button and then switches itself off, so it acts once
    ''' after each stop.
    ''' </summary>
    Private Sub Stop_timer_Tick(sender As Object, e As EventArgs) Handles Stop_timer.Tick
        pb_rec_stop.Image = graphics.pb_rec_stop_disabled.Image
        pb_rec_stop.Enabled = False
        Stop_timer.Enabled = False
    End Sub

    ''' <summary>
    ''' The combo text is converted with CInt, so text that is not numeric throws. The value is
    ''' stored in settings as text and survives a restart.
    ''' </summary>
    Private Sub cmb_play_speed_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_play_speed.SelectedIndexChanged
        PlaySpeed = CInt(cmb_play_speed.Text)
        My.Settings.PlaySpeed = PlaySpeed.ToString
        My.Settings.Save()
        If PlaySpeed = 0 Then
            pb_rec_pause.Enabled = False
            pb_rec_pause.Image = graphics.pb_rec_pause_disabled.Image
        Else
            ' The interval is in milliseconds, so a speed of 3 gives 3000. A speed of 0 leaves the
            ' interval unchanged, because play bypasses the timer in that case.
            PlayTimer.Interval = PlaySpeed * 1000
        End If

    End Sub

    ''' <summary>
    ''' One-shot timer that disables the pause button and then switches itself off.
    ''' </summary>
    Private Sub Pause_stop_timer_Tick(sender As Object, e As EventArgs) Handles Pause_stop_timer.Tick
        pb_rec_pause.Image = graphics.pb_rec_pause_disabled.Image
        pb_rec_pause.Enabled = False
        Pause_stop_timer.Enabled = False
    End Sub

End Class
End Namespace
