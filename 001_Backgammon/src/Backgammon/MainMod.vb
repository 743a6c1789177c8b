Imports System.Data.SQLite

Namespace Backgammon
Module MainMod
    Sub doDiceClick(ByVal LeftOrRight As String)
        ' --------------------------------------------------------------------+
        '       beide dice kunnen op verschillende manieren worden           |
        '       benaderd, de een vervangt de andere, vandaar de centralisatie|
        '       Als er teruggespoeld wordt door player dan moet deze
        '       procedure niet worden aangeroepen, alleen als er met
        '       game wordt gehandeld, dus als er teruggespoeld wordt gaat het
        '       fout omdat de beurt van de spelers niet klopt, dus:
        '       Afvangen als game niet in sessie
        '       Als gamestage idle dan dice niet gebruiken
        ' ---------------------------------------------------------------------
        If Not SessionIsRecording Then
            ' With no game running, a click only offers a new game. While a game runs, the dice
            ' roll only when Waiting4Dice is set.
            If GameInSession = False Then
                If MsgBox("No game In session currently, start a New one?", vbYesNo + vbQuestion, "Backgammon says:") = vbYes Then
                    StartNewGame()
                End If
            Else
                If Waiting4Dice Then      'ongeacht speler is dice aan de beurt
                    Select Case GameStage
                        Case "Initial"
                            'gamestage is "initial", gooi eerst met een enkele dice om de bepalen wie eerst mag, alleen Die1 wordt gebruikt
                            BackGammon.Die1.Image = My.Forms.graphics.dice_gif.Image
                            BackGammon.Timer.Enabled = True
                        Case "Running"
                            'game is already in progress gebruik beide
                            BackGammon.Die1.Image = My.Forms.graphics.dice_gif.Image
                            BackGammon.Die2.Image = My.Forms.graphics.dice_gif.Image
                            BackGammon.Timer.Enabled = True
                        Case Else
                            MsgBox("Unknown gamestage")
                    End Select
                End If
            End If
        End If
        Return
    End Sub

    ''' <summary>
    ''' Replays one record per call. The last record is not moved; the saved end situation of the
    ''' game is loaded instead.
    ''' </summary>
    Sub do_RecordedMove()
        ' -----------------------------------------------------------------------------------------------------
        '       Purpose: Read global array RecordedMoves and execute next move
        '       Subcalls: doActualMove
        ' -----------------------------------------------------------------------------------------------------
        CurrentMove = CurrentMove + 1
        ' ---------------------------------------------------------------------------------------------------
        '       Guard: check for end of recording 
        ' ---------------------------------------------------------------------------------------------------
        If CurrentMove > RecordedMoves.Length Then
            'End of recording reached
            CurrentMove = RecordedMoves.Length
            ' Past the end, CurrentMove is held at the last record and play is disabled.
            BackGammon.pb_rec_play.Enabled = False
            BackGammon.pb_rec_play.Image = My.Forms.graphics.pb_rec_play_disabled.Image
            Return
        End If
        '       Fill Info
        Dim my_ij As Integer
        my_ij = CurrentMove - 1       'my Movecount starts at 1, so array inx is one lower
        ' The cross is parked first. Each record shows it again only on the dice it marks as used.
        BackGammon.pb_red_cross.Parent = BackGammon.pb_park_vink
        BackGammon.pb_red_cross.Visible = False
        ' A die Tag holds the number of spots as text and selects the image "pb_dice_N" on the
        ' graphics form.
        BackGammon.Die1.Tag = RecordedMoves(my_ij).Die1.ToString
        BackGammon.Die2.Tag = RecordedMoves(my_ij).Die2.ToString

        Dim btn_pic As PictureBox
        btn_pic = My.Forms.graphics.Controls("pb_dice_" & BackGammon.Die1.Tag)
        BackGammon.Die1.Image = btn_pic.Image
        If RecordedMoves(my_ij).Die1_checked Then
            BackGammon.pb_red_cross.Parent = BackGammon.Die1
            BackGammon.pb_red_cross.Location = New Point(0, 0)
            BackGammon.pb_red_cross.BringToFront()
            BackGammon.pb_red_cross.Visible = True
        End If

        btn_pic = My.Forms.graphics.Controls("pb_dice_" & BackGammon.Die2.Tag)
        BackGammon.Die2.Image = btn_pic.Image
        If RecordedMoves(my_ij).Die2_checked Then
            BackGammon.pb_red_cross.Parent = BackGammon.Die2
            BackGammon.pb_red_cross.Location = New Point(0, 0)
            BackGammon.pb_red_cross.BringToFront()
            BackGammon.pb_red_cross.Visible = True
        End If
        '       Set current player and correct moveNumber
        CurrentPlayer = RecordedMoves(my_ij).PlayerID
        ' Move numbers count consecutive records of the same player: Red, Red, Black gives Red 1,
        ' Red 2, Black 1.
        If CurrentPlayer = Lastplayer Then
            PlayerMoveNumber = PlayerMoveNumber + 1
        Else
            Lastplayer = CurrentPlayer
            PlayerMoveNumber = 1
        End If
        Select Case RecordedMoves(my_ij).Player
            Case "Red"
                BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_red.Image
                BackGammon.txt_info.Text = "Playing " & "Red Move " & PlayerMoveNumber.ToString
            Case "Black"
                BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_black.Image
                BackGammon.txt_info.Text = "Playing " & "Black Move " & PlayerMoveNumber.ToString
        End Select
        ' -----------------------------------------------------------------------
        '       Guard: check for end of recording
        ' -----------------------------------------------------------------------
        BackGammon.pgr_bar.Value = CurrentMove
        ' At the last record, the end situation is loaded instead of replaying the move, so the
        ' board matches the stored end of the game.
        If CurrentMove = RecordedMoves.Length Then
            BackGammon.lbl_pgr.Text = "End of Recording reached."

            Dim SQL As String = "select ID from SaveGames where GME_ID=" & Recording_GME_ID
            Dim IsSuccess As Boolean = False
            RecordingID = Get_Aantal(SQL)
            Savegame.txt_game_id.Text = RecordingID.ToString
            BackGammon.Cursor = Cursors.AppStarting
            LoadEndGame(IsSuccess)
            If Not IsSuccess Then
                BackGammon.Cursor = Cursors.Default
                Log("Unexpected error loading end of recording")
                MsgBox("Could not succesfully load End of game, game may be unplayable now.", MsgBoxStyle.Exclamation, "Backgammon says:")
                Return
            End If

            BackGammon.pb_rec_play.Enabled = False
            BackGammon.pb_rec_play.Image = My.Forms.graphics.pb_rec_play_disabled.Image

            BackGammon.pgr_bar.Value = RecordedMoves.Length
            BackGammon.lbl_pgr.Text = "End of Recording reached."
            BackGammon.PlayTimer.Enabled = False

            BackGammon.Cursor = Cursors.Default
            Return

        End If

        BackGammon.lbl_pgr.Text = "Move " & CurrentMove & " of " & RecordedMoves.Length
        ' The replay acts as if a die had already been clicked: no dice are awaited and a die may
        ' be played.
        Waiting4Dice = False 'Act as will already have clicked a die. (which is done in the Sourcecode)
        Waiting4SelectDice2Play = True
        UnselectAllCheckers()    'De-select all Checkers
        ' Only the recorded checker is selected, so doActualMove moves that one.
        Pawns(RecordedMoves(my_ij).Checker_ID).Selected4Move = True
        ' OverRuleDiceBan is set only while the replayed move runs.
        OverRuleDiceBan = True
        doActualMove(RecordedMoves(my_ij).Ogen, RecordedMoves(my_ij).Destination)
        OverRuleDiceBan = False
        ' When SessionIsRecording is set, doActualMove skips its dice logic, so the dice
        ' allowances are taken from the record.
        AllowedDoubleCount = RecordedMoves(my_ij).AllowedDoubleCount
        AllowedDie1Count = RecordedMoves(my_ij).AllowedDie1Count
        AllowedDie2Count = RecordedMoves(my_ij).AllowedDie2Count
        ' PlaySpeed 0 means step by step, so the timer is not restarted. It also stays off while
        ' paused or at the last record.
        If PlaySpeed <> 0 Then
            If CurrentMove < RecordedMoves.Length And Not RecPlaypausePressed Then
                BackGammon.PlayTimer.Enabled = True
            End If
        End If
        Return
    End Sub

    ''' <summary>
    ''' Ends a replay and hands control back to the user. Game state is restored from the first
    ''' SaveGameArray row, and recording is allowed again only when that state is "Running".
    ''' </summary>
    Public Sub doRecStopEndGame()
        BackGammon.Cursor = Cursors.AppStarting
        Waiting4Dice = SaveGameArray(0).WAIT4DICE
        Waiting4Selection = SaveGameArray(0).WAIT4SELECT
        Waiting4SelectDice2Play = SaveGameArray(0).WAIT4SELECTDICE2PLAY
        GameStage = SaveGameArray(0).GAMESTAGE
        GameInSession = SaveGameArray(0).GAME_IN_SESSION
        CurrentPlayer = SaveGameArray(0).CURRENT_PLAYER
        AllowedDie1Count = SaveGameArray(0).ALLOWED_DIE1_COUNT
        AllowedDie2Count = SaveGameArray(0).ALLOWED_DIE2_COUNT
        AllowedDoubleCount = SaveGameArray(0).ALLOWED_DBL_COUNT

        SessionIsRecording = False
        CurrentlyRecording = False
        If GameStage = "Running" Then
            RecordingAllowed = True
        Else
            RecordingAllowed = False
        End If

        Log("Run of Game " & Recording_GME_ID & " ended.")
        Log("User back in control")

        BackGammon.Cursor = Cursors.Default
        SetRecordingButtons()
        BackGammon.Stop_timer.Enabled = True
        Return
    End Sub
    ''' <summary>
    ''' Three button states: idle, replay and recording. Idle enables only record, and only when
    ''' RecordingAllowed. Replay (SessionIsRecording) enables play, stop, back to start, to end and
    ''' speed. Recording (CurrentlyRecording) enables only stop. Replay is tested before recording.
    ''' </summary>
    Public Sub SetRecordingButtons()
        ' --------------------------------------------------------------------------------------------------------
        '       RecordingAllowed: must have loaded esp. a situation
        If Not SessionIsRecording And Not CurrentlyRecording Then
            BackGammon.cmb_play_speed.Enabled = False
            If RecordingAllowed Then
                BackGammon.pb_rec_record.Image = My.Forms.graphics.pb_rec_record_live.Image
                BackGammon.pb_rec_record.Enabled = True
            Else
                BackGammon.pb_rec_record.Image = My.Forms.graphics.pb_rec_record_disabled.Image
                BackGammon.pb_rec_record.Enabled = False
            End If
            BackGammon.pb_rec_stop.Image = My.Forms.graphics.pb_rec_stop_disabled.Image
            BackGammon.pb_rec_stop.Enabled = False
            BackGammon.pb_rec_play.Image = My.Forms.graphics.pb_rec_play_disabled.Image
            BackGammon.pb_rec_play.Enabled = False
            BackGammon.pb_rec_pause.Image = My.Forms.graphics.pb_rec_pause_disabled.Image
            BackGammon.pb_rec_pause.Enabled = False
            BackGammon.pb_rec_back2start.Image = My.Forms.graphics.pb_rec_back2start_disabled.Image
            BackGammon.pb_rec_back2start.Enabled = False
            BackGammon.pb_rec_move2end.Image = My.Forms.graphics.pb_rec_move2end_disabled.Image
            BackGammon.pb_rec_move2end.Enabled = False
            Return
        End If
        ' -------------------------------------------------------------------------------
        '       SessionIsRecording 
        If SessionIsRecording Then
            BackGammon.cmb_play_speed.Enabled = True
            BackGammon.pb_rec_record.Image = My.Forms.graphics.pb_rec_record_disabled.Image
            BackGammon.pb_rec_record.Enabled = False
            BackGammon.pb_rec_stop.Image = My.Forms.graphics.pb_rec_stop_live.Image
            BackGammon.pb_rec_stop.Enabled = True
            BackGammon.pb_rec_pause.Image = My.Forms.graphics.pb_rec_pause_disabled.Image
            BackGammon.pb_rec_pause.Enabled = False
            BackGammon.pb_rec_play.Image = My.Forms.graphics.pb_rec_play_live.Image
            BackGammon.pb_rec_play.Enabled = True
            BackGammon.pb_rec_back2start.Image = My.Forms.graphics.pb_rec_back2start_live.Image
            BackGammon.pb_rec_back2start.Enabled = True
            BackGammon.pb_rec_move2end.Image = My.Forms.graphics.pb_rec_move2end_live.Image
            BackGammon.pb_rec_move2end.Enabled = True
            Return
        End If
        ' -------------------------------------------------------------------------------
        '        CurrentlyRecording
        If CurrentlyRecording Then
            BackGammon.cmb_play_speed.Enabled = False
            BackGammon.pb_rec_record.Image = My.Forms.graphics.pb_rec_record_disabled.Image
            BackGammon.pb_rec_record.Enabled = False
            BackGammon.pb_rec_play.Image = My.Forms.graphics.pb_rec_play_disabled.Image
            BackGammon.pb_rec_play.Enabled = False
            BackGammon.pb_rec_pause.Image = My.Forms.graphics.pb_rec_pause_disabled.Image
            BackGammon.pb_rec_pause.Enabled = False
            BackGammon.pb_rec_back2start.Image = My.Forms.graphics.pb_rec_back2start_disabled.Image
            BackGammon.pb_rec_back2start.Enabled = False
            BackGammon.pb_rec_move2end.Image = My.Forms.graphics.pb_rec_move2end_disabled.Image
            BackGammon.pb_rec_move2end.Enabled = False
            BackGammon.pb_rec_stop.Image = My.Forms.graphics.pb_rec_stop_live.Image
            BackGammon.pb_rec_stop.Enabled = True
            Return
        End If
    End Sub
    ''' <summary>
    ''' A blank description cancels without writing anything. RecordingID is taken from
    ''' GME_SEQ1_NEXTVAL before the start situation is written under it. Moves are numbered from 0
    ''' only once that write succeeds.
    ''' </summary>
    Public Sub InitRecording(ByRef Success As Boolean)
        '   getting here there are no givens, it is all about to write the start situation
        Success = False
        Dim Prompt As String = "Please give a description for this recording"
        Dim Title As String = "Recording description:"
        Dim response = ""
        response = InputBox(Prompt, Title)
        If Len(response) = 0 Then
            'no description given
            MsgBox("No description given, recording cancelled.", MsgBoxStyle.Exclamation, "Backgammon says:")
            Return
        End If
        BackGammon.Cursor = Cursors.AppStarting
        RecordingID = GME_SEQ1_NEXTVAL()
        Savegame.txt_game_id.Text = RecordingID
        WriteRecordingStartSituatie(Success, response)
        If Success Then
            MoveNumber = 0
            CurrentlyRecording = True
            BackGammon.Cursor = Cursors.Default
            Log("Recording started with ID " & RecordingID)
        End If
    End Sub
    ''' <summary>
    ''' DontGo2ActualMove is cleared at the start of every turn. SwapPlayers sets it when Red gets
    ''' the dice against the computer, and doActualMove and doBlack stop once it is set.
    ''' </summary>
    Sub ProcessThisTurn()
        '       This procedure is called whenever a new turn starts, regardless of the player
        '       it combines the dice, sets the proper ArrayTurnStatus and identifies which Checkers
        '       can be moved
        Dim ij As Integer
        Dim LoopAgain As Boolean
        Dim CountMoves As Integer
        ' ------------------------------------------------------------------------
        '       set the TurnStatus array according the dice
        '       if die's are equal(double) then array must be long-4
        '       otherwise the array is 2 long
        DontGo2ActualMove = False
        TakeBackAllowed = False 'is determined at start of move, when checker is selected
        SetTakebackImage()
        ' Equal dice give four entries sharing AllowedDoubleCount = 4. Other dice give two
        ' entries, one per die, each allowed once.
        If BackGammon.Die1.Tag = BackGammon.Die2.Tag Then
            ReDim TurnStatus(0 To 3)
            CountMoves = GetMoveCountPerDieValue(BackGammon.Die1.Tag)
            AllowedDoubleCount = 4
            For ij = 0 To 3
                TurnStatus(ij).Player = PlayerSequence(CurrentPlayer).MyColor
                TurnStatus(ij).DieValue = BackGammon.Die1.Tag
                TurnStatus(ij).MoveHasbeenMade = False
                TurnStatus(ij).MoveCount = CountMoves
            Next
            ' Entries beyond the number of possible moves get MoveCount 0. A double 3 with only
            ' two possible moves leaves entries 2 and 3 at 0.
            If CountMoves < 4 Then
                For ij = CountMoves To 3
                    TurnStatus(ij).MoveCount = 0        'skip available
                Next
            End If
        Else
            ReDim TurnStatus(0 To 1)
            AllowedDie1Count = 1
            AllowedDie2Count = 1
            For ij = 0 To 1
                TurnStatus(ij).Player = PlayerSequence(CurrentPlayer).MyColor
                TurnStatus(ij).MoveHasbeenMade = False
            Next
            TurnStatus(0).DieValue = BackGammon.Die1.Tag
            TurnStatus(0).MoveCount = GetMoveCountPerDieValue(BackGammon.Die1.Tag)
            TurnStatus(1).DieValue = BackGammon.Die2.Tag
            TurnStatus(1).MoveCount = GetMoveCountPerDieValue(BackGammon.Die2.Tag)
        End If
        ' -------------------------------------------------------------------------------
        '       Reset pawnmemberCanMove()
        SetPawnCanMove()

        '       At least one move must be possible,
        ' if not, interrupt procedure and let other player throw dice
        LoopAgain = False
        ' The turn is playable only if some entry has at least one move.
        For Each curr In TurnStatus
            If curr.MoveCount >= 1 Then
                LoopAgain = True
                Exit For
            End If
        Next
        '       Guard, if no moves possible, give turn to the other player
        Dim CountBar As Integer
        ' With checkers on the bar, they must enter before anything else. No entry for either die
        ' loses the turn.
        If LoopAgain Then
            CountBar = 0
            If Not IsBarOK(CountBar) Then
                MsgBox("Player " & PlayerSequence(CurrentPlayer).MyColor & " has " & CountBar & " Checker(s) on the Bar" & vbLf & _
                "that must to be brought in the game first before any other move can be made." & vbLf & _
                "The Dice values give no allowable move for a Bar Checker." & vbLf & _
                "Player " & PlayerSequence(CurrentPlayer).MyColor & " therefore looses this turn.", MsgBoxStyle.Exclamation, "Backgammon says:")
                SwapPlayers()
                Return
            End If
        End If

        If Not LoopAgain Then

            Dim MsgStr As String = "Player " & PlayerSequence(CurrentPlayer).MyColor & " has no possible moves" & _
            " and looses this turn."
            BackGammon.txt_info.Text = MsgStr
            MsgBox(MsgStr, MsgBoxStyle.Exclamation, "Backgammon says:")

            SwapPlayers()
            Return
        End If
        '       End of Guard
        ' ---------------------------------------------------------------
        '       Determine which die can't be played and show this to the Player

        If TurnStatus.Length = 2 Then
            ' For non-doubles, a die with no move of its own is crossed out only if the sum of
            ' both dice also gives no move. Once the sum does give a move, the loop stops and no
            ' further die is crossed out.
            Dim btn_pic As PictureBox = Nothing
            Dim inx As Integer = -1
            For Each curr In TurnStatus
                inx += 1
                If curr.MoveCount = 0 Then
                    'Consider the "sum of the dice move" as well
                    If GetMoveCountPerDieValue(TurnStatus(0).DieValue + TurnStatus(1).DieValue) = 0 Then
                        If curr.DieValue = BackGammon.Die1.Tag Then
                            btn_pic = BackGammon.Die1
                        Else
                            btn_pic = BackGammon.Die2
                        End If
                        'Set red die control flag
                        BackGammon.pb_red_cross.Parent = btn_pic
                        BackGammon.pb_red_cross.Location = New Point(0, 0)
                        BackGammon.pb_red_cross.BringToFront()
                        BackGammon.pb_red_cross.Visible = True

                        ' A crossed-out die counts as played. The cross also tells SetPawnCanMove
                        ' and the MinMax paths to use only the other die.
                        TurnStatus(inx).MoveHasbeenMade = True
                        Log(PlayerSequence(CurrentPlayer).MyColor & " has no valid move for die value " & curr.DieValue)
                        MsgBox("No valid move for die value " & curr.DieValue & ", die is consequently crossed out.", MsgBoxStyle.Information, "Backgammon says:")
                    Else
                        Exit For
                    End If

                End If

            Next
        End If

        ' -------------------------------------------------------------
        '       wait for the Player to pick a checker that can be moved
        ' -------------------------------------------------------------

        If Opponent = "Human Opponent" Then
            BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " select a Checker to move."
            Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks
            Return
        End If
        ' Against the computer, Red is the human and waits for a click, while Black plays at once
        ' through doBlack.
        Select Case PlayerSequence(CurrentPlayer).MyColor
            Case "Red" 'Stay in control
                BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " select a Checker to move."
                Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks
                Return
            Case "Black" ' Do-it-On-your-own
                BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " Processes his turn."
                Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks
                doBlack()
        End Select

    End Sub
    Public Function IsBarOK(ByRef BarCount As Integer) As Boolean
        '        if Player has checkers on bar and they can be moved then true ,
        '        if checkers on bar can't be moved then false
        '       Return number of checkers on bar as well
        IsBarOK = False
        Dim BarOK As Boolean = False
        ' CanMove must be current before the bar pawns are inspected.
        SetPawnCanMove()

        Select Case PlayerSequence(CurrentPlayer).MyColor
            Case "Red"
                ' The bar count is read from the label's two-digit text, such as "02".
                BarCount = CInt(BackGammon.lbl_blotbox_red.Text)

                If BarCount >= 1 Then
                    For Each ZetSteen In Pawns
                        If ZetSteen.MyLocation = "pb_blotbox_red" And ZetSteen.CanMove = True Then
                            BarOK = True
                        End If
                    Next
                Else
                    ' An empty bar always counts as OK.
                    BarOK = True
                End If
            Case "Black"
                BarCount = CInt(BackGammon.lbl_blotbox_black.Text)

                If BarCount >= 1 Then
                    For Each ZetSteen In Pawns
                        If ZetSteen.MyLocation = "pb_blotbox_black" And ZetSteen.CanMove = True Then
                            BarOK = True
                        End If
                    Next
                Else
                    BarOK = True
                End If
        End Select

        Return BarOK

    End Function
    Public Function DieClick_Allowed(ByVal Die As String) As Boolean
        'only executed if die is clicked while Waiting4SelectDice2Play
        'if die is clicked for the first time, return true
        'if die is clicked for the second time, return true if die hasnt been used yet
        'if die is clicked twice and has been used already return false
        Dim Result As Boolean = False

        If Waiting4SelectDice2Play Then
            'can only be clicked once and has to be played before the dice are
            'given to the other player
            If BackGammon.Die1.Tag = BackGammon.Die2.Tag Then
                'if doubles, this function will be executed multiple times for the same die
                'only AllowedDoubleCount should be changed and the other "allowed" ints
                ' should not
                If AllowedDoubleCount <> 0 Then
                    ' With equal dice, every True uses one of the four shared clicks, whichever
                    ' die was clicked.
                    Result = True
                    AllowedDoubleCount = AllowedDoubleCount - 1
                End If
            Else
                Select Case Die
                    Case "Die1"
                        ' Each die of a non-double may be played once. A True result sets its
                        ' count to 0.
                        If AllowedDie1Count = 1 Then
                            Result = True
                            AllowedDie1Count = 0
                        End If
                    Case "Die2"
                        If AllowedDie2Count = 1 Then
                            Result = True
                            AllowedDie2Count = 0
                        End If
                End Select
            End If
        Else
            'drop dice always allowed
            Result = True
        End If

        Return Result
    End Function
    Public Function ValidateMove(ByVal Ogen As Integer, ByRef Source As Integer, ByRef Destination As Integer) As Boolean
        ' -------------------------------------------------------------------------------------------------
        '       purpose: validate the move, as well as return the SourcePointIndex and 
        '       the DestinationPointIndex
        '       Source = -98: no selected checker
        '       Source = -99: checker not on the bar while the bar is occupied
        ' -------------------------------------------------------------------------------------------------


        ValidateMove = False
        Dim ZetIndex As Integer
        Dim PointIndex As Integer
        Dim TempIndex As Integer

        ZetIndex = GetSelectedStone()
        If ZetIndex = -1 Then
            Source = -98    ' Simulates sourcepoint too high for there is no selected checker
            Exit Function
        End If

        ' Source and Destination are written only when the move is valid. On failure they keep the
        ' caller's values, apart from the -98 and -99 codes.
        PointIndex = Pawns(ZetIndex).MyPointIndex
        '        Start guards to toss out invalid moves
        '       scenario 1
        Dim count As Integer = -1
        Select Case PlayerSequence(CurrentPlayer).MyColor
            Case "Red"
                count = CInt(BackGammon.lbl_blotbox_red.Text)
            Case "Black"
                count = CInt(BackGammon.lbl_blotbox_black.Text)
        End Select

        ' While the bar count is 1 or more, only a checker on the bar may move.
        If count >= 1 Then
            'Bar occupied and pawn on the bar?
            If InStr(Pawns(ZetIndex).MyLocation, "pb_blotbox") <> 0 Then
                'Player with bar occupied who moves a pawn from the bar
                Select Case PlayerSequence(CurrentPlayer).MyColor
                    Case "Red"
                        ' A die 3 enters Red on point 2.
                        TempIndex = Ogen - 1   'Red enters at point 0
                        If Points(TempIndex).Player = "Red" Or Points(TempIndex).Player = "None" Then
                            ValidateMove = True
                        ElseIf Points(TempIndex).Player = "Black" And Points(TempIndex).Value = 1 Then
                            'capture the black blot, this is achieved in doActualMove
                            ValidateMove = True
                        End If
                    Case "Black"
                        ' A die 3 enters Black on point 21.
                        TempIndex = 24 - Ogen   'Black enters at point 23
                        If Points(TempIndex).Player = "Black" Or Points(TempIndex).Player = "None" Then
                            ValidateMove = True
                        ElseIf Points(TempIndex).Player = "Red" And Points(TempIndex).Value = 1 Then
                            'capture the red blot, this is achieved in doActualMove
                            ValidateMove = True
                        End If
                End Select
            Else
                'Pawn tries to move which is NOT on the bar but there still 
                'is one or more pawns on the bar
                Source = -99
            End If
        Else ' End check for  Bar count 
            'Determine if the Players can bear off checkers
            'Ofcourse this only applies if no Checkers are on the bar
            RedPlayerCanBearOf = PlayerCanBearOff("Red")
            ' Both bear-off flags and their images are refreshed here as a side effect.
            ' SetPawnCanMoveSingleDie reads these flags.
            BlackPlayerCanBearOf = PlayerCanBearOff("Black")
            If RedPlayerCanBearOf Then
                BackGammon.pb_red_bear.Visible = True
            Else
                BackGammon.pb_red_bear.Visible = False
            End If
            If BlackPlayerCanBearOf Then
                BackGammon.pb_black_bear.Visible = True
            Else
                BackGammon.pb_black_bear.Visible = False
            End If


            Select Case Pawns(ZetIndex).Player
                Case "Red"
                    ' A Red destination beyond 23 is a bear-off move, allowed only while all Red
                    ' checkers are home.
                    TempIndex = PointIndex + Ogen   'Red travels from point 0 to 23
                    If RedPlayerCanBearOf And TempIndex > 23 Then
                        ValidateMove = True
                    ElseIf TempIndex <= 23 Then  'normal move
                        If Points(TempIndex).Player = "Red" Or Points(TempIndex).Player = "None" Then
                            ValidateMove = True
                        ElseIf Points(TempIndex).Player = "Black" And Points(TempIndex).Value = 1 Then
                            'capture the black blot, this is achieved in doActualMove
                            ValidateMove = True
                        End If
                    End If
                Case "Black"
                    ' Black counts down, so a destination below 0 is a bear-off move.
                    TempIndex = PointIndex - Ogen   'Black travels from point 23 to 0
                    'Extra guards
                    If BlackPlayerCanBearOf And TempIndex < 0 Then
                        ValidateMove = True
                    ElseIf TempIndex >= 0 Then  'normal move
                        If TempIndex > 23 And BlackPlayerCanBearOf Then
                            ValidateMove = True
                        ElseIf Points(TempIndex).Player = "Black" Or Points(TempIndex).Player = "None" Then
                            ValidateMove = True
                        ElseIf Points(TempIndex).Player = "Red" And Points(TempIndex).Value = 1 Then
                            'capture the red blot, this is achieved in doActualMove
                            ValidateMove = True
                        End If
                    End If

            End Select
        End If

        If ValidateMove Then
            Source = PointIndex
            Destination = TempIndex
        End If
    End Function


    ''' <summary>
    ''' Used when one die is crossed out. Marks which of the current player's pawns can move with
    ''' the single die value Ogen. The Pawns array always holds 30 entries, 0..29.
    ''' </summary>
    Public Sub SetPawnCanMoveSingleDie(ByVal Ogen As Integer)
        Try
            'Before the player is allowed to make a move, clear the CanMove property for ALL Pawns
            For i As Integer = 0 To 29
                Pawns(i).CanMove = False
            Next
            Dim L As Integer = 0
            Dim X As Integer
            Dim TempInx As Integer
            Do
                If Pawns(L).Player = PlayerSequence(CurrentPlayer).MyColor Then
                    X = Pawns(L).MyPointIndex

                    ' Bar (-42) and borne-off (42) pawns share the absolute value 42. This branch
                    ' handles pawns standing on a point.
                    If Math.Abs(X) <> 42 Then
                        Select Case PlayerSequence(CurrentPlayer).MyColor
                            Case "Red"
                                TempInx = X + Ogen
                                ' Bearing off here reads the RedPlayerCanBearOf and
                                ' BlackPlayerCanBearOf flags as last set by ValidateMove,
                                ' GetMoveCountPerDieValue or doActualMove. It does not check the
                                ' board afresh.
                                If RedPlayerCanBearOf And TempInx > 23 Then
                                    Pawns(L).CanMove = True
                                End If
                                If TempInx < 24 Then
                                    If Points(TempInx).Player = "Red" Or Points(TempInx).Player = "None" Then
                                        Pawns(L).CanMove = True
                                    ElseIf Points(TempInx).Player = "Black" And Points(TempInx).Value = 1 Then
                                        'capture the black blot, this is achieved in doActualMove
                                        Pawns(L).CanMove = True
                                    End If
                                End If
                            Case "Black"
                                TempInx = X - Ogen
                                If BlackPlayerCanBearOf And TempInx < 0 Then
                                    Pawns(L).CanMove = True
                                End If
                                If TempInx >= 0 Then
                                    If Points(TempInx).Player = "Black" Or Points(TempInx).Player = "None" Then
                                        Pawns(L).CanMove = True
                                    ElseIf Points(TempInx).Player = "Red" And Points(TempInx).Value = 1 Then
                                        'capture the red blot, this is achieved in doActualMove
                                        Pawns(L).CanMove = True
                                    End If
                                End If

                        End Select

                    ElseIf X = -42 Then
                        Select Case PlayerSequence(CurrentPlayer).MyColor
                            Case "Red"
                                TempInx = (Ogen - 1)
                                If Points(TempInx).Player = "Red" Or Points(TempInx).Player = "None" Then
                                    Pawns(L).CanMove = True
                                ElseIf Points(TempInx).Player = "Black" And Points(TempInx).Value = 1 Then
                                    'capture the black blot, this is achieved in doActualMove
                                    Pawns(L).CanMove = True
                                End If
                            Case "Black"
                                TempInx = 24 - Ogen
                                If Points(TempInx).Player = "Black" Or Points(TempInx).Player = "None" Then
                                    Pawns(L).CanMove = True
                                ElseIf Points(TempInx).Player = "Red" And Points(TempInx).Value = 1 Then
                                    'capture the red blot, this is achieved in doActualMove
                                    Pawns(L).CanMove = True
                                End If
                        End Select
                    End If

                End If

                L += 1

            Loop Until L = 30

            '   Now see if red Pawns that can be Born off must be activated
            'as is also with the black Pawns

            Select Case PlayerSequence(CurrentPlayer).MyColor
                Case "Red"
                    If PlayerCanBearOff("Red") Then
                        Dim Minimumwaarde As Integer = Ogen
                        For i As Integer = 0 To 29
                            If Pawns(i).Player = "Red" And Pawns(i).MyPointIndex <> 42 AndAlso Pawns(i).MyPointIndex >= 24 - Minimumwaarde Then
                                'Bearoff possible
                                Pawns(i).CanMove = True
                            End If
                        Next
                    End If
                Case "Black"
                    Dim Maximumwaarde As Integer = Ogen
                    For i As Integer = 0 To 29
                        If PlayerCanBearOff("Black") AndAlso Pawns(i).Player = "Black" And Pawns(i).MyPointIndex <> 42 AndAlso Pawns(i).MyPointIndex < Maximumwaarde Then
                            'Bearoff possible
                            Pawns(i).CanMove = True
                        End If
                    Next
            End Select

        Catch ex As Exception
            MsgBox("[SetPawnCanMoveSingleDie] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
        Finally
            ' Runs even after an error, so the top-checker rule is always applied to the CanMove
            ' flags.
            CorrectLowerPointMember2Move()
        End Try


    End Sub
    Public Sub SetPawnCanMove()

        '    Checks all pawn-members to see if they are allowed to be dragged/moved
        '    Given the dice the range of allowed moves can be determined
        '    and member CanMove is set to true for all pawns that can be moved
        '    If one die is crossed out, only the other die is considered

        '       Try catch added to prevent console showing exceptions without user notification

        Try


            Dim LowerPointIndex As Integer
            Dim Die1Dest As Integer
            Dim Die2Dest As Integer

            Dim ByPassDieValue As Integer = 0
            Dim CrossParent As String

            Dim L As Integer

            ' De-select all Pawns
            For L = 0 To 29
                Pawns(L).CanMove = False
            Next

            '       Use the Die value that has not been crossed out
            If BackGammon.pb_red_cross.Parent.Name <> "pb_park_vink" Then
                ' The cross sits on pb_park_vink when no die is crossed out. When it sits on Die1
                ' or Die2, only the other die's Tag value (the number of spots) decides which
                ' pawns can move.
                CrossParent = BackGammon.pb_red_cross.Parent.Name
                Select Case CrossParent
                    Case "Die1"
                        ByPassDieValue = CInt(BackGammon.Die2.Tag)   'Tag is number of SPOTS !
                    Case "Die2"
                        ByPassDieValue = CInt(BackGammon.Die1.Tag)   'Tag is number of SPOTS !
                End Select

                Call SetPawnCanMoveSingleDie(ByPassDieValue)

                Exit Sub
            End If

            L = 0
            '       Do Loop to visit all Pawns

            Do
                If Pawns(L).Player = PlayerSequence(CurrentPlayer).MyColor Then
                    LowerPointIndex = Pawns(L).MyPointIndex

                    ' Pawns on a point have an index from 0 to 23. Bar (-42) and borne-off (42)
                    ' pawns fall through to the branches below.
                    If Math.Abs(LowerPointIndex) < 24 Then

                        Select Case PlayerSequence(CurrentPlayer).MyColor
                            Case "Red"
                                Die1Dest = LowerPointIndex + CInt(BackGammon.Die1.Tag)         'Red travels from point 0 to 23
                                Die2Dest = LowerPointIndex + CInt(BackGammon.Die2.Tag)         'Red travels from point 0 to 23
                                'Extra guards
                                If RedPlayerCanBearOf And (Die1Dest > 23 Or Die2Dest > 23) Then
                                    Pawns(L).CanMove = True
                                End If

                                'Die1

                                If Die1Dest < 24 Then
                                    If Points(Die1Dest).Player = "Red" Or Points(Die1Dest).Player = "None" Then
                                        Pawns(L).CanMove = True
                                    ElseIf Points(Die1Dest).Player = "Black" And Points(Die1Dest).Value = 1 Then
                                        'capture the black blot, this is achieved in doActualMove
                                        Pawns(L).CanMove = True
                                    End If
                                End If

                                'Die2

                                If Die2Dest < 24 Then
                                    If Points(Die2Dest).Player = "Red" Or Points(Die2Dest).Player = "None" Then
                                        Pawns(L).CanMove = True
                                    ElseIf Points(Die2Dest).Player = "Black" And Points(Die2Dest).Value = 1 Then
                                        'capture the black blot, this is achieved in doActualMove
                                        Pawns(L).CanMove = True
                                    End If
                                End If
                            Case "Black"
                                Die1Dest = LowerPointIndex - CInt(BackGammon.Die1.Tag)      'Black travels from point 23 to 0
                                Die2Dest = LowerPointIndex - CInt(BackGammon.Die2.Tag)      'Black travels from point 23 to 0
                                'Extra guards
                                If BlackPlayerCanBearOf And (Die1Dest < 0 Or Die2Dest < 0) Then
                                    Pawns(L).CanMove = True
                                End If

                                'Die1

                                If Die1Dest >= 0 Then
                                    If Points(Die1Dest).Player = "Black" Or Points(Die1Dest).Player = "None" Then
                                        Pawns(L).CanMove = True
                                    ElseIf Points(Die1Dest).Player = "Red" And Points(Die1Dest).Value = 1 Then
                                        'capture the red blot, this is achieved in doActualMove
                                        Pawns(L).CanMove = True
                                    End If
                                End If

                                'Die2
                                If Die2Dest >= 0 Then
                                    If Points(Die2Dest).Player = "Black" Or Points(Die2Dest).Player = "None" Then
                                        Pawns(L).CanMove = True
                                    ElseIf Points(Die2Dest).Player = "Red" And Points(Die2Dest).Value = 1 Then
                                        'capture the red blot, this is achieved in doActualMove
                                        Pawns(L).CanMove = True
                                    End If
                                End If

                        End Select
                    ElseIf LowerPointIndex = -42 Then
                        'Checker on the bar, check the entry point for both die's

                        Select Case PlayerSequence(CurrentPlayer).MyColor
                            Case "Red"
                                ' A bar checker enters at die minus one for Red and at 24 minus
                                ' die for Black. A die 6 enters Red on point 5 and Black on point
                                ' 18.
                                Die1Dest = CInt(BackGammon.Die1.Tag) - 1
                                Die2Dest = CInt(BackGammon.Die2.Tag) - 1
                                If Points(Die1Dest).Player = "Red" Or Points(Die1Dest).Player = "None" Then
                                    Pawns(L).CanMove = True
                                ElseIf Points(Die1Dest).Player = "Black" And Points(Die1Dest).Value = 1 Then
                                    'capture the black blot, this is achieved in doActualMove
                                    Pawns(L).CanMove = True
                                End If

                                If Points(Die2Dest).Player = "Red" Or Points(Die2Dest).Player = "None" Then
                                    Pawns(L).CanMove = True
                                ElseIf Points(Die2Dest).Player = "Black" And Points(Die2Dest).Value = 1 Then
                                    'capture the black blot, this is achieved in doActualMove
                                    Pawns(L).CanMove = True
                                End If
                            Case "Black"
                                Die1Dest = 24 - CInt(BackGammon.Die1.Tag)  'Black travels from point24 downto 0
                                Die2Dest = 24 - CInt(BackGammon.Die2.Tag)  'Black travels from point24 downto 0
                                If Points(Die1Dest).Player = "Black" Or Points(Die1Dest).Player = "None" Then
                                    Pawns(L).CanMove = True
                                ElseIf Points(Die1Dest).Player = "Red" And Points(Die1Dest).Value = 1 Then
                                    'capture the red blot, this is achieved in doActualMove
                                    Pawns(L).CanMove = True
                                End If

                                If Points(Die2Dest).Player = "Black" Or Points(Die2Dest).Player = "None" Then
                                    Pawns(L).CanMove = True
                                ElseIf Points(Die2Dest).Player = "Red" And Points(Die2Dest).Value = 1 Then
                                    'capture the red blot, this is achieved in doActualMove
                                    Pawns(L).CanMove = True
                                End If
                        End Select

                    ElseIf LowerPointIndex = 42 Then
                        'pass
                    Else
                        MsgBox("[SetPawnCanMove] Onbekende PointIndex " & LowerPointIndex)
                    End If
                End If
                L += 1
            Loop Until L = 30


            '   Now see if red Pawns that can be Born off must be activated
            'as is also with the black Pawns

            Select Case PlayerSequence(CurrentPlayer).MyColor
                Case "Red"
                    If PlayerCanBearOff("Red") Then
                        'Determine mimimum value in Pawns, that can be served with
                        'this die/Dice value

                        Dim Minimumwaarde As Integer = 24 - Math.Max(CInt(BackGammon.Die1.Tag), CInt(BackGammon.Die2.Tag))
                        ' Red bears off from 24 minus the higher die upwards. With dice 5 and 3
                        ' that gives 19, so Red pawns on 19..23 are enabled.
                        For i As Integer = 0 To 29
                            If Pawns(i).Player = "Red" And Pawns(i).MyPointIndex <> 42 AndAlso Pawns(i).MyPointIndex >= Minimumwaarde Then
                                'Bearoff possible
                                Pawns(i).CanMove = True
                            End If
                        Next


                    End If
                Case "Black"
                    'Determine maximum value in Pawns, that can be served with
                    'this die/Dice value

                    Dim Maximumwaarde As Integer = Math.Max(CInt(BackGammon.Die1.Tag), CInt(BackGammon.Die2.Tag))
                    For i As Integer = 0 To 29
                        If PlayerCanBearOff("Black") AndAlso Pawns(i).Player = "Black" And Pawns(i).MyPointIndex <> 42 AndAlso Pawns(i).MyPointIndex < Maximumwaarde Then
                            'Bearoff possible
                            Pawns(i).CanMove = True
                        End If
                    Next
            End Select


        Catch ex As Exception
            MsgBox("[SetPawnCanMove] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
        Finally
            ' Runs even after an error, so the top-checker rule is always applied to the CanMove
            ' flags.
            CorrectLowerPointMember2Move()
        End Try

    End Sub
    Public Sub CorrectLowerPointMember2Move()
        ' -------------------------------------------------------------------------------------------------
        '       Only the top checker of a point (the last shown point member) may be moved,
        '       all other checkers of that point get CanMove = False
        ' ------------------------------------------------------------------------------
        Dim lowerpoint_member_name As String = "unknown"
        Dim lowerpoint_index As Integer
        Dim Inx As Integer = -1
        For Each pw In Pawns
            Inx += 1
            ' Bar pawns (-42) and borne-off pawns (42) share the absolute value 42 and are left as
            ' they are.
            If pw.CanMove And Math.Abs(pw.MyPointIndex) <> 42 Then
                ' Only the top checker of a stack may move. The top member name follows from the
                ' point's count: 3 checkers on point 7 give "Point07_03", and 7 checkers give
                ' "Point07_05" because members stop at _05.
                lowerpoint_index = Points(pw.MyPointIndex).Value
                'first determine lowercount for this pawns belonging point
                If lowerpoint_index < 6 Then
                    lowerpoint_member_name = "Point" & Right("0" & pw.MyPointIndex.ToString, 2) & "_" & Right("0" & lowerpoint_index.ToString, 2)
                Else
                    lowerpoint_member_name = "Point" & Right("0" & pw.MyPointIndex.ToString, 2) & "_05"
                End If
                ' ----------------------------------------------------------------------------------

                If pw.MyLocation <> lowerpoint_member_name Then
                    'pawn can only be moved if it is the top member of its Point
                    Pawns(Inx).CanMove = False

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Starts the first-throw stage. Only Die1 is shown, because each player throws one die to
    ''' decide who begins. Recording stays off until play is running.
    ''' </summary>
    Sub StartNewGame()
        GameInSession = True
        GameStage = "Initial"
        CurrentPlayer = 0
        ResetBoard() ' set all points and Pawns in initial state
        BackGammon.Die1.Visible = True
        BackGammon.Die2.Visible = False

        BackGammon.txt_info.Text = "Game in Session, player " & PlayerSequence(0).MyColor & " throw die to determine the playing order."
        BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_red.Image
        Waiting4Dice = True 'Dice Onclick event allowed
        Waiting4Selection = False 'Dice move event not authorised
        SessionIsRecording = False
        RecordingAllowed = False
        CurrentlyRecording = False
        RecordingID = -1
        SetRecordingButtons()
    End Sub
    Function GetMoveCountPerDieValue(ByVal Waarde As Integer) As Integer
        ' -------------------------------------------------------------------------------------------
        '     Count the allowable moves for the current player with the given die value,
        '     including moves from the bar and bearing off
        ' -------------------------------------------------------------------------------------------

        GetMoveCountPerDieValue = 0
        Dim Aantal As Integer = 0
        Dim NewPointIndex As Integer = 0
        ' Also refreshes both bear-off flags, which ValidateMove and SetPawnCanMoveSingleDie read.
        RedPlayerCanBearOf = PlayerCanBearOff("Red")
        BlackPlayerCanBearOf = PlayerCanBearOff("Black")
        If RedPlayerCanBearOf Then
            BackGammon.pb_red_bear.Visible = True
        Else
            BackGammon.pb_red_bear.Visible = False
        End If

        Select Case PlayerSequence(CurrentPlayer).MyColor
            Case "Red"
                'Red travels from Punt0 to Punt23

                For L = 0 To 23 - Waarde

                    ' The count is per source point, not per checker: a point with three Red
                    ' checkers counts once. Sources run from 0 to 23 - Waarde so that L + Waarde
                    ' stays on the board; a die 6 checks points 0..17.
                    If Points(L).Player = "Red" Then
                        'Determine Move's Destination
                        NewPointIndex = L + Waarde
                        If Points(NewPointIndex).Player = "None" Then
                            Aantal = Aantal + 1
                        ElseIf Points(NewPointIndex).Player = "Red" Then
                            Aantal = Aantal + 1
                        ElseIf Points(NewPointIndex).Player = "Black" And Points(NewPointIndex).Value = 1 Then
                            Aantal = Aantal + 1
                        End If

                    End If

                Next L

                ' Adds one move when Red has checkers on the bar and the entry point is free,
                ' Red's own, or a Black blot.
                If CInt(BackGammon.lbl_blotbox_red.Text) >= 1 Then
                    NewPointIndex = Waarde - 1
                    If Points(NewPointIndex).Player = "None" Then
                        Aantal = Aantal + 1
                    ElseIf Points(NewPointIndex).Player = "Red" Then
                        Aantal = Aantal + 1
                    ElseIf Points(NewPointIndex).Player = "Black" And Points(NewPointIndex).Value = 1 Then
                        Aantal = Aantal + 1
                    End If
                End If


                'End of Determination of Barstones Movecount
                If RedPlayerCanBearOf Then
                    ' Red's homeboard is point 18 - 23

                    For L = 18 To 23
                        If Points(L).Player = "Red" Then
                            NewPointIndex = L + Waarde
                            If NewPointIndex > 23 Then
                                Aantal = Aantal + 1
                            End If
                        End If
                    Next L

                End If

            Case "Black"
                'Black travels from Punt23 to Punt0
                For L = 23 To Waarde Step -1
                    ' Black mirrors this. Sources run from 23 down to Waarde, so L - Waarde never
                    ' goes below 0.
                    If Points(L).Player = "Black" Then
                        NewPointIndex = L - Waarde
                        If Points(NewPointIndex).Player = "None" Then
                            Aantal = Aantal + 1
                        ElseIf Points(NewPointIndex).Player = "Black" Then
                            Aantal = Aantal + 1
                        ElseIf Points(NewPointIndex).Player = "Red" And Points(NewPointIndex).Value = 1 Then
                            Aantal = Aantal + 1
                        End If
                    End If
                Next L

                If CInt(BackGammon.lbl_blotbox_black.Text) >= 1 Then
                    NewPointIndex = 24 - Waarde
                    If Points(NewPointIndex).Player = "None" Then
                        Aantal = Aantal + 1
                    ElseIf Points(NewPointIndex).Player = "Black" Then
                        Aantal = Aantal + 1
                    ElseIf Points(NewPointIndex).Player = "Red" And Points(NewPointIndex).Value = 1 Then
                        Aantal = Aantal + 1
                    End If
                End If

                If BlackPlayerCanBearOf Then
                    'Black's homeboard is point 0 - 5
                    For L = 5 To 0 Step -1
                        If Points(L).Player = "Black" Then
                            NewPointIndex = L - Waarde
                            If NewPointIndex < 0 Then
                                Aantal = Aantal + 1
                            End If
                        End If
                    Next L

                End If

        End Select
        GetMoveCountPerDieValue = Aantal
    End Function
    Sub BepalenVolgorde()
        ' ---------------------------------------------------------------------------
        '       De gooi van de dice wordt in de playercluster bijgehouden
        '       als beide spelers hebben gegooid kan in principe de sequence worden bepaald
        PlayerSequence(CurrentPlayer).FirstDiceThrow = BackGammon.Die1.Tag
        CurrentPlayer += 1
        Dim btn_pic As PictureBox
        Dim btn_pic2 As PictureBox
        If CurrentPlayer >= 2 Then
            ' Equal throws start the first-throw round again with player 0.
            If PlayerSequence(0).FirstDiceThrow = PlayerSequence(1).FirstDiceThrow Then
                CurrentPlayer = 0

                If PlayerSequence(0).MyColor = "Red" Then
                    BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_red.Image
                Else
                    BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_black.Image
                End If
                BackGammon.txt_info.Text = "Both threw " & PlayerSequence(0).FirstDiceThrow & ", player " & PlayerSequence(0).MyColor & " throw die to determine the playing order."
                Waiting4Dice = True
                Return
            Else
                btn_pic = My.Forms.graphics.Controls("pb_dice_" & PlayerSequence(0).FirstDiceThrow)
                btn_pic2 = My.Forms.graphics.Controls("pb_dice_" & PlayerSequence(1).FirstDiceThrow)

                BackGammon.Die1.Image = btn_pic.Image
                BackGammon.Die2.Image = btn_pic2.Image
                BackGammon.Die1.Tag = PlayerSequence(0).FirstDiceThrow
                BackGammon.Die2.Tag = PlayerSequence(1).FirstDiceThrow

                ' The higher first throw moves to index 0 and plays first.
                SortPlaySequence()        'Order 0-1 morph 1-0

                If PlayerSequence(0).MyColor = "Red" Then
                    BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_red.Image
                    ' TurnStatus gets a single placeholder entry with the first player's colour
                    ' until ProcessThisTurn sizes it for the dice.
                    ReDim TurnStatus(0 To 0)
                    TurnStatus(0).Player = "Red"
                    Log("Red plays first, game on")
                Else
                    BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_black.Image
                    ReDim TurnStatus(0 To 0)
                    TurnStatus(0).Player = "Black"
                    Log("Black plays first, game on")
                End If
                Dim LogMsg As String = "Player " & PlayerSequence(0).MyColor & " threw " & PlayerSequence(0).FirstDiceThrow & " and "
                LogMsg = LogMsg & "Player " & PlayerSequence(1).MyColor & " threw " & PlayerSequence(1).FirstDiceThrow & ". "

                GameStage = "Running"
                CurrentPlayer = 0     'Order 0-1
                BackGammon.Die2.Visible = True
                ' Recording becomes possible only once play is running.
                RecordingAllowed = True
                SetRecordingButtons()

                If Opponent = "Human Opponent" Then
                    BackGammon.txt_info.Text = LogMsg & "Game on, player " & PlayerSequence(CurrentPlayer).MyColor & " throw dice and make your moves."
                    Waiting4Dice = True
                    Return
                End If
                '           Computer Opponent
                Select Case PlayerSequence(CurrentPlayer).MyColor
                    Case "Red"
                        BackGammon.txt_info.Text = LogMsg & "Game on, player " & PlayerSequence(CurrentPlayer).MyColor & " throw dice and make your moves."
                        Waiting4Dice = True    'Dice Onclick event allowed
                    Case "Black"
                        BackGammon.txt_info.Text = LogMsg & "Game on, player " & PlayerSequence(CurrentPlayer).MyColor & " throws dice and makes his moves."
                        Waiting4Dice = True    'Dice Onclick event allowed
                        'Black does die1 and die2
                        BackGammon.BlackDoesDie1()

                End Select
            End If
        Else 'First cast

            If PlayerSequence(CurrentPlayer).MyColor = "Red" Then
                BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_red.Image
            Else
                BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_black.Image
            End If

            If Opponent = "Human Opponent" Then
                BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " throw die to determine the playing order."
                Waiting4Dice = True    'Dice Onclick event allowed
                Return
            Else

                Select Case PlayerSequence(CurrentPlayer).MyColor
                    Case "Red"
                        BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " throw die to determine the playing order."
                        Waiting4Dice = True    'Dice Onclick event allowed

                    Case "Black"
                        BackGammon.txt_info.Text = "Computer Player " & PlayerSequence(CurrentPlayer).MyColor & " clicks a die."
                        Waiting4Dice = True    'Dice Onclick event allowed
                        BackGammon.BlackDoesDie1()

                End Select
            End If
        End If
    End Sub
    Sub LeegStatus()
        BackGammon.lbl_status.Items("status").Text = ""
        ' DoEvents lets the status bar repaint before the caller's work continues. It also
        ' processes any pending clicks.
        Application.DoEvents()   'Not continueing NEXT sub until finished (if no timers used and one sub calls another)
    End Sub

    Sub MeldStatus(ByVal Bericht As String)
        BackGammon.lbl_status.Items("status").Text = Bericht
        ' DoEvents lets the status bar repaint before the caller's work continues. It also
        ' processes any pending clicks.
        Application.DoEvents()   'Not continueing NEXT sub until finished (if no timers used and one sub calls another)

    End Sub

    ''' <summary>
    ''' Appends one line to DebugLogFile, creating LogDir first. A failure is only shown in a
    ''' message box and never thrown.
    ''' </summary>
    Sub WriteLog(ByVal Msg As String)
        Try
            If Not System.IO.Directory.Exists(LogDir) Then
                System.IO.Directory.CreateDirectory(LogDir)
            End If
            Using MyFile As System.IO.StreamWriter = System.IO.File.AppendText(DebugLogFile)
                MyFile.Write(Msg & vbCrLf)
                MyFile.Flush()
            End Using
        Catch ex As Exception
            MsgBox("[WriteLog] error: " & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Each pawn is evaluated on its own. ValidateMove works on GetSelectedStone, which takes the
    ''' first pawn with Selected4Move, so all other selections are cleared before each pawn is
    ''' marked.
    ''' </summary>
    Sub ProcessPossibilities4ComputerOpponent()


        '       This is the processing of the logic for the computer opponent
        '       First initialise MinMaxArray to be sure that all pawns are represented
        '       Then evaluate the Die1 path and the Die2 path for every pawn
        '       and sort the MinMax array on the highest level value
        Dim PawnInx As Integer
        Dim High As Integer = 0
        Try
            '       First initialise MinMaxArray
            InitMinMax()

            'Die1 path for all Pawns
            For j As Integer = 0 To MinMax.Length - 1
                UnselectAllCheckers()    'De-select all Pawns 

                PawnInx = MinMax(j).PawnID
                Pawns(PawnInx).Selected4Move = True
                'Following statement populates
                '- Level1APointInx : the Destination Point indicated by the current die
                '- Level1AValue : the level value associated with the move done by that die
                '- Level2APointInx and Value : the move with the other die after this one
                Call MinMaxDie1Path(PawnInx, j)
            Next


            ' ---------------------------------------------
            'Only the backmost pawn that can bear off keeps its bear off value
            For j As Integer = 0 To MinMax.Length - 1
                ' Several pawns can score 1000 (bear off) with the same die. Only those on the
                ' highest point index keep that score. The others are rescored by GetLevelValue
                ' from their own point minus the die value, which is off the board and scores -1000.
                If MinMax(j).Level1AValue = 1000 Then
                    If Pawns(MinMax(j).PawnID).MyPointIndex > High Then High = Pawns(MinMax(j).PawnID).MyPointIndex
                End If
            Next

            For j As Integer = 0 To MinMax.Length - 1
                If MinMax(j).Level1AValue = 1000 Then
                    If Pawns(MinMax(j).PawnID).MyPointIndex = High Then
                        'keep the bear off value
                    Else
                        MinMax(j).Level1AValue = GetLevelValue(Pawns(MinMax(j).PawnID).MyPointIndex - MinMax(j).Die1Value, Pawns(MinMax(j).PawnID).MyPointIndex)
                    End If
                End If
            Next

            ' Die2 path for all Pawns
            For j As Integer = 0 To MinMax.Length - 1
                UnselectAllCheckers()    'De-select all Pawns 
                PawnInx = MinMax(j).PawnID
                Pawns(PawnInx).Selected4Move = True
                'Following statement populates
                '- Level1BPointInx : the Destination Point indicated by the current die
                '- Level1BValue : the level value associated with the move done by that die
                '- Level2BPointInx and Value : the move with the other die after this one
                Call MinMaxDie2Path(PawnInx, j)
            Next
            ' ---------------------------------------------
            'Only the backmost pawn that can bear off keeps its bear off value
            High = 0
            ' High starts from 0 again for the Die2 pass, the same as for Die1.
            For j As Integer = 0 To MinMax.Length - 1
                If MinMax(j).Level1BValue = 1000 Then
                    If Pawns(MinMax(j).PawnID).MyPointIndex > High Then High = Pawns(MinMax(j).PawnID).MyPointIndex
                End If
            Next

            For j As Integer = 0 To MinMax.Length - 1
                If MinMax(j).Level1BValue = 1000 Then
                    If Pawns(MinMax(j).PawnID).MyPointIndex <> High Then
                        'reset the originating values
                        MinMax(j).Level1BValue = GetLevelValue((Pawns(MinMax(j).PawnID).MyPointIndex - MinMax(j).Die2Value), Pawns(MinMax(j).PawnID).MyPointIndex)
                    End If

                End If
            Next


            ' All selections are cleared so doBlack can mark just the chosen pawn.
            UnselectAllCheckers()
            SortMinMax()        'Order Minmax array in sliding maximum order

        Catch ex As Exception
            MsgBox("[ ProcessPossibilities4ComputerOpponent] error: " & ex.Message, MsgBoxStyle.OkOnly, Title:=Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Steps are subtracted, in the direction Black travels, and only a Red point with two or more
    ''' checkers blocks the second step. Level2 values only affect the sort order, through
    ''' Maxwaarde.
    ''' </summary>
    Sub MinMaxDie2Path(ByVal PawnInx As Integer, ByVal MinMaxInx As Integer)
        '       purpose: Fill Minmax array dieB (which is Die2) members
        '   Don't call resetMinMaxLevel here coz this is performed 1x in InitMinMax,
        '   for both Die1 and Die2
        Try
            Dim PointIndex As Integer = -1
            Dim DestinationIndex As Integer = -1
            Dim DestinationInx2 As Integer = -1

            '   If Die2 is crossed out skip this Pawn
            If BackGammon.pb_red_cross.Parent.Name = "Die2" Then
                ' A crossed-out die has no path. Point -1 and value -1000 mark it as unusable for
                ' doBlack and for the sort.
                MinMax(MinMaxInx).Level1BPointInx = -1
                MinMax(MinMaxInx).Level1BValue = -1000
                MinMax(MinMaxInx).Level2BPointInx = -1
                MinMax(MinMaxInx).Level2BValue = -1000
                Exit Sub
            End If
            ' ValidateMove checks the pawn the caller marked with Selected4Move.
            If ValidateMove(BackGammon.Die2.Tag, PointIndex, DestinationIndex) = False Then
                'The die can not be used for this pawn
                MinMax(MinMaxInx).Level1BPointInx = -1
                MinMax(MinMaxInx).Level1BValue = -1000
                MinMax(MinMaxInx).Level2BPointInx = -1
                MinMax(MinMaxInx).Level2BValue = -1000
                Exit Sub
            End If
            MinMax(MinMaxInx).Level1BPointInx = DestinationIndex

            'if this move is off board for black LD = 1000 && Destinationpoint = 42 then stop processing this path
            If DestinationIndex < 0 And PlayerCanBearOff("Black") Then
                ' Bearing off ends the path. The destination becomes 42 and the value 1000, and no
                ' second step is scored.
                MinMax(MinMaxInx).Level1BValue = 1000
                MinMax(MinMaxInx).Level1BPointInx = 42        '42=Simulatiepointindex for bearoff
                MinMax(MinMaxInx).Level2BPointInx = -1
                MinMax(MinMaxInx).Level2BValue = -1000
                Exit Sub
            End If

            MinMax(MinMaxInx).Level1BValue = GetLevelValue(DestinationIndex, Pawns(PawnInx).MyPointIndex)

            'If Die1 is crossed out there is no second path
            If BackGammon.pb_red_cross.Parent.Name = "Die1" Then
                MinMax(MinMaxInx).Level2BPointInx = -1
                MinMax(MinMaxInx).Level2BValue = -1000
                Exit Sub
            End If
            ' The second step continues from the first destination with the other die. Black on 10
            ' with Die2 = 3 and Die1 = 5 lands on 7, then on 2.
            DestinationInx2 = DestinationIndex - CInt(BackGammon.Die1.Tag)
            '   Guards...
            If DestinationInx2 < 0 And Not PlayerCanBearOff("Black") Then
                MinMax(MinMaxInx).Level2BPointInx = -1
                MinMax(MinMaxInx).Level2BValue = -1000
                Exit Sub
            ElseIf DestinationInx2 < 0 And PlayerCanBearOff("Black") Then
                ' A second step past point 0 while Black can bear off scores 1000, the same as a
                ' direct bear-off.
                MinMax(MinMaxInx).Level2BValue = 1000
                MinMax(MinMaxInx).Level2BPointInx = 42
                Exit Sub    'Do not calculate next moves, the checkers can already be born off

            End If
            If DestinationInx2 >= 0 And DestinationInx2 <= 23 Then
                '       Is dit punt geblokkeerd dan is de zet niet toegestaan
                If Points(DestinationInx2).Player = "Red" And Points(DestinationInx2).Value >= 2 Then
                    'Move not allowed Die2 
                    MinMax(MinMaxInx).Level2BPointInx = -1
                    MinMax(MinMaxInx).Level2BValue = -1000
                    Exit Sub

                Else
                    ' so as if normally
                    MinMax(MinMaxInx).Level2BPointInx = DestinationInx2
                    MinMax(MinMaxInx).Level2BValue = GetLevelValue(DestinationInx2, Pawns(PawnInx).MyPointIndex)
                End If
            End If



        Catch ex As Exception
            MsgBox("[MinMaxDie2Path] error: " & ex.Message, MsgBoxStyle.OkOnly, Title:=Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comb sort with shrink factor 1.3, descending by the highest of each entry's four level
    ''' values. With 30 entries the gaps run 22, 16, 12, 9, 6, 4, 3, 2, 1. It stops only when a full
    ''' pass at gap 1 makes no swap. Entries with equal values need not keep their order.
    ''' </summary>
    Sub SortMinMax()
        Dim Spreiding As Long = MinMax.Length - 1
        Dim Hulp As MinMaxRecord
        Dim i As Long
        Dim j As Long
        Dim Mutatie As Integer
        Dim MaxWaardeI As Integer
        Dim MaxWaardeJ As Integer

        Do
            Spreiding = Int(Spreiding / 1.3)
            If Spreiding < 1 Then Spreiding = 1
            Mutatie = 0
            For i = 0 To MinMax.Length - 1 - Spreiding
                j = i + Spreiding
                MaxWaardeI = Maxwaarde(MinMax(i).Level1AValue, MinMax(i).Level2AValue, MinMax(i).Level1BValue, MinMax(i).Level2BValue)
                MaxWaardeJ = Maxwaarde(MinMax(j).Level1AValue, MinMax(j).Level2AValue, MinMax(j).Level1BValue, MinMax(j).Level2BValue)
                If MaxWaardeI < MaxWaardeJ Then
                    Hulp = MinMax(i)
                    MinMax(i) = MinMax(j)
                    MinMax(j) = Hulp
                    Mutatie = Mutatie + 1
                End If
            Next
        Loop Until Mutatie = 0 And Spreiding = 1

    End Sub
    ''' <summary>
    ''' Returns the highest of four values. Because -1000 marks an unusable path, any playable path
    ''' outranks it.
    ''' </summary>
    Function Maxwaarde(ByVal Waarde1 As Integer, Waarde2 As Integer, Waarde3 As Integer, Waarde4 As Integer) As Integer
        Dim High As Integer

        High = Waarde1
        If Waarde2 > High Then High = Waarde2
        If Waarde3 > High Then High = Waarde3
        If Waarde4 > High Then High = Waarde4
        Maxwaarde = High
    End Function
    ''' <summary>
    ''' Mirrors MinMaxDie2Path with the dice swapped. Die1 is the first step and Die2 the second.
    ''' </summary>
    Sub MinMaxDie1Path(ByVal PawnInx As Integer, ByVal MinMaxInx As Integer)
        '       purpose: Fill Minmax array dieA (which is Die1) members
        '       Don't call resetMinMaxLevel here coz this is performed 1x in InitMinMax,
        '       for both Die1 and Die2

        Try
            Dim PointIndex As Integer = -1
            Dim DestinationIndex As Integer = -1
            Dim DestinationInx2 As Integer = -1

            '   If Die1 is crossed out skip this Pawn
            If BackGammon.pb_red_cross.Parent.Name = "Die1" Then
                MinMax(MinMaxInx).Level1APointInx = -1
                MinMax(MinMaxInx).Level1AValue = -1000
                MinMax(MinMaxInx).Level2APointInx = -1
                MinMax(MinMaxInx).Level2AValue = -1000
                Exit Sub
            End If
            If ValidateMove(BackGammon.Die1.Tag, PointIndex, DestinationIndex) = False Then
                'The die can not be used for this pawn
                MinMax(MinMaxInx).Level1APointInx = -1
                MinMax(MinMaxInx).Level1AValue = -1000
                MinMax(MinMaxInx).Level2APointInx = -1
                MinMax(MinMaxInx).Level2AValue = -1000

                Exit Sub
            End If
            MinMax(MinMaxInx).Level1APointInx = DestinationIndex
            'if this move is off board for black LD = 1000 && Destinationpoint = 42 then stop processing this path
            If DestinationIndex < 0 And PlayerCanBearOff("Black") Then
                MinMax(MinMaxInx).Level1APointInx = 42
                MinMax(MinMaxInx).Level1AValue = 1000
                MinMax(MinMaxInx).Level2APointInx = -1
                MinMax(MinMaxInx).Level2AValue = -1000
                Exit Sub

            End If
            MinMax(MinMaxInx).Level1AValue = GetLevelValue(DestinationIndex, Pawns(PawnInx).MyPointIndex)


            'If Die2 is crossed out there is no second path
            If BackGammon.pb_red_cross.Parent.Name = "Die2" Then
                MinMax(MinMaxInx).Level2APointInx = -1
                MinMax(MinMaxInx).Level2AValue = -1000
                Exit Sub
            End If

            DestinationInx2 = DestinationIndex - CInt(BackGammon.Die2.Tag)
            '   Guards...
            If DestinationInx2 < 0 And Not PlayerCanBearOff("Black") Then
                MinMax(MinMaxInx).Level2APointInx = -1
                MinMax(MinMaxInx).Level2AValue = -1000
                Exit Sub
            ElseIf DestinationInx2 < 0 And PlayerCanBearOff("Black") Then
                MinMax(MinMaxInx).Level2AValue = 1000
                MinMax(MinMaxInx).Level2APointInx = 42
                Exit Sub    'Do not calculate next moves, the checkers can already be born off

            End If
            If DestinationInx2 >= 0 And DestinationInx2 <= 23 Then
                '       Is dit punt geblokkeerd dan is de zet niet toegestaan
                If Points(DestinationInx2).Player = "Red" And Points(DestinationInx2).Value >= 2 Then
                    'Move not allowed Die2 
                    MinMax(MinMaxInx).Level2APointInx = -1
                    MinMax(MinMaxInx).Level2AValue = -1000
                    Exit Sub
                Else
                    ' so as if normally
                    MinMax(MinMaxInx).Level2APointInx = DestinationInx2
                    MinMax(MinMaxInx).Level2AValue = GetLevelValue(DestinationInx2, Pawns(PawnInx).MyPointIndex)
                End If
            End If

        Catch ex As Exception
            MsgBox("[MinMaxDie1Path] error: " & ex.Message, MsgBoxStyle.OkOnly, Title:=Nothing)
        End Try


    End Sub
    Function GetLevelValue(ByVal PointInx As Integer, ByVal CurrentInx As Integer) As Integer
        '       purpose: return the MinMaxValue on the basis of a given destination point and the one that 
        '       is currently processed
        '       for instance die 6 is rolled and destinationpoint = 18 so the routine is 
        '       used as follows: GetLevelValue(18, 12)     (six from twelve)
        ' ----------------------------------------------------------------------------------------------
        '        list of level values and their meaning
        '       -1    move to an empty point
        '        2    move onto a red blot
        '       20   move onto an own point
        '       30   move that covers a blot
        '       +10  per neighbouring own point with two or more checkers
        '       +50  move of the backmost checker
        '       +22  backmost checker passes all red checkers
        '       +100 all other checkers are home and the backmost checker moves
        '       80   bear off with the backmost checker
        '       +15  move into the home board
        '       -1000 move not allowed

        Dim LevelValue As Integer = 0
        Dim Min1 As Integer = PointInx - 1
        Dim Plus1 As Integer = PointInx + 1
        Dim BlackPawnsBackmost As Integer = 0
        Dim RedPawnsBackmost As Integer = 23
        Try
            'Bypass all nice factors ASAP
            If PointInx < 0 Or Math.Abs(PointInx) > 23 Then
                ' A destination off the board scores -1000. The callers score bear-off moves as
                ' 1000 before getting here.
                GetLevelValue = -1000
                Exit Function
            End If

            If PointInx = -42 Then
                GetLevelValue = -1000
                Exit Function
            End If

            ' A source on the bar (-42) or off the board (42) scores 0.
            If Math.Abs(CurrentInx) > 40 Then
                GetLevelValue = 0     'No dice!
                Exit Function
            End If


            '       Search the lowest point with a Red Pawn
            For i As Integer = 29 To 0 Step -1
                ' RedPawnsBackmost ends up as the lowest point index held by any Red pawn,
                ' starting from 23.
                If Pawns(i).Player = "Red" Then
                    If Pawns(i).MyPointIndex < RedPawnsBackmost Then RedPawnsBackmost = Pawns(i).MyPointIndex
                End If
            Next
            'RedPawnsBackmost = Punt met laagst gelegen RodeSteen

            '       First mainlevel: does this move hit a blot or must it be secured against a blot ?

            If Points(PointInx).Player = "None" Then
                ' Moving to an empty point scores -1.
                LevelValue = -1
            ElseIf Points(PointInx).Player = "Red" Then 'protection and hitting is under this condition
                ' A lone Red checker at the destination scores 2, for a hit. Any single Black
                ' checker on points 0..5 turns the score into -2 instead.
                If Points(PointInx).Value = 1 Then LevelValue = 2
                '       check on own blots in the home board
                For i = 0 To 5
                    If Points(i).Player = "Black" And Points(i).Value = 1 Then
                        LevelValue = -2
                        Exit For
                    End If
                Next i
            Else
                ' Black at the destination scores 30 when the move joins a single Black checker,
                ' or when the moved checker stood alone on its source point. Otherwise it scores
                ' 20.
                If Points(PointInx).Value = 1 Then
                    LevelValue = 30
                ElseIf Points(CurrentInx).Value = 1 Then
                    LevelValue = 30
                Else
                    LevelValue = 20     'no effect, so no special amount
                End If

            End If

            ' Adds 10 per neighbouring point with two or more Black checkers. Destination 7 with
            ' such stacks on 6 and 8 gives 30 + 10 + 10 = 50.
            If LevelValue = 30 Then
                '       extra value for neighbouring own points

                If Min1 >= 0 And Min1 <= 23 Then
                    If Points(Min1).Player = "Black" And Points(Min1).Value >= 2 Then
                        LevelValue = LevelValue + 10
                    End If
                End If
                If Plus1 >= 0 And Plus1 <= 23 Then
                    If Points(Plus1).Player = "Black" And Points(Plus1).Value >= 2 Then
                        LevelValue = LevelValue + 10
                    End If
                End If
            End If

            '       Second Main level: search the backmost moveable black checker
            For i As Integer = 29 To 0 Step -1
                ' BlackPawnsBackmost ends up as the highest point index of a movable Black pawn,
                ' starting from 0.
                If Pawns(i).Player = "Black" And Pawns(i).CanMove Then

                    If Pawns(i).MyPointIndex > BlackPawnsBackmost Then BlackPawnsBackmost = Pawns(i).MyPointIndex
                    'BlackPawnsBackmost = Punt met het achterste Blackstuk dat kan worden verplaatst
                End If
            Next

            ' Adds 50 when the backmost movable Black pawn itself moves and still stands outside
            ' points 0..5.
            If Math.Abs(CurrentInx) <> 42 AndAlso BlackPawnsBackmost = CurrentInx And BlackPawnsBackmost > 5 Then
                LevelValue = LevelValue + 50
            End If

            ' ----- level 60  ----
            If Points(PointInx).Player = "None" And CInt(BackGammon.lbl_blotbox_red.Text) = 0 Then
                ' Adds 22 only for a move to an empty point while Red has nothing on the bar and
                ' every Red pawn lies above the backmost movable Black pawn.
                If RedPawnsBackmost > BlackPawnsBackmost Then
                    LevelValue = LevelValue + 22
                End If
            End If

            ' ----- level 100 ----
            Dim OthersAreHome As Boolean = True
            For i As Integer = 29 To 0 Step -1
                If Pawns(i).Player = "Black" And Pawns(i).MyPointIndex <> BlackPawnsBackmost Then
                    If Pawns(i).MyPointIndex > 5 Then
                        OthersAreHome = False
                        Exit For
                    End If
                End If
            Next

            '       If all other pawns are home and the backmost pawn moves
            '       then level 100 is reached

            If OthersAreHome And BlackPawnsBackmost = CurrentInx And BlackPawnsBackmost > 5 Then
                LevelValue = LevelValue + 100
            End If

            'BearOff backmost pawn
            If PlayerCanBearOff("Black") And PointInx >= 0 And CurrentInx = BlackPawnsBackmost Then
                ' Bearing off with the backmost checker replaces everything gathered so far with
                ' 80. Only the 15 below can still be added.
                LevelValue = 80
            End If

            ' ----- levels 15 ----
            If Math.Abs(CurrentInx) <> 42 Then
                ' Adds 15 when the move enters the home board, for example from 8 to 4.
                If CurrentInx > 5 And PointInx <= 5 Then
                    LevelValue = LevelValue + 15
                End If
            End If


        Catch ex As Exception
            ' Any error scores 0.
            MsgBox("[GetLevelValue] error: " & ex.Message, MsgBoxStyle.OkOnly, Title:=Nothing)
            LevelValue = 0
        End Try
        GetLevelValue = LevelValue

    End Function


    ''' <summary>
    ''' Returns -1, after a message, when no pawn has this name.
    ''' </summary>
    Function PawnIndexbyName(ByVal Name As String) As Integer
        '       get index (0-29) based on name property
        Dim pos_key As Integer = -1
        For i As Integer = 0 To Pawns.Length - 1
            If Pawns(i).Name = Name Then
                pos_key = i
                Exit For
            End If
        Next

        If pos_key = -1 Then
            MsgBox(Name & " not found")
        End If
        PawnIndexbyName = pos_key
    End Function

    Sub doRemoveBlot(ByVal pb As PictureBox)
        ' ----------------------------------------------------------------------------
        '       remove pawn in pb, move it to the bar
        '       Increment appropriate counter box
        Dim Aantal As Integer

        '       search pawn with pb as parent
        Dim pos_key As Integer = -1
        ' pb is the "_01" member holding the blot, as returned by GetNextFreePointMember.
        For i As Integer = 0 To 29
            If Pawns(i).MyLocation = pb.Name Then
                pos_key = i
                Exit For
            End If
        Next

        Dim pic As PictureBox = pb.Controls(Pawns(pos_key).Name)
        ' A point that can be hit held exactly one checker, so it is emptied entirely.
        Points(Pawns(pos_key).MyPointIndex).Value = 0
        Points(Pawns(pos_key).MyPointIndex).Player = "None"
        Select Case Pawns(pos_key).Player
            Case "Red"
                ' Point indexes run from 0 and are logged from 1.
                Log("Black hit a Red Checker Blot on Point " & Pawns(pos_key).MyPointIndex + 1)
                pic.Visible = False
                pic.Parent = BackGammon.pb_blotbox_red
                pic.Location = New Point(0, 0)
                pic.BringToFront()
                pic.Visible = True

                Aantal = CInt(BackGammon.lbl_blotbox_red.Text) + 1

                ' The label keeps two digits: 9 + 1 gives "10" and 0 + 1 gives "01".
                BackGammon.lbl_blotbox_red.Text = Right("0" & Aantal, 2)
                BackGammon.lbl_blotbox_red.Visible = True
                Pawns(pos_key).MyLocation = "pb_blotbox_red"
                Pawns(pos_key).MyPointIndex = -42   '-42 = Code for Bar
            Case "Black"
                Log("Red hit a Black Checker Blot on Point " & Pawns(pos_key).MyPointIndex + 1)

                pic.Visible = False
                pic.Parent = BackGammon.pb_blotbox_black
                pic.Location = New Point(0, 0)
                pic.BringToFront()
                pic.Visible = True

                Aantal = CInt(BackGammon.lbl_blotbox_black.Text) + 1
                BackGammon.lbl_blotbox_black.Text = Right("0" & Aantal, 2)
                BackGammon.lbl_blotbox_black.Visible = True
                Pawns(pos_key).MyLocation = "pb_blotbox_black"
                Pawns(pos_key).MyPointIndex = -42
        End Select
        ' CanMove is recomputed because the board has changed.
        SetPawnCanMove()
    End Sub


    Sub doActualMove(ByVal Ogen As Integer, ByVal Destination As Integer)
        ' ----------------------------------------------------------------------------
        '       Move the selected checker with the given die value to the destination,
        '       hit a blot or bear off if applicable, record the move and determine
        '       whether the player can still move or the turn goes to the other player
        ' ----------------------------------------------------------------------------

        Dim Aantal As Integer
        Dim OldTurnStatusIndex As Integer

        TakeBackAllowed = False             'is determined at start of move, when checker is selected
        SetTakebackImage()

        Dim RemBlot As Boolean = False

        '       Get selected stone
        Dim ZetIndex As Integer = GetSelectedStone()
        Dim PrevLocation As String = Pawns(ZetIndex).MyLocation
        Dim PointIndex As Integer = Pawns(ZetIndex).MyPointIndex

        If PointIndex = -1 Then
            MsgBox("[doActualMove] Point nr = -1")
        End If

        Dim FromPointName As String
        FromPointName = Right("0" & PointIndex + (1).ToString, 2)

        Dim ToPointName As String
        ToPointName = Right("0" & Destination + (1).ToString, 2)

        If PointIndex = 42 Then FromPointName = "Bar"

        Dim FromCheckerPoint As PictureBox = BackGammon.Controls(PrevLocation)
        ' GetNextFreePointMember must run before any count changes. It reads
        ' Points(Destination).Value to pick the next free member name, or returns the opponent's
        ' "_01" member when a blot is to be hit.
        Dim ToCheckerPoint As PictureBox = GetNextFreePointMember(Destination, RemBlot)
        Dim FromPbChecker As PictureBox = FromCheckerPoint.Controls(Pawns(ZetIndex).Name)

        ' The blot is removed before the drop, which empties the destination point. The increment
        ' further down then leaves exactly one checker there, owned by the mover.
        If RemBlot Then
            doRemoveBlot(ToCheckerPoint)
        End If

        'This loop may find undone moves with one, two three or four of the same dice values
        For RS = 0 To TurnStatus.Length - 1
            ' The first unused TurnStatus entry with this die value is used up. With doubles the
            ' four equal entries are taken in order. Index2Rollback2 keeps this entry so
            ' doRollBackPreviousMove can reopen the same one.
            If Ogen = TurnStatus(RS).DieValue And Not TurnStatus(RS).MoveHasbeenMade Then
                TurnStatus(RS).OldPosition = PrevLocation
                TurnStatus(RS).NewPosition = ToCheckerPoint.Name
                TurnStatus(RS).CheckerID = ZetIndex 'Pawns index number
                OldTurnStatusIndex = RS
                Index2Rollback2 = RS       'used by doRollBackPreviousMove
                Exit For
            End If
        Next
        'GRAPHICS
        ' visibility false is not strong enough, so place it in the parkvinkje

        BackGammon.pb_groene_vink.Parent = BackGammon.pb_park_vink
        BackGammon.pb_groene_vink.Visible = False

        ' A checker leaving the bar lowers the bar label instead of a point count.
        If InStr(FromCheckerPoint.Name, "pb_blotbox") Then
            'If a checker moves from the Bar, simulate a separate point for this
            FromPointName = "Bar"
            TakeBackAllowed = False             'is only determined at start of move, when checker is selected
            SetTakebackImage()

            Select Case FromCheckerPoint.Name
                Case "pb_blotbox_red"
                    Aantal = CInt(BackGammon.lbl_blotbox_red.Text) - 1
                    BackGammon.lbl_blotbox_red.Text = Right("0" & Aantal, 2)
                    If Aantal = 0 Then BackGammon.lbl_blotbox_red.Visible = False
                Case "pb_blotbox_black"
                    Aantal = CInt(BackGammon.lbl_blotbox_black.Text) - 1
                    BackGammon.lbl_blotbox_black.Text = Right("0" & Aantal, 2)
                    If Aantal = 0 Then BackGammon.lbl_blotbox_black.Visible = False
            End Select

        Else
            'De originele pawn is niet op het bar maar op een punt

            Points(PointIndex).Value -= 1   'Subtract one stone from the original point
            ' A point emptied by this move becomes unowned.
            If Points(PointIndex).Value = 0 Then Points(PointIndex).Player = "None"
        End If

        '       Bearing off
        Select Case PlayerSequence(CurrentPlayer).MyColor
            Case "Red"
                If RedPlayerCanBearOf And Destination > 23 Then
                    doBearOff(PointIndex)
                    ToPointName = "Off board"
                    ' Bearing off jumps past the drop and the destination count, because
                    ' Destination lies outside 0..23 here and Points has no entry for it.
                    ' doBearOff has already put the checker in the home box.
                    GoTo Post_checklocatie
                End If
            Case "Black"
                If BlackPlayerCanBearOf And Destination < 0 Then
                    doBearOff(PointIndex)
                    ToPointName = "Off board"
                    GoTo Post_checklocatie
                End If
        End Select
        '       actual move for checkers
        FromPbChecker.Visible = False
        FromPbChecker.Parent = ToCheckerPoint   'Does the drop
        FromPbChecker.Location = New Point(0, 0)
        FromPbChecker.Visible = True
        FromPbChecker.BringToFront()

        '       Change the positional indicators of the checker moved
        Pawns(ZetIndex).MyPointIndex = Destination
        Pawns(ZetIndex).MyLocation = ToCheckerPoint.Name
        Points(Destination).Value = Points(Destination).Value + 1
        Points(Destination).Player = PlayerSequence(CurrentPlayer).MyColor

        'Determine if one of both players can bear off. If so the proper images are shown
        RedPlayerCanBearOf = PlayerCanBearOff("Red")
        ' Bear-off flags are refreshed after the drop, because a checker entering its home board
        ' can make bearing off possible.
        BlackPlayerCanBearOf = PlayerCanBearOff("Black")
        If RedPlayerCanBearOf Then
            BackGammon.pb_red_bear.Visible = True
        Else
            BackGammon.pb_red_bear.Visible = False
        End If

        If BlackPlayerCanBearOf Then
            BackGammon.pb_black_bear.Visible = True
        Else
            BackGammon.pb_black_bear.Visible = False
        End If
Post_checklocatie:
        '       Record move if applicable
        If CurrentlyRecording Then
            ' A bear-off move also reaches this line, through the jump above.
            RecordMove(ZetIndex, Ogen, FromCheckerPoint.Name, Destination)

        End If
        SetSurplusLabels()

        ' GameStage becomes "Idle" only in doBearOff, when the fifteenth checker is off. All
        ' waiting flags are cleared so no further die or checker click is accepted.
        If GameStage = "Idle" Then
            GameInSession = False
            Waiting4SelectDice2Play = False
            Waiting4Dice = False
            Waiting4Selection = False
            Exit Sub
        End If


        Log(PlayerSequence(CurrentPlayer).MyColor & " played " & Chr(9) & FromPointName & "-" & ToPointName)
        If CurrentlyRecording Then
            Dim LogTxt As String = PlayerSequence(CurrentPlayer).MyColor & " played " & Chr(9) & FromPointName & "-" & ToPointName

            ExecuteSQL("update Moves set log_text ='" & LogTxt & "' where  ID= " & MoveID & ";")
        End If

        '       mark the die value used as done
        TurnStatus(OldTurnStatusIndex).MoveHasbeenMade = True

        'remove the checkers that were selected
        UnselectAllCheckers()

        ' When SessionIsRecording is set, the turn logic below is skipped and the move is only
        ' placed on the board. The die entry has already been marked as played just above.
        If Not SessionIsRecording Then
            Dim KijkZ As Boolean

            '   -   No moves for the same Die-value : player looses this turn
            '   -   Other die can't be used, so give it to the next player

            KijkZ = True

            ' Each unused die value is recounted against the board after this move. A value with
            ' no legal move left is marked done so it cannot hold up the turn. KijkZ stays True
            ' only when no unused value still has a move.
            For ij = 0 To TurnStatus.Length - 1
                If Not TurnStatus(ij).MoveHasbeenMade Then
                    TurnStatus(ij).MoveCount = GetMoveCountPerDieValue(TurnStatus(ij).DieValue)
                    If TurnStatus(ij).MoveCount >= 1 Then
                        '       Only set KijkZ to False if at least one die is allowed to be clicked again
                        KijkZ = False
                    Else
                        MsgBox("Skipping next move, there are no allowable moves for Die value " & TurnStatus(ij).DieValue, MsgBoxStyle.Information, "Backgammon says")
                        TurnStatus(ij).MoveHasbeenMade = True
                    End If
                End If
            Next

            For ij = 0 To TurnStatus.Length - 1
                '       Rollback this pawn to its previous position if the other die must be played first
                If Not TurnStatus(ij).MoveHasbeenMade Then
                    If TurnStatus(ij).MoveCount >= 1 Then
                        If GetMoveCountPerDieValue(TurnStatus(ij).DieValue) = 0 Then

                            MsgBox("Backgammon will rollback the previous move. You must play Die value " & TurnStatus(ij).DieValue & " first!", MsgBoxStyle.Exclamation, "Backgammon says:")

                            doRollBackPreviousMove(ZetIndex, FromPbChecker, FromCheckerPoint)

                            SetPawnCanMove()
                            If Opponent = "Human Opponent" Then
                                BackGammon.txt_info.Text = "Rollback complete. Player " & PlayerSequence(CurrentPlayer).MyColor & " select the next Checker to move."
                                Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks
                                Exit Sub
                            End If
                            Select Case PlayerSequence(CurrentPlayer).MyColor
                                Case "Red"
                                    BackGammon.txt_info.Text = "Rollback complete. Player " & PlayerSequence(CurrentPlayer).MyColor & " select the next Checker to move."
                                    Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks
                                    Exit Sub
                                Case "Black" ' Do-it-On-your-own
                                    BackGammon.txt_info.Text = "Rollback complete. Player " & PlayerSequence(CurrentPlayer).MyColor & " select the next Checker to move."
                                    Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks
                                    doBlack()
                            End Select

                            Exit Sub
                        End If
                    End If
                End If
            Next

            ' Every die is done, so the cross is parked and the turn passes to the other player.
            If KijkZ Then
                'No follow up because all dice are done

                BackGammon.pb_red_cross.Parent = BackGammon.pb_park_vink
                BackGammon.pb_red_cross.Visible = False
                TakeBackAllowed = False             'is only determined at start of move, when checker is selected
                SetTakebackImage()
                SwapPlayers()
                If DontGo2ActualMove Then Exit Sub
                Exit Sub

            Else
                'the player can still have the other Die applied in his current turn
                SetPawnCanMove()    'reset canmove member possibilities
                ' ------------------------------------------------------------------------------
                '   -   Test for possible move (with the other Die it MUST!!)  if not,
                '      dice are dancing
                Dim Toegang As Integer = 0
                ' With checkers still on the bar and no entry for the remaining die, the turn is
                ' lost.
                If Not IsBarOK(Toegang) Then
                    Dim MsgStr As String = "Player " & PlayerSequence(CurrentPlayer).MyColor & " has " & Toegang & " Checker(s) on the Bar" & vbLf
                    MsgStr = MsgStr & "that must to be brought in the game first before any other move can be made." & vbLf
                    MsgStr = MsgStr & "The Die value gives no allowable move for a Bar Checker." & vbLf
                    MsgStr = MsgStr & "Player " & PlayerSequence(CurrentPlayer).MyColor & " therefore looses this turn."
                    BackGammon.txt_info.Text = MsgStr
                    MsgBox(MsgStr, MsgBoxStyle.Exclamation, "Backgammon says:")

                    TakeBackAllowed = False             'is only determined at start of move, when checker is selected
                    SetTakebackImage()
                    SwapPlayers()
                    If DontGo2ActualMove Then Exit Sub

                End If
                '   if the move can still be made give the player option to select a checker
                Dim StopLoop As Boolean = True
                ' Any movable checker of the current player means the remaining die can still be
                ' played.
                For i As Integer = 0 To 29
                    If Pawns(i).Player = PlayerSequence(CurrentPlayer).MyColor Then
                        If Pawns(i).CanMove Then
                            StopLoop = False
                        End If
                    End If
                Next
                If StopLoop Then
                    '       no more moves allowed with the other die, dice dancing

                    MsgBox("No more allowable moves for the remaining Die value, swapping players.")
                    BackGammon.pb_red_cross.Parent = BackGammon.pb_park_vink
                    BackGammon.pb_red_cross.Visible = False
                    TakeBackAllowed = False             'is only determined at start of move, when checker is selected
                    SetTakebackImage()
                    SwapPlayers()
                    If DontGo2ActualMove Then Exit Sub
                    Exit Sub
                Else
                    '   -   Choice between more than one moveable checker and no forced move
                    If Opponent = "Human Opponent" Then
                        ' Take back is offered only between the moves of a human turn, never for
                        ' the computer.
                        TakeBackAllowed = True
                        SetTakebackImage()
                        BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " select the next Checker to move."
                        Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks
                    Else
                        Select Case PlayerSequence(CurrentPlayer).MyColor
                            Case "Red"
                                TakeBackAllowed = True
                                SetTakebackImage()
                                BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " select the next Checker to move."
                                Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks

                            Case "Black"
                                ' SwapPlayers sets DontGo2ActualMove when the dice pass to Red
                                ' against the computer, and ProcessThisTurn clears it at each turn
                                ' start. When it is set, the turn this call belonged to has ended,
                                ' so doBlack must not start again.
                                If DontGo2ActualMove Then Exit Sub
                                TakeBackAllowed = False
                                SetTakebackImage()
                                BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " selects the next Checker to move."
                                Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks
                                doBlack()

                                If GameStage = "Idle" Then
                                    GameInSession = False
                                    Waiting4SelectDice2Play = False
                                    Waiting4Dice = False
                                    Waiting4Selection = False
                                    Exit Sub
                                End If
                        End Select
                    End If
                End If
            End If

            If Opponent = "Human Opponent" Then
                TakeBackAllowed = True
                SetTakebackImage()
                BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " select the next Checker to move."
                Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks
            Else

                If Not DontGo2ActualMove Then
                    Select Case PlayerSequence(CurrentPlayer).MyColor
                        Case "Red"
                            TakeBackAllowed = True
                            SetTakebackImage()
                            BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " select the next Checker to move."
                            Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks
                        Case "Black"
                            TakeBackAllowed = False
                            SetTakebackImage()
                            BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " select the next Checker to move."
                            Waiting4Selection = True    'When false, Die-drop and du-from-sq blocks
                            doBlack()
                    End Select
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Undo is never offered during a replay.
    ''' </summary>
    Sub SetTakebackImage()
        If TakeBackAllowed And Not SessionIsRecording Then
            BackGammon.pb_undo.Image = My.Forms.graphics.pb_undo.Image
            BackGammon.pb_undo.Enabled = True
        Else
            BackGammon.pb_undo.Image = My.Forms.graphics.pb_undo_grey.Image
            BackGammon.pb_undo.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Puts the checker back on the point member it came from. Member names are "PointNN_MM", so
    ''' characters 6 and 7 of Prevparent.Name give the point index: "Point07_03" gives 7.
    ''' </summary>
    Sub doRollBackPreviousMove(ByVal PawnInx As Integer, ByVal Checker As PictureBox, ByVal Prevparent As PictureBox)
        ' ------------------------------------------------------------------
        '       Put this pawn back at its previous position
        '       and allow it to be clicked again
        ' ------------------------------------------------------------------
        Dim PrevIndex As Integer

        ' The checker is taken off its current point first. If that empties the point, it becomes
        ' unowned before the checker returns to its old point.
        Points(Pawns(PawnInx).MyPointIndex).Value -= 1 'Subtract one stone from the current point 
        If Points(Pawns(PawnInx).MyPointIndex).Value = 0 Then Points(Pawns(PawnInx).MyPointIndex).Player = "None"

        'Point number is part of the point member name; a checker that came from the bar goes back there (-42)
        If InStr(Prevparent.Name, "pb_blotbox") Then
            PrevIndex = -42
            Dim barcount As Label = CType(BackGammon.Controls(Prevparent.Name.Replace("pb_", "lbl_")), Label)
            barcount.Text = Strings.Right("0" & CInt(barcount.Text) + 1, 2)
            barcount.Visible = True
        Else
            PrevIndex = Mid(Prevparent.Name, 6, 2)
        End If

        Checker.Visible = False
        Checker.Parent = Prevparent
        Checker.Location = New Point(0, 0)
        Checker.Visible = True
        Checker.BringToFront()
        Pawns(PawnInx).MyPointIndex = PrevIndex
        Pawns(PawnInx).MyLocation = Prevparent.Name
        If PrevIndex <> -42 Then
            Points(PrevIndex).Value = Points(PrevIndex).Value + 1
            Points(PrevIndex).Player = PlayerSequence(CurrentPlayer).MyColor
        End If
        SetSurplusLabels()

        'Find and reset proper TurnStatus arrayelement

        TurnStatus(Index2Rollback2).MoveHasbeenMade = False

        ' The TurnStatus entry used by the undone move has just been reopened. With doubles, one
        ' of the four shared clicks is given back as well.
        If BackGammon.Die1.Tag = BackGammon.Die2.Tag Then
            AllowedDoubleCount = AllowedDoubleCount + 1
        Else
            AllowedDie1Count = 1
        End If

    End Sub

    Sub doBearOff(ByVal Source As Integer)
        '       Move the selected checker from its point to the home box of the player
        Dim Waarde As Integer

        Dim ZetIndex As Integer = GetSelectedStone()
        Dim PointName As String = Pawns(ZetIndex).MyLocation
        Dim FromCheckerPoint As PictureBox = BackGammon.Controls(PointName)
        Dim HomeBox As PictureBox = Nothing

        Select Case PlayerSequence(CurrentPlayer).MyColor
            Case "Red"
                HomeBox = BackGammon.pb_redbox
                ' The home box label counts borne-off checkers with two digits: "14" + 1 gives
                ' "15".
                Waarde = CInt(BackGammon.lbl_redbox_count.Text) + 1
                BackGammon.lbl_redbox_count.Text = Right("0" & Waarde.ToString, 2)
            Case "Black"
                HomeBox = BackGammon.pb_blackbox
                Waarde = CInt(BackGammon.lbl_blackbox_count.Text) + 1
                BackGammon.lbl_blackbox_count.Text = Right("0" & Waarde.ToString, 2)
        End Select
        Dim Checker As PictureBox = FromCheckerPoint.Controls(Pawns(ZetIndex).Name)

        Checker.Visible = False
        'Bearing of indicates removal from board
        Checker.Parent = HomeBox
        Checker.Location = New Point(21, 7)
        Checker.BringToFront()
        Checker.Visible = True
        '       Change the positional indicators of the checker moved
        Pawns(ZetIndex).MyLocation = HomeBox.Name
        ' MyPointIndex 42 marks a borne-off checker. The board scans skip it, and it can no longer
        ' be selected.
        Pawns(ZetIndex).MyPointIndex = 42
        Pawns(ZetIndex).CanMove = False
        Pawns(ZetIndex).Selected4Move = False
        Application.DoEvents()

        ' 15 is the full set of checkers, so all of this player's checkers are off and the game is
        ' won.
        If Waarde = 15 Then
            Log(PlayerSequence(CurrentPlayer).MyColor & " played " & Chr(9) & Source + 1 & "-" & "Off board")
            BackGammon.txt_info.Text = "Game over, player " & PlayerSequence(CurrentPlayer).MyColor & " has won the game"

            Log(BackGammon.txt_info.Text)

            GameStage = "Idle"
            BackGammon.pb_crown.Visible = True
            BackGammon.pb_crown.BringToFront()
            Waiting4Selection = False
            Waiting4SelectDice2Play = False
            GameInSession = False
            Waiting4Dice = False
            BackGammon.pb_red_cross.Visible = False
            BackGammon.pb_red_cross.Parent = BackGammon.pb_park_vink
            'STOP RECORDING CODE
            If CurrentlyRecording Then
                ' A running recording is closed and its end situation is stored with SaveEndGame.
                BackGammon.Cursor = Cursors.AppStarting
                SessionIsRecording = False
                CurrentlyRecording = False
                RecordingAllowed = False
                SaveEndGame()

                Log("Recording " & RecordingID & " ended.")

                SetRecordingButtons()
                BackGammon.Cursor = Cursors.Default
                Exit Sub
            Else
                SessionIsRecording = False
                CurrentlyRecording = False
                RecordingAllowed = False
                SetRecordingButtons()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ends the current turn. It switches CurrentPlayer between 0 and 1, parks the die cross and
    ''' resets both players' dice values to -1. Against the computer, Red then waits for a dice
    ''' click, while Black's roll is started within this call through BlackDoesDie1; the roll's
    ''' timer then plays Black's turn.
    ''' </summary>
    Sub SwapPlayers()
        UnselectAllCheckers()   'De-select all Pawns
        If CurrentPlayer = 0 Then
            CurrentPlayer = 1
        Else
            CurrentPlayer = 0
        End If
        BackGammon.pb_red_cross.Parent = BackGammon.pb_park_vink
        BackGammon.pb_red_cross.Visible = False
        For i As Integer = 0 To 1
            PlayerSequence(i).Dice1Value = -1
            PlayerSequence(i).Dice2Value = -1
        Next
        Waiting4SelectDice2Play = False
        Waiting4Selection = False
        If PlayerSequence(CurrentPlayer).MyColor = "Red" Then
            BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_red.Image
        Else
            BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_black.Image
        End If

        If Opponent = "Human Opponent" Then
            BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " throw dice and make your moves."
            Waiting4Dice = True
            Exit Sub
        End If

        If PlayerSequence(CurrentPlayer).MyColor = "Red" Then
            BackGammon.txt_info.Text = "Player " & PlayerSequence(CurrentPlayer).MyColor & " throw dice and make your moves."
            Waiting4Dice = True
            ' Tells doActualMove or doBlack calls still lower in the stack that the turn has
            ' passed to the human player.
            DontGo2ActualMove = True
            Exit Sub

        Else
            BackGammon.txt_info.Text = "Computer Player " & PlayerSequence(CurrentPlayer).MyColor & " throws dice."
            Waiting4Dice = True
            BackGammon.BlackDoesDie1()

        End If

    End Sub

    Sub doBlack()
        '       Generate a move for the computer player (black) on the basis of the sorted MinMax array:
        '   1.      Obtain a sorted MinMax Array
        '   2.      Select the pawn with the highest value
        '   3.      Play the die with the highest value for that pawn
        If Not SessionIsRecording Then
            Dim Pion As Integer
            Application.DoEvents()

            '       UnselectAllPawns
            UnselectAllCheckers()

            ProcessPossibilities4ComputerOpponent()

            ' After SortMinMax, entry 0 holds the pawn whose best single or two-step move has the
            ' highest level value.
            Pion = MinMax(0).PawnID ' 0 always contains the best move
            ' Level1APointInx -1 means Die1 cannot be used for this pawn, because it is crossed
            ' out or fails ValidateMove. Level1BPointInx works the same way for Die2.
            Dim DestA As Integer = MinMax(0).Level1APointInx        '-1: move impossible
            Dim DestB As Integer = MinMax(0).Level1BPointInx
            Dim LDA As Integer = MinMax(0).Level1AValue
            Dim LDB As Integer = MinMax(0).Level1BValue

            Pawns(Pion).Selected4Move = True
            Waiting4SelectDice2Play = True

            If DestA = -1 And DestB <> -1 Then
                BackGammon.BlackDoesDie2()
            ElseIf DestB = -1 And DestA <> -1 Then
                BackGammon.BlackDoesDie1()
            ElseIf DestA <> -1 And DestB <> -1 Then
                ' The die with the higher first-level value is played first. On a tie, Die1 is
                ' played.
                If LDA > LDB Then  'Die1's move must be carried out first
                    BackGammon.BlackDoesDie1()
                ElseIf LDB > LDA Then 'Die2's move must be carried out first
                    BackGammon.BlackDoesDie2()
                ElseIf LDB = LDA Then 'Die1 has no preference above Die2
                    BackGammon.BlackDoesDie1()
                End If
            ElseIf PlayerSequence(CurrentPlayer).MyColor = "Black" And DestA = -1 And DestB = -1 Then
                'No move possible for black while there are die values left
                Dim Tellertje As Integer = 0
                ' The best pawn has no move with either die. The turn is lost only while Black
                ' still has unplayed TurnStatus entries.
                For Each dbg In TurnStatus
                    If dbg.Player = "Black" And dbg.MoveHasbeenMade = False Then Tellertje += 1
                Next
                If Tellertje >= 1 Then
                    Dim MsgStr As String = "Computer Player Black has no valid moves and looses his turn."
                    BackGammon.txt_info.Text = MsgStr
                    MsgBox(MsgStr, MsgBoxStyle.Exclamation, "Backgammon says:")
                    TakeBackAllowed = False             'is only determined at start of move, when checker is selected
                    SetTakebackImage()
                    SwapPlayers()
                    If DontGo2ActualMove Then Exit Sub

                End If
            Else
                MsgBox("[doBlack]  unresolved possibility")
            End If
            Waiting4Selection = False    'When false, Die-drop and du-from-sq blocks
            Application.DoEvents()
        End If

    End Sub
    ''' <summary>
    ''' Scrolls the history list so the newest line stays in view.
    ''' </summary>
    Sub Log(ByVal Txt As String)
        BackGammon.lst_history.Items.Add(Txt)
        BackGammon.lst_history.TopIndex = BackGammon.lst_history.Items.Count - 1
    End Sub
    ''' <summary>
    ''' The caller must pass RemoveBlot as False, because on the board it is only ever set to True
    ''' here. Any point held by the opponent is treated as a blot, so only destinations already
    ''' checked by ValidateMove may be passed. A destination outside 0..23 returns the current
    ''' player's home box.
    ''' </summary>
    Function GetNextFreePointMember(ByVal PuntNr As Integer, ByRef RemoveBlot As Boolean) As PictureBox
        '       Return the point member where a checker dropped on point PuntNr goes to,
        '       or the blot checker of the opponent that must be hit

        Dim pb As PictureBox = Nothing 'Returned function variable
        Dim Waarde As Integer
        Dim PointName As String = ""

        '       Guard for GetNextFreePoint: off board
        If PuntNr > 23 Or PuntNr < 0 Then
            Select Case PlayerSequence(CurrentPlayer).MyColor
                Case "Red"
                    pb = BackGammon.Controls("pb_redbox")
                Case "Black"
                    pb = BackGammon.Controls("pb_blackbox")
            End Select
            RemoveBlot = False
            GetNextFreePointMember = pb
            Exit Function
        Else

            Waarde = Points(PuntNr).Value  'First, check and get Points-value
            Waarde = Waarde + 1             'The value is now indicating which new Checker is gonna fill the free place

            Select Case PlayerSequence(CurrentPlayer).MyColor
                Case "Red"
                    If Points(PuntNr).Player = "Black" Then
                        'black Checker Blot found, return direct blot Checker
                        RemoveBlot = True
                        ' A point that can be hit holds one checker, and that checker sits in
                        ' member _01.
                        PointName = "Point" & Right("0" & PuntNr, 2) & "_01"
                        pb = BackGammon.Controls(PointName)

                    End If
                Case "Black"
                    If Points(PuntNr).Player = "Red" Then
                        'red Checker Blot found, return direct blot Checker
                        RemoveBlot = True
                        PointName = "Point" & Right("0" & PuntNr, 2) & "_01"
                        pb = BackGammon.Controls(PointName)
                    End If
            End Select
            If Not RemoveBlot Then
                ' The new checker takes the member after the current stack: with 2 checkers on
                ' point 7 it goes to "Point07_03". From five checkers on, every further checker
                ' shares "_05".
                If Waarde < 6 Then
                    'scenario 1: not blotched and highest found smaller than 6
                    PointName = "Point" & Right("0" & PuntNr, 2) & "_0" & Waarde.ToString
                Else
                    'scenario 2: not blotched, highest found always associated with 5th  pawn
                    PointName = "Point" & Right("0" & PuntNr, 2) & "_05"
                End If

                pb = BackGammon.Controls(PointName)

            End If
            GetNextFreePointMember = pb

        End If


    End Function
    Sub doStoneMouseDown _
(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim p1 As PictureBox = sender 'Created to identify calling object
        Dim pos_key As Integer = PawnIndexbyName(p1.Name)

        Dim Aantal As Integer = -1
        Select Case PlayerSequence(CurrentPlayer).MyColor
            Case "Red"
                Aantal = CInt(BackGammon.lbl_blotbox_red.Text)
            Case "Black"
                Aantal = CInt(BackGammon.lbl_blotbox_black.Text)
        End Select
        Dim TempPoint As Integer = Pawns(pos_key).MyPointIndex
        ' ZetMetMuisToegestaan comes from SetSelectPawnToegestaanJN, which sets it while the mouse
        ' is over this checker.
        If e.Button = MouseButtons.Left And ZetMetMuisToegestaan Then

            ' While the player has checkers on the bar, a movable checker elsewhere may not be
            ' picked.
            If Aantal >= 1 Then
                'Guard if a checker is clicked which is not on the bar but the player still has checkers on bar
                If InStr(Pawns(pos_key).MyLocation, "pb_blotbox") = 0 And Pawns(pos_key).CanMove Then
                    MsgBox("You have a moveable Checker on the bar, that must be played first.", MsgBoxStyle.Information, "Backgammon says:")
                    Exit Sub
                End If
            End If

            '       Mark the pawn so it is easy to recall which pawn is the active one
            BackGammon.pb_groene_vink.Parent = p1
            BackGammon.pb_groene_vink.Location = New Point(6, 7)
            BackGammon.pb_groene_vink.Visible = True 'keep visible for next dragpawns
            BackGammon.pb_groene_vink.BringToFront()

            Waiting4Selection = False    'When false, Die-drop and du-from-sq blocks
            Waiting4SelectDice2Play = True 'When true die-click does not activate draw process

            '       Select active pawn
            Pawns(pos_key).Selected4Move = True
            BackGammon.txt_info.Text = "Click the desired Die to complete the move."


        ElseIf e.Button = MouseButtons.Right And False Then
            Dim msg As String = "Checker Info:" & vbCrLf
            msg = msg & "My name: " & p1.Name & vbCrLf
            msg = msg & "My player: " & Pawns(pos_key).Player & vbCrLf
            msg = msg & "My current location: " & Pawns(pos_key).MyLocation & vbCrLf
            msg = msg & "Player can Bear off Checkers: " & PlayerCanBearOff(Pawns(pos_key).Player) & vbCrLf

            If TempPoint = -42 Then
                msg = msg & "My Current Point: Resides on Bar" & vbCrLf
                msg = msg & "Total Checkers on Bar: " & Aantal.ToString & vbCrLf
            ElseIf TempPoint = 42 Then
                msg = msg & "My Current Point: Off Board" & vbCrLf
            Else
                msg = msg & "My Current Point:" & Pawns(pos_key).MyPointIndex + 1 & vbCrLf
                msg = msg & "Point User: " & Points(TempPoint).Player & vbCrLf
                msg = msg & "Total Checkers in Point: " & Points(TempPoint).Value & vbCrLf
            End If
            msg = msg & "My Current Parent:" & Pawns(pos_key).MyLocation & vbCrLf

            If TempPoint = 42 Then
                msg = msg & "I can Move: No " & vbCrLf
            Else
                msg = msg & "I can Move: " & Pawns(pos_key).CanMove.ToString & vbCrLf
            End If
            msg = msg & "Selected for Move :" & Pawns(pos_key).Selected4Move.ToString
            MsgBox(msg, MsgBoxStyle.Information, "Backgammon says")
        End If


    End Sub
    Sub SetSelectPawnToegestaanJN(ByVal p As PictureBox)
        'Determines whether the checker under the mouse may be selected and
        'shows the focus frame if so
        ZetMetMuisToegestaan = False
        Dim mypointname As String

        ' Nothing can be chosen unless the turn is waiting for a checker. ZetMetMuisToegestaan is
        ' cleared above, so a mouse-down then does nothing.
        If Waiting4Selection Then    'When false, Die-drop and du-from-sq blocks
            ' Point member controls also arrive here, and only checker controls are checked.
            If InStr(p.Name, "Point") = 0 Then

                Dim pos_key As Integer = PawnIndexbyName(p.Name)

                If pos_key = -1 Then
                    MsgBox("negatieve index voor " & p.Name)
                    Exit Sub
                End If

                Dim TempPoint As Integer = Pawns(pos_key).MyPointIndex

                If TempPoint = -42 Then
                    Select Case PlayerSequence(CurrentPlayer).MyColor
                        Case "Red"

                            If Pawns(pos_key).Player = "Red" And Pawns(pos_key).CanMove Then
                                ZetMetMuisToegestaan = True
                            End If
                        Case "Black"

                            If Pawns(pos_key).Player = "Black" And Pawns(pos_key).CanMove Then
                                ZetMetMuisToegestaan = True
                            End If
                    End Select
                ElseIf TempPoint = 42 Then
                    'Special punt-index, off board
                Else

                    Select Case PlayerSequence(CurrentPlayer).MyColor
                        Case "Red"
                            If Points(TempPoint).Player = "Red" Then
                                Dim Aantal As Integer = Points(TempPoint).Value
                                'only the top checker of the point may be selected
                                If Aantal < 6 Then

                                    ' Only the top checker qualifies. With Aantal checkers on a
                                    ' point the top one sits on member _0Aantal, and from six
                                    ' checkers on it sits on _05.
                                    mypointname = "Point" & Right("0" & TempPoint, 2) & "_0" & Aantal.ToString
                                    If Pawns(pos_key).MyLocation = mypointname And Pawns(pos_key).CanMove Then
                                        ZetMetMuisToegestaan = True
                                    End If
                                Else

                                    mypointname = "Point" & Right("0" & TempPoint, 2) & "_05"
                                    If Pawns(pos_key).MyLocation = mypointname And Pawns(pos_key).CanMove Then
                                        ZetMetMuisToegestaan = True
                                    End If
                                End If
                            End If

                        Case "Black"
                            If Points(TempPoint).Player = "Black" Then
                                Dim Aantal As Integer = Points(TempPoint).Value

                                If Aantal < 6 Then

                                    mypointname = "Point" & Right("0" & TempPoint, 2) & "_0" & Aantal.ToString
                                    If Pawns(pos_key).MyLocation = mypointname And Pawns(pos_key).CanMove Then
                                        ZetMetMuisToegestaan = True
                                    End If
                                Else

                                    mypointname = "Point" & Right("0" & TempPoint, 2) & "_05"
                                    If Pawns(pos_key).MyLocation = mypointname And Pawns(pos_key).CanMove Then
                                        ZetMetMuisToegestaan = True
                                    End If
                                End If
                            End If

                        Case Else
                            MsgBox("Onbekende player in SetSelectPawnToegestaan")
                    End Select
                End If

                If ZetMetMuisToegestaan Then
                    BackGammon.focuskader.Parent = p
                    BackGammon.focuskader.Top = 5
                    BackGammon.focuskader.Left = 5
                    BackGammon.focuskader.BackColor = Color.Transparent
                    BackGammon.focuskader.BringToFront()
                    BackGammon.focuskader.Visible = True
                Else
                    BackGammon.focuskader.Visible = False
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Comb sort, descending by FirstDiceThrow. With two players the gap is 1 from the start
    ''' (Int(1/1.3) = 0, raised to 1), so it is a single compare and swap that puts the higher first
    ''' throw at index 0.
    ''' </summary>
    Sub SortPlaySequence()
        Dim Spreiding As Long = PlayerSequence.Length - 1
        Dim Hulp As PlayerRecord
        Dim i As Long
        Dim j As Long
        Dim Mutatie As Integer


        Do
            Spreiding = Int(Spreiding / 1.3)
            If Spreiding < 1 Then Spreiding = 1
            Mutatie = 0
            For i = 0 To PlayerSequence.Length - 1 - Spreiding
                j = i + Spreiding

                If PlayerSequence(i).FirstDiceThrow < PlayerSequence(j).FirstDiceThrow Then
                    Hulp = PlayerSequence(i)
                    PlayerSequence(i) = PlayerSequence(j)
                    PlayerSequence(j) = Hulp
                    Mutatie = Mutatie + 1
                End If
            Next
        Loop Until Mutatie = 0 And Spreiding = 1


    End Sub
    ''' <summary>
    ''' Returns the lowest index with Selected4Move, or -1 when none is selected. Other selections
    ''' must be cleared before a pawn is marked, or the wrong pawn is returned.
    ''' </summary>
    Function GetSelectedStone() As Integer
        ' Determine which pawn has been selected in case a player chooses a Die or if
        ' the black player chooses a Die

        Dim Tijdelijk_index As Integer

        'Loop through the Pawn cluster array to see which pawn is active

        Tijdelijk_index = -1
        For L = 0 To 29
            'Checker is identified and stays the active stone until another click is done
            If Pawns(L).Selected4Move Then
                Tijdelijk_index = L
                Exit For
            End If
        Next L
        GetSelectedStone = Tijdelijk_index
    End Function

    Sub SetSurplusLabels()
        BackGammon.lbl_plus1.Visible = False
        BackGammon.lbl_plus1.Parent = BackGammon.pb_park_vink
        BackGammon.lbl_plus2.Visible = False
        BackGammon.lbl_plus2.Parent = BackGammon.pb_park_vink
        BackGammon.lbl_plus3.Visible = False
        BackGammon.lbl_plus3.Parent = BackGammon.pb_park_vink

        Dim Tekst As String
        Dim pk As PictureBox

        '       Surplus indicators on points with more than five checkers AFTER the move
        For i = 0 To 23
            ' Only three surplus labels exist, so at most the first three points (counting from 0)
            ' with more than five checkers get one. 8 checkers show "5+3".
            If Points(i).Value > 5 Then     'When more than five checkers
                Tekst = "Point" & Right("0" & i.ToString, 2) & "_01"
                pk = BackGammon.Controls(Tekst)

                '       Surplus indicator 1
                If Not BackGammon.lbl_plus1.Visible Then
                    BackGammon.lbl_plus1.Parent = pk
                    BackGammon.lbl_plus1.Location = New Point(11, 1)
                    BackGammon.lbl_plus1.Text = "5+" & Points(i).Value - 5
                    BackGammon.lbl_plus1.BringToFront()
                    BackGammon.lbl_plus1.Visible = True
                    '       Surplus indicator 2
                ElseIf Not BackGammon.lbl_plus2.Visible Then
                    BackGammon.lbl_plus2.Parent = pk
                    BackGammon.lbl_plus2.Location = New Point(11, 1)
                    BackGammon.lbl_plus2.Text = "5+" & Points(i).Value - 5
                    BackGammon.lbl_plus2.BringToFront()
                    BackGammon.lbl_plus2.Visible = True
                    '       Surplus indicator 3
                ElseIf Not BackGammon.lbl_plus3.Visible Then
                    BackGammon.lbl_plus3.Parent = pk
                    BackGammon.lbl_plus3.Location = New Point(11, 1)
                    BackGammon.lbl_plus3.Text = "5+" & Points(i).Value - 5
                    BackGammon.lbl_plus3.BringToFront()
                    BackGammon.lbl_plus3.Visible = True
                End If
            End If
        Next

        Return

    End Sub
    Function PlayerCanBearOff(ByVal Player As String)
        '   A player can bear off when all his checkers are in his home board
        Dim Ok4Huis As Boolean = True

        Select Case Player
            Case "Red"
                'Red's home board is 18 - 23, so if any stone is in 0 - 17 or on the bar he can't bear off
                For Each zetsteen As PawnRecord In Pawns
                    ' A bar pawn (-42) is below 18, so it blocks bearing off as well. Borne-off
                    ' pawns (42) do not.
                    If zetsteen.Player = "Red" And zetsteen.MyPointIndex < 18 Then
                        Ok4Huis = False
                        Exit For
                    End If
                Next
            Case "Black"
                'Black's home board is 0 - 5, so if any stone is on the bar or above 5 he can't bear off
                For Each zetsteen As PawnRecord In Pawns
                    ' Borne-off pawns (42) are skipped. A pawn on the bar (-42) or above point 5
                    ' blocks bearing off.
                    If zetsteen.Player = "Black" And zetsteen.MyPointIndex <> 42 Then
                        If zetsteen.Player = "Black" And zetsteen.MyPointIndex = -42 Then
                            Ok4Huis = False
                            Exit For

                        End If
                        If zetsteen.Player = "Black" And zetsteen.MyPointIndex > 5 Then
                            Ok4Huis = False
                            Exit For
                        End If
                    End If
                Next
        End Select
        PlayerCanBearOff = Ok4Huis
    End Function
    ''' <summary>
    ''' Every SaveGameArray row is applied in turn, so the last row wins. TurnStatus is only
    ''' resized, and its entries stay empty.
    ''' </summary>
    Sub RestoreMetaData()
        '       purpose: restore all info which is not dependent from the boardinfo

        For Each W As SavegamesRecord In SaveGameArray
            Waiting4Dice = W.WAIT4DICE
            Waiting4Selection = W.WAIT4SELECT
            Waiting4SelectDice2Play = W.WAIT4SELECTDICE2PLAY
            GameStage = W.GAMESTAGE
            GameInSession = W.GAME_IN_SESSION
            CurrentPlayer = W.CURRENT_PLAYER
            AllowedDie1Count = W.ALLOWED_DIE1_COUNT
            AllowedDie2Count = W.ALLOWED_DIE2_COUNT
            AllowedDoubleCount = W.ALLOWED_DBL_COUNT

            If Not W.DIE1_VISIBLE Then
                BackGammon.Die1.Visible = False
            Else
                BackGammon.Die1.Visible = True
            End If
            If Not W.DIE2_VISIBLE Then
                BackGammon.Die2.Visible = False
            Else
                BackGammon.Die2.Visible = True
            End If
            Application.DoEvents()
            'Let die reload before pics are replaced.
            BackGammon.Die1.Tag = W.DIE1_VALUE
            Dim btn_pic As PictureBox
            btn_pic = My.Forms.graphics.Controls("pb_dice_" & CInt(BackGammon.Die1.Tag))
            BackGammon.Die1.Image = btn_pic.Image
            BackGammon.Die2.Tag = W.DIE2_VALUE
            Dim btn_pic2 As PictureBox
            btn_pic2 = My.Forms.graphics.Controls("pb_dice_" & CInt(BackGammon.Die2.Tag))
            BackGammon.Die2.Image = btn_pic2.Image

            If W.DIE1_HAS_CROSS Then
                BackGammon.pb_red_cross.Parent = BackGammon.Die1
                BackGammon.pb_red_cross.Location = New Point(0, 0)
                BackGammon.pb_red_cross.BringToFront()
                BackGammon.pb_red_cross.Visible = True
            End If
            If W.DIE2_HAS_CROSS Then
                BackGammon.pb_red_cross.Parent = BackGammon.Die2
                BackGammon.pb_red_cross.Location = New Point(0, 0)
                BackGammon.pb_red_cross.BringToFront()
                BackGammon.pb_red_cross.Visible = True
            End If
            ' TURNSTATUS_LENGTH is a count, so 4 gives entries 0..3.
            ReDim TurnStatus(0 To W.TURNSTATUS_LENGTH - 1)

            BackGammon.txt_info.Text = W.TXT_INFO
        Next
    End Sub
    Function RestoreCheckers() As Boolean
        'Purpose: Put all pawns in the proper location based on the pointindex property
        'of the Pawns(i) property.
        '       PointIndex = -42 means the pawn is on the bar, 42 means off board
        ' ---------------------------------------------------------------------
        Dim jah As Boolean = False
        Dim FromCheckerPoint As PictureBox = Nothing
        Dim Checker As PictureBox = Nothing
        Try
            'first reset all counters of box contents
            BackGammon.lbl_blotbox_red.Text = "00"
            BackGammon.lbl_blotbox_red.Visible = False
            BackGammon.lbl_blotbox_black.Text = "00"
            BackGammon.lbl_blotbox_black.Visible = False
            BackGammon.lbl_redbox_count.Text = "00"
            BackGammon.lbl_blackbox_count.Text = "00"

            Dim AantalKeer As Integer
            For Each zetsteen As PawnRecord In Pawns
                Select Case zetsteen.MyPointIndex
                    Case -42
                        'Pawn is on bar
                        Select Case zetsteen.Player
                            Case "Red"
                                ' Checker controls are looked up inside pb_redbox and pb_blackbox,
                                ' so they must be parked there before this runs. The Case Else
                                ' below assumes the same.
                                FromCheckerPoint = BackGammon.pb_redbox
                                Checker = FromCheckerPoint.Controls(zetsteen.Name)
                                Checker.Visible = False
                                Checker.Parent = BackGammon.pb_blotbox_red
                                Checker.Location = New Point(0, 0)
                                Checker.BringToFront()
                                Checker.Visible = True
                                AantalKeer = CInt(BackGammon.lbl_blotbox_red.Text) + 1
                                BackGammon.lbl_blotbox_red.Text = Right("0" & AantalKeer.ToString, 2)
                                BackGammon.lbl_blotbox_red.Visible = True
                            Case "Black"
                                FromCheckerPoint = BackGammon.pb_blackbox
                                Checker = FromCheckerPoint.Controls(zetsteen.Name)
                                Checker.Visible = False
                                Checker.Parent = BackGammon.pb_blotbox_black
                                Checker.Location = New Point(0, 0)
                                Checker.BringToFront()
                                Checker.Visible = True

                                AantalKeer = CInt(BackGammon.lbl_blotbox_black.Text) + 1
                                BackGammon.lbl_blotbox_black.Text = Right("0" & AantalKeer.ToString, 2)
                                BackGammon.lbl_blotbox_black.Visible = True
                        End Select
                    Case 42
                        'Pawn is off board
                        Select Case zetsteen.Player
                            Case "Red"
                                FromCheckerPoint = BackGammon.pb_redbox
                                Checker = FromCheckerPoint.Controls(zetsteen.Name)
                                Checker.Visible = False
                                Checker.Parent = BackGammon.pb_redbox
                                Checker.Location = New Point(21, 7)
                                Checker.BringToFront()
                                Checker.Visible = True
                                AantalKeer = CInt(BackGammon.lbl_redbox_count.Text) + 1
                                BackGammon.lbl_redbox_count.Text = Right("0" & AantalKeer.ToString, 2)
                                BackGammon.lbl_redbox_count.Visible = True
                            Case "Black"
                                FromCheckerPoint = BackGammon.pb_blackbox
                                Checker = FromCheckerPoint.Controls(zetsteen.Name)
                                Checker.Visible = False
                                Checker.Parent = BackGammon.pb_blackbox
                                Checker.Location = New Point(21, 7)
                                Checker.BringToFront()
                                Checker.Visible = True
                                AantalKeer = CInt(BackGammon.lbl_blackbox_count.Text) + 1
                                BackGammon.lbl_blackbox_count.Text = Right("0" & AantalKeer.ToString, 2)
                                BackGammon.lbl_blackbox_count.Visible = True
                        End Select
                    Case Else
                        FromCheckerPoint = BackGammon.Controls(zetsteen.MyLocation)
                        'checkers are placed in the home boxes in the initial scenario
                        If zetsteen.Player = "Red" Then
                            Checker = BackGammon.pb_redbox.Controls(zetsteen.Name)
                        Else
                            Checker = BackGammon.pb_blackbox.Controls(zetsteen.Name)
                        End If
                        Checker.Visible = False
                        Checker.Parent = FromCheckerPoint
                        Checker.Location = New Point(0, 0)
                        Checker.BringToFront()
                        Checker.Visible = True
                End Select

            Next

            If PlayerSequence(CurrentPlayer).MyColor = "Red" Then
                BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_red.Image
            Else
                BackGammon.pctCurrKleur.Image = My.Forms.graphics.pb_black.Image
            End If
            ' Returns True only when every checker was placed without an exception.
            jah = True
        Catch ex As Exception
            MsgBox("[RestoreCheckers] error: " & ex.Message)
        End Try
        Return jah

    End Function
    ''' <summary>
    ''' Lists only saved games: recordings and rows linked to a recording through GME_ID are left
    ''' out. Newest games come first. The first row is preselected and its description is shortened
    ''' to 200 pixels with an ellipsis.
    ''' </summary>
    Sub Vul_lv()
        '       Fill the list of saved games
        Dim SQL As String = "select cast(ID as text), cast(TIMESTAMP as text), DESCRIPTION from SaveGames " & _
           "WHERE IS_RECORDING=FALSE and GME_ID is null " & _
           "order by id DESC"
        Try
            Restoregame.lv.Items.Clear()

            If Connect.State = ConnectionState.Closed Then
                Connect.Open()
            End If

            Dim cmd As SQLiteCommand = Connect.CreateCommand()
            cmd.CommandText = SQL
            Dim reader As SQLiteDataReader = cmd.ExecuteReader

            While reader.Read
                Dim Item = New ListViewItem
                Dim ID As String = reader.GetString(0)
                Dim DateStart As String = reader.GetString(1)
                Dim Description As String = reader.GetString(2)

                Item.Text = ID
                With Item
                    .SubItems.Add(DateStart)
                    .SubItems.Add(Description)
                End With
                Restoregame.lv.Items.Add(Item)
            End While
            reader.Close()
            cmd.Dispose()
            If Restoregame.lv.Items.Count >= 1 Then
                Dim MyItem As New ListViewItem
                Restoregame.lv.Items(0).Selected = True
                MyItem = Restoregame.lv.Items(0)
                Restoregame.txt_game_id.Text = MyItem.Text
                Restoregame.txt_date.Text = MyItem.SubItems.Item(1).Text

                Restoregame.txt_description.Text = CompactString(MyItem.SubItems.Item(2).Text, 200, Restoregame.txt_description.Font, TextFormatFlags.PathEllipsis)


                Restoregame.btn_restore.Text = "Restore Game " & Restoregame.txt_game_id.Text
                Restoregame.btn_restore.Enabled = True
            End If

        Catch ex As Exception
            MsgBox("[Vul_lv] error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Lists saved games plus the recording rows themselves, oldest first. Rows with a GME_ID that
    ''' are not recordings are left out.
    ''' </summary>
    Sub VulEdit_lv()
        '       Fill the list of saved games and recordings

        Dim SQL As String = "select cast(ID as text), cast(TIMESTAMP as text), DESCRIPTION,IS_RECORDING from SaveGames " & _
        " where (gme_id is null) or (gme_id is not null and is_recording = TRUE)  " & _
        " order by id ASC"
        Try
            EditSaveGames.lv.Items.Clear()
            If Connect.State = ConnectionState.Closed Then
                Connect.Open()
            End If

            Dim cmd As SQLiteCommand = Connect.CreateCommand()
            cmd.CommandText = SQL
            Dim reader As SQLiteDataReader = cmd.ExecuteReader

            While reader.Read
                Dim Item = New ListViewItem
                Dim id As String = reader.GetString(0)
                Dim DateStart As String = reader.GetString(1)
                Dim Description As String = reader.GetString(2)
                Dim is_recording As Boolean = reader.GetBoolean(3)
                Dim txt_type As String
                If is_recording Then
                    txt_type = "Recording"
                Else
                    txt_type = "Saved Game"
                End If

                Item.Text = id
                With Item
                    .SubItems.Add(DateStart)
                    .SubItems.Add(txt_type)
                    .SubItems.Add(Description)
                End With
                EditSaveGames.lv.Items.Add(Item)
            End While
            reader.Close()
            cmd.Dispose()
        Catch ex As Exception
            MsgBox("[VulEdit_lv] error: " & ex.Message)
        End Try
    End Sub
    Public Function CompactString(ByVal MyString As String, _
   ByVal Width As Integer, ByVal Font As Font, _
   ByVal FormatFlags As TextFormatFlags) As String
        Dim NewCompactString As String
        'Shorten the string in place to the given width (in pixels)
        NewCompactString = String.Copy(MyString)
        ' With ModifyString, TextRenderer writes the shortened text into the string it is given.
        ' The copy keeps the caller's string unchanged.
        TextRenderer.MeasureText(NewCompactString, Font, New Size(Width, 0), _
            FormatFlags Or TextFormatFlags.ModifyString)

        Return NewCompactString
    End Function

End Module
End Namespace
