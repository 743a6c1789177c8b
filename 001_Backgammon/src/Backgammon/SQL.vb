' Saves and restores backgammon game state in an SQLite database over one shared connection,
' Connect, which routines open when they find it closed. Two counter routines hand out new IDs:
' each reads the max of a one-column table, inserts max+1 and deletes the lower values. A save
' writes a SaveGames row and then TurnStatus, Player, Points and Checkers rows keyed by the game
' ID in Savegame.txt_game_id; doRollBack deletes that ID's rows if a step fails. Loading reads the
' same tables back into the shared arrays SaveGameArray, TurnStatus, PlayerSequence, Points and
' Pawns, and Moves rows written by RecordMove are read back into RecordedMoves. Exceptions inside
' most Try blocks are shown in a message box, and the failure comes back as False, -1, 0 or an
' empty string where the routine returns a value.
Imports System.Data.SQLite

Namespace Backgammon
Module SQL


    ''' <summary>
    ''' Return a ID for inserting a new record fin table MOVES
    ''' </summary>
    Public Function MVE_SEQ1_NEXTVAL() As Integer

        ' TeVerwerkenRecord holds the highest value found in the counter table, and Nextval is the
        ' result; the catch sets Nextval to -1 on any failure.
        Dim TeVerwerkenRecord As Integer = -1
        Dim Nextval As Integer = -1
        Try

            ' Closing an open connection and reopening it means the max() query runs on a newly
            ' opened connection, whatever state earlier calls left it in.
            If Connect.State = ConnectionState.Open Then Connect.Close()
            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand
            ' MVE_SEQ1 works as a counter: its largest NEXTVAL is the last move ID handed out.
            SQLCmd.CommandText = "select max(NEXTVAL) from MVE_SEQ1"

            Dim MySQLDataReader As SQLiteDataReader
            MySQLDataReader = SQLCmd.ExecuteReader()

            MySQLDataReader.Read()

            ' max() over an empty table returns one row holding NULL, so the DBNull branch is what
            ' starts the sequence. For example, an empty table gives 0 and then Nextval 1.
            If MySQLDataReader.HasRows Then
                If IsDBNull(MySQLDataReader.Item(0)) = False Then
                    TeVerwerkenRecord = CInt(MySQLDataReader.Item(0))
                Else
                    TeVerwerkenRecord = 0
                End If
            Else
                TeVerwerkenRecord = 0
            End If

            ' For example, if the table holds 41, the next move ID is 42.
            Nextval = TeVerwerkenRecord + 1

            ' The reader is closed before the same command object gets new text and runs the
            ' insert.
            MySQLDataReader.Close()

            ' Storing the new value makes it the max for the next call, so consecutive calls
            ' return 42, 43 and so on.
            SQLCmd.CommandText = "insert into MVE_SEQ1 (NEXTVAL) values (" & Nextval & ");"
            SQLCmd.ExecuteNonQuery()

            MySQLDataReader.Close()

            MySQLDataReader.Dispose()

            ' Removing every lower value leaves the table with the single row just inserted, which
            ' the next max() reads.
            SQLCmd.CommandText = "delete from MVE_SEQ1 where NEXTVAL < " & Nextval & ";"
            SQLCmd.ExecuteNonQuery()

            SQLCmd.Dispose()

        Catch ex As Exception
            ' Failures are shown and returned as -1 rather than thrown; RecordMove stores whatever
            ' comes back as the move ID.
            MsgBox("[MVE_SEQ1_NEXTVAL] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
            Nextval = -1
        End Try

        Return Nextval

    End Function


    ''' <summary>
    ''' Return a ID for inserting a new record fin table GAMES
    ''' </summary>
    Public Function GME_SEQ1_NEXTVAL() As Integer

        ' Uses the same counter scheme as the move sequence, applied to GME_SEQ1 for new SaveGames
        ' IDs; it returns -1 on failure.
        Dim TeVerwerkenRecord As Integer = -1
        Dim NextVal As Integer = -1
        Try


            ' Unlike the move sequence, this only opens a closed connection and does not cycle an
            ' open one before the read.
            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand
            SQLCmd.CommandText = "select max(NEXTVAL) from GME_SEQ1"

            Dim MySQLDataReader As SQLiteDataReader
            MySQLDataReader = SQLCmd.ExecuteReader()

            MySQLDataReader.Read()

            ' An empty table gives a NULL max, which becomes 0, so the first ID handed out is 1.
            If MySQLDataReader.HasRows Then
                If IsDBNull(MySQLDataReader.Item(0)) = False Then
                    TeVerwerkenRecord = CInt(MySQLDataReader.Item(0))
                Else
                    TeVerwerkenRecord = 0
                End If
            Else
                TeVerwerkenRecord = 0
            End If

            NextVal = TeVerwerkenRecord + 1

            MySQLDataReader.Close()

            ' The inserted NextVal becomes the new max before the lower rows are removed.
            SQLCmd.CommandText = "insert into GME_SEQ1 (NEXTVAL) values (" & NextVal & ");"
            SQLCmd.ExecuteNonQuery()

            MySQLDataReader.Close()

            MySQLDataReader.Dispose()
            ' The connection is closed and reopened between the insert and the delete; the delete
            ' reuses the same command object on the reopened connection.
            Connect.Close()

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            ' After handing out 7, for example, the table holds only the row 7.
            SQLCmd.CommandText = "delete from GME_SEQ1 where NEXTVAL < " & NextVal & ";"
            SQLCmd.ExecuteNonQuery()

            SQLCmd.Dispose()
            ' On success the connection is left closed, and later routines reopen it through their
            ' own Closed checks.
            If Connect.State = ConnectionState.Open Then Connect.Close()

        Catch ex As Exception
            MsgBox("[GME_SEQ1_NEXTVAL] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
            ' WriteRecordingEindSituatie uses this result as the ID of a new SaveGames row, so -1
            ' is what it receives on failure.
            NextVal = -1
        End Try

        Return NextVal

    End Function


    ''' <summary>
    ''' Writes one Checkers row per checker in Pawns, indexes 0 through 29, under the game ID in
    ''' Savegame.txt_game_id. It returns True only if every insert ran.
    ''' </summary>
    Public Function WriteCheckers() As Boolean

        Dim WriteChkRecStatus As Boolean = False
        ' The text is converted to Integer before the Try, so a blank or non-numeric ID box raises
        ' an exception to the caller instead of showing the message box below.
        Dim GameID As Integer = Savegame.txt_game_id.Text

        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand

            Dim SQL As String
            Dim MySQL1 As String = "insert into Checkers (INX , GME_ID ,NAME ,PLAYER, MYLOCATION, MYPOINTINDEX , CANMOVE, SELECTED4MOVE ) VALUES ("
            Dim MySqlClause As String

            ' The bound is fixed at 30 checkers. INX stores the array index so that Get_Checkers
            ' can put each row back into the same Pawns slot.
            For i As Integer = 0 To 29
                ' Numeric and Boolean fields are concatenated into the SQL text, with Booleans
                ' rendered as True or False. Name, Player and MyLocation go in as parameters.
                MySqlClause = i & "," _
                              & GameID & "," _
                              & "@name,@player,@location," _
                              & Pawns(i).MyPointIndex & "," _
                              & Pawns(i).CanMove & "," _
                              & Pawns(i).Selected4Move & ");"

                SQL = MySQL1 & MySqlClause
                SQLCmd.CommandText = SQL
                ' One command object is reused for all 30 inserts, so its parameters are cleared
                ' on each pass before the three names are added again.
                SQLCmd.Parameters.Clear()
                ' Appending "" turns a Nothing field into an empty string, so the parameter value
                ' is never Nothing.
                SQLCmd.Parameters.AddWithValue("@name", Pawns(i).Name & "")
                SQLCmd.Parameters.AddWithValue("@player", Pawns(i).Player & "")
                SQLCmd.Parameters.AddWithValue("@location", Pawns(i).MyLocation & "")
                SQLCmd.ExecuteNonQuery()

            Next

            SQLCmd.Dispose()

            ' This line is reached only after the last insert; any exception leaves the status
            ' False.
            WriteChkRecStatus = True

        Catch ex As Exception
            MsgBox("[WriteCheckers] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")

        Finally
            ' Assigning the function name in Finally sets the return value on both the success
            ' path and the exception path.
            WriteCheckers = WriteChkRecStatus
        End Try

    End Function

    ''' <summary>
    ''' Write the log Record
    ''' </summary>
    Public Sub WriteLogRecord()

        Dim LogRow As String

        ' The ID is converted before the Try, as in the other writers, so a non-numeric box throws
        ' to the caller.
        Dim GameID As Integer = Savegame.txt_game_id.Text
        Dim RegelNr As Integer
        ' This is the index of the last history entry. With an empty list it is -1, the loop runs
        ' zero times and nothing is written.
        Dim MAXRegelNr As Integer = BackGammon.lst_history.Items.Count - 1
        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand
            Dim SQL As String
            Dim MySQL1 As String = "insert into Logrecord (GME_ID ,REGELNR ,TEXT ) VALUES ("
            Dim MySqlClause As String


            ' REGELNR stores each entry's position in the list, which lets Get_LogRecord rebuild
            ' the list in the same order with order by REGELNR.
            For RegelNr = 0 To MAXRegelNr
                LogRow = BackGammon.lst_history.Items(RegelNr).ToString

                MySqlClause = GameID & "," _
                                  & RegelNr & "," _
                                  & "@text);"


                SQL = MySQL1 & MySqlClause
                SQLCmd.CommandText = SQL
                SQLCmd.Parameters.Clear()
                ' The history text goes in as a parameter, so quotes inside it need no escaping.
                SQLCmd.Parameters.AddWithValue("@text", LogRow & "")
                SQLCmd.ExecuteNonQuery()
            Next
            SQLCmd.Dispose()

        Catch ex As Exception
            ' Errors are only shown; the Sub gives its caller no status to check.
            MsgBox("[WriteLogRecord] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
        End Try


    End Sub

    ''' <summary>
    ''' Writes one Points row per entry of the Points array, keyed by array index and game ID. It
    ''' returns True only when all inserts succeed.
    ''' </summary>
    Public Function WritePoints() As Boolean

        Dim WPRecStatus As Boolean = False
        Dim GameID As Integer = Savegame.txt_game_id.Text
        Dim i As Integer
        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand

            Dim SQL As String
            Dim MySQL1 As String = "insert into Points (INX , GME_ID ,VALUE ,PLAYER )  VALUES ("
            Dim MySqlClause As String

            ' The loop covers the whole Points array, so the array's length at save time decides
            ' how many rows are written.
            For i = 0 To Points.Length - 1
                ' Value is written as a quoted literal and Player as a parameter; Get_Points reads
                ' VALUE back with GetInt32.
                MySqlClause = i & "," _
                              & GameID & ",'" _
                              & Points(i).Value & "'," _
                              & "@player);"

                SQL = MySQL1 & MySqlClause
                SQLCmd.CommandText = SQL
                SQLCmd.Parameters.Clear()
                SQLCmd.Parameters.AddWithValue("@player", Points(i).Player & "")
                SQLCmd.ExecuteNonQuery()

            Next

            SQLCmd.Dispose()

            WPRecStatus = True

        Catch ex As Exception
            MsgBox("[WritePoints] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")

        Finally
            WritePoints = WPRecStatus
        End Try

    End Function

    ''' <summary>
    ''' Writes one Player row per PlayerSequence entry. First-throw and dice values go in as
    ''' literals, colour and player type as parameters.
    ''' </summary>
    Public Function WritePlayer() As Boolean

        Dim WPRecStatus As Boolean = False
        Dim GameID As Integer = Savegame.txt_game_id.Text
        Dim i As Integer
        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand

            Dim SQL As String
            Dim MySQL1 As String = "insert into Player (INX , GME_ID ,FIRSTDICETHROW ,MYCOLOR ,MYTYPEOFPLAYER ,DICE1VALUE , DICE2VALUE)  VALUES ("
            Dim MySqlClause As String

            ' The number of rows follows PlayerSequence.Length, and INX lets Get_player restore
            ' each row to the same index.
            For i = 0 To PlayerSequence.Length - 1
                MySqlClause = i & "," _
                              & GameID & "," _
                              & PlayerSequence(i).FirstDiceThrow & "," _
                              & "@color,@type," _
                              & PlayerSequence(i).Dice1Value & "," _
                              & PlayerSequence(i).Dice2Value & ");"

                SQL = MySQL1 & MySqlClause
                SQLCmd.CommandText = SQL
                SQLCmd.Parameters.Clear()
                SQLCmd.Parameters.AddWithValue("@color", PlayerSequence(i).MyColor & "")
                ' The stored MyTypeOfPlayer is what LoadEndGame and LoadBeginningOfGame count
                ' against 'Computer Opponent' to choose the game mode.
                SQLCmd.Parameters.AddWithValue("@type", PlayerSequence(i).MyTypeOfPlayer & "")
                SQLCmd.ExecuteNonQuery()

            Next

            SQLCmd.Dispose()

            WPRecStatus = True

        Catch ex As Exception
            MsgBox("[WritePlayer] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")

        Finally
            WritePlayer = WPRecStatus
        End Try


    End Function


    ''' <summary>
    ''' Record detail info about a move
    ''' </summary>
    Public Sub RecordMove(ByVal PawnInx As Integer, ByVal Ogen As Integer, ByVal Source As String, ByVal Destination As Integer)

        ' These two flags record which die, if any, carries the red cross marker at the time of
        ' the move.
        Dim Die1HasCross As Boolean = False
        Dim Die2HasCross As Boolean = False

        ' The marker is identified by the name of its parent control; if it sits on neither die,
        ' both flags stay False.
        If BackGammon.pb_red_cross.Parent.Name = BackGammon.Die1.Name Then Die1HasCross = True
        If BackGammon.pb_red_cross.Parent.Name = BackGammon.Die2.Name Then Die2HasCross = True

        ' MoveNumber is shared state and rises before each insert. LoadRecordedMoves replays rows
        ' ordered by this Number.
        MoveNumber = MoveNumber + 1

        ' The move ID comes from the MVE_SEQ1 counter, so it is -1 when that call failed.
        MoveID = MVE_SEQ1_NEXTVAL()
        Dim SqlCmd As String

        ' The statement is built as literal text. Quoted fields have single quotes doubled by
        ' Replace, so a Source of O'x becomes 'O''x'. Log_text is written as the literal empty,
        ' and GME_ID takes RecordingID.
        SqlCmd = "insert into Moves (ID,Number, Die1, Die2, Die1_checked, Die2_checked, AllowedDoubleCount, AllowedDie1Count, AllowedDie2Count, Ogen ,Player,PlayerID,Checker_ID, Source, Destination, Log_text, Txt_info, GME_ID)" _
        & "values(" & MoveID & "," _
                    & MoveNumber & "," _
                      & CInt(BackGammon.Die1.Tag) & "," _
                      & CInt(BackGammon.Die2.Tag) & "," _
                      & Die1HasCross & "," _
                      & Die2HasCross & "," _
                      & AllowedDoubleCount & "," _
                      & AllowedDie1Count & "," _
                      & AllowedDie2Count & "," _
                      & Ogen & ",'" _
                      & Replace(PlayerSequence(CurrentPlayer).MyColor, "'", "''") & "'," _
                      & CurrentPlayer & "," _
                      & PawnInx & ",'" _
                      & Replace(Source, "'", "''") & "'," _
                      & Destination & ",'" _
                      & "empty" & "','" _
                      & Replace(BackGammon.txt_info.Text, "'", "''") & "'," _
                      & RecordingID & ");"

        ' Any failure to store a move switches recording off entirely. The session, current and
        ' allowed flags are cleared and the buttons refreshed, so later moves are not recorded.
        If Not ExecuteSQL(SqlCmd) Then
            Log("Recording cannot continue")
            SessionIsRecording = False
            CurrentlyRecording = False
            RecordingAllowed = False
            SetRecordingButtons()
        End If

    End Sub


    ''' <summary>
    ''' Saves the start situation of a recording under the ID in Savegame.txt_game_id. It writes the
    ''' SaveGames row, marks it as recording with the description, then writes TurnStatus, Player,
    ''' Points and Checkers, stopping at the first failure. The outcome is reported through the
    ''' ByRef Success.
    ''' </summary>
    Public Sub WriteRecordingStartSituatie(ByRef Success As Boolean, ByVal Description As String)

        Try
            Success = True
            Dim RollbackNeeded As Boolean = False

            ' The update is prepared here but runs only after WriteToSaveGames has inserted the
            ' row it targets. Quotes in the description are doubled.
            Dim MySqlCmd As String = "update Savegames Set is_recording = True, Description = '" & Replace(Description, "'", "''") & "' where ID = " & CInt(Savegame.txt_game_id.Text)

            ' The nested If/Else chain enforces the order SaveGames, update, TurnStatus, Player,
            ' Points, Checkers; each step runs only if the one before it succeeded.
            Success = WriteToSaveGames()
            If Not Success Then
                RollbackNeeded = True
                BackGammon.Cursor = Cursors.Default
                MsgBox("Could Not save Meta Game Data." & vbLf & "Recording cancelled.")
            ElseIf Not ExecuteSQL(MySqlCmd) Then
                RollbackNeeded = True
                BackGammon.Cursor = Cursors.Default
                MsgBox("Could Not update Meta Game Data." & vbLf & "Recording cancelled.")
            Else
                Success = WriteToTurnStatus()
                If Not Success Then
                    BackGammon.Cursor = Cursors.Default
                    RollbackNeeded = True
                    BackGammon.Cursor = Cursors.Default
                    MsgBox("Could Not save Turn Information." & vbLf & "Recording cancelled.")
                Else
                    Success = WritePlayer()
                    If Not Success Then
                        BackGammon.Cursor = Cursors.Default
                        RollbackNeeded = True
                        MsgBox("Could Not save Player Information." & vbLf & "Recording cancelled.")
                    Else
                        Success = WritePoints()
                        If Not Success Then
                            BackGammon.Cursor = Cursors.Default
                            RollbackNeeded = True
                            MsgBox("Could Not save Points Information." & vbLf & "Recording cancelled.")
                        Else
                            Success = WriteCheckers()
                            If Not Success Then
                                BackGammon.Cursor = Cursors.Default
                                RollbackNeeded = True
                                MsgBox("Could Not save Checker Information." & vbLf & "Recording cancelled.")
                            End If
                        End If
                    End If

                End If
            End If

            ' doRollBack reads the game ID from txt_game_id, so it has to run before the box is
            ' cleared on the next line.
            If RollbackNeeded Then doRollBack()
            ' The ID box is cleared whether the save succeeded or not.
            Savegame.txt_game_id.Text = ""

        Catch ex As Exception
            BackGammon.Cursor = Cursors.Default
            ' An exception reaching this point restores the cursor and shows the message; no
            ' rollback runs on this path.
            MsgBox("[WriteRecordingStartSituatie] error: " & ex.Message & vbLf & "Recording cancelled.")
        End Try
    End Sub


    ''' <summary>
    ''' Saves the end situation of a recording as a new SaveGames entry with a fresh ID from
    ''' GME_SEQ1. It then links that entry and the recording's start entry to each other through
    ''' their GME_ID columns.
    ''' </summary>
    Public Sub WriteRecordingEindSituatie(ByRef Success As Boolean, ByVal Description As String)
        Try
            Success = True
            Dim RollbackNeeded As Boolean = False
            ' The new ID is put into txt_game_id, so the writers below and doRollBack all work on
            ' it.
            Dim NewGME_ID As Integer = GME_SEQ1_NEXTVAL()
            ' This links the rows in both directions. With RecordingID 12 and NewGME_ID 30, row 30
            ' gets GME_ID 12, and then row 12 gets GME_ID 30.
            Dim MySqlCmd As String = "update Savegames Set GME_ID =" & RecordingID & ", description= '" & Replace(Description, "'", "''") & "' where ID = " & NewGME_ID
            Savegame.txt_game_id.Text = NewGME_ID
            Success = WriteToSaveGames()
            If Not Success Then
                RollbackNeeded = True
            Else
                Success = ExecuteSQL(MySqlCmd)
                MySqlCmd = "update Savegames Set GME_ID =" & NewGME_ID & " where ID = " & RecordingID
                Success = ExecuteSQL(MySqlCmd)
                ' The remaining writers follow the same order and stop-at-first-failure chain as
                ' the start situation.
                Success = WriteToTurnStatus()
                If Not Success Then
                    RollbackNeeded = True
                Else
                    Success = WritePlayer()
                    If Not Success Then
                        RollbackNeeded = True
                    Else
                        Success = WritePoints()
                        If Not Success Then
                            RollbackNeeded = True
                        Else
                            Success = WriteCheckers()
                            If Not Success Then RollbackNeeded = True
                        End If
                    End If

                End If
            End If

            ' The rollback removes only rows under the new ID held in txt_game_id, and the box is
            ' cleared afterwards.
            If RollbackNeeded Then doRollBack()
            Savegame.txt_game_id.Text = ""

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes one TurnStatus row per entry of the TurnStatus array under the current game ID. It
    ''' returns True only when every insert ran.
    ''' </summary>
    Public Function WriteToTurnStatus() As Boolean

        Dim WTTSStatus As Boolean = False
        ' CInt runs before the Try, so a blank ID box throws to the caller.
        Dim GameID As Integer = CInt(Savegame.txt_game_id.Text)
        Dim i As Integer
        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()


            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand


            Dim SQL As String
            Dim MySQL1 As String = "insert into TurnStatus (INX , GME_ID ,PLAYER ,DIEVALUE ,MOVECOUNT ,CHECKER_ID ,OLDPOSITION , NEWPOSITION ,MOVE_MADE)  VALUES ("
            Dim MySqlClause As String


            ' If TurnStatus is Nothing, reading Length throws inside the Try, and the method shows
            ' the error and returns False.
            For i = 0 To TurnStatus.Length - 1
                MySqlClause = i & "," _
                              & GameID & "," _
                              & "@player," _
                              & TurnStatus(i).DieValue & "," _
                              & TurnStatus(i).MoveCount & "," _
                              & TurnStatus(i).CheckerID & "," _
                              & "@oldposition,@newposition," _
                              & TurnStatus(i).MoveHasbeenMade & ");"

                SQL = MySQL1 & MySqlClause
                SQLCmd.CommandText = SQL
                SQLCmd.Parameters.Clear()
                ' PLAYER holds the current player's colour on every row, not a per-entry value;
                ' Get_TurnStatus reads it back into each entry's Player.
                SQLCmd.Parameters.AddWithValue("@player", PlayerSequence(CurrentPlayer).MyColor & "")
                ' Old and new positions are stored as text parameters and read back with
                ' GetString.
                SQLCmd.Parameters.AddWithValue("@oldposition", TurnStatus(i).OldPosition & "")
                SQLCmd.Parameters.AddWithValue("@newposition", TurnStatus(i).NewPosition & "")
                SQLCmd.ExecuteNonQuery()

            Next


            SQLCmd.Dispose()

            WTTSStatus = True

        Catch ex As Exception
            MsgBox("[WriteToTurnStatus] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")

        Finally
            WriteToTurnStatus = WTTSStatus
        End Try


    End Function

    ''' <summary>
    ''' Runs the caller's query and copies the first row's named columns into SaveGameArray(0).
    ''' Succes reports whether a row with a non-null first column was found. SaveGameArray(0) is
    ''' returned in every case, so after a failure it still holds its earlier contents.
    ''' </summary>
    Public Function Get_SaveGames(ByVal MySQL As String, ByRef Succes As Boolean) As SavegamesRecord

        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand
            SQLCmd.CommandText = MySQL

            Dim MySQLDataReader As SQLiteDataReader
            MySQLDataReader = SQLCmd.ExecuteReader()

            ' Only the first row is read; the shown callers select by ID, which yields at most
            ' that row.
            MySQLDataReader.Read()

            ' When the query matches nothing, HasRows is False and Succes is set False.
            If MySQLDataReader.HasRows Then
                If IsDBNull(MySQLDataReader.Item(0)) = False Then
                    Succes = True

                    ' Columns are looked up by name, so their order in the table does not matter,
                    ' but GetOrdinal throws if any listed column is missing and the catch then
                    ' sets Succes False.
                    SaveGameArray(0).WAIT4DICE = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("WAIT4DICE"))
                    SaveGameArray(0).WAIT4SELECT = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("WAIT4SELECT"))
                    SaveGameArray(0).WAIT4SELECTDICE2PLAY = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("WAIT4SELECTDICE2PLAY"))
                    SaveGameArray(0).GAMESTAGE = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("GAMESTAGE"))
                    SaveGameArray(0).GAME_IN_SESSION = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("GAME_IN_SESSION"))
                    SaveGameArray(0).CURRENT_PLAYER = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("CURRENT_PLAYER"))
                    SaveGameArray(0).ALLOWED_DIE1_COUNT = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("ALLOWED_DIE1_COUNT"))
                    SaveGameArray(0).ALLOWED_DIE2_COUNT = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("ALLOWED_DIE2_COUNT"))
                    SaveGameArray(0).ALLOWED_DBL_COUNT = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("ALLOWED_DBL_COUNT"))
                    SaveGameArray(0).DIE1_VALUE = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("DIE1_VALUE"))
                    SaveGameArray(0).DIE2_VALUE = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("DIE2_VALUE"))
                    SaveGameArray(0).DIE1_HAS_CROSS = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("DIE1_HAS_CROSS"))
                    SaveGameArray(0).DIE2_HAS_CROSS = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("DIE2_HAS_CROSS"))
                    SaveGameArray(0).DIE1_VISIBLE = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("DIE1_VISIBLE"))
                    SaveGameArray(0).DIE2_VISIBLE = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("DIE2_VISIBLE"))
                    SaveGameArray(0).TXT_INFO = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("TXT_INFO"))
                    SaveGameArray(0).TURNSTATUS_LENGTH = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("TURNSTATUS_LENGTH"))
                    SaveGameArray(0).DESCRIPTION = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("DESCRIPTION"))

                Else
                    Succes = False
                End If

            Else
                Succes = False
            End If

            SQLCmd.Dispose()

            MySQLDataReader.Close()
            MySQLDataReader.Dispose()

        Catch ex As Exception
            Succes = False
            MsgBox("[Get_SaveGames] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")

        End Try

        ' Callers have to check Succes rather than the returned record.
        Return SaveGameArray(0)

    End Function

    ''' <summary>
    ''' Reads Points rows from the caller's query back into the Points array, using each row's INX
    ''' as the index. It returns True once at least one row has been copied.
    ''' </summary>
    Public Function Get_Points(ByVal MySQL As String) As Boolean

        Dim myStatus As Boolean = False
        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim Inx As Integer

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand
            SQLCmd.CommandText = MySQL

            Dim MySQLDataReader As SQLiteDataReader
            MySQLDataReader = SQLCmd.ExecuteReader()


            ' Inside the loop a row has already been read, so the test that matters is the null
            ' check on the first column.
            While MySQLDataReader.Read()
                If MySQLDataReader.HasRows Then
                    If IsDBNull(MySQLDataReader.Item(0)) = False Then
                        myStatus = True
                        ' INX has to fall within the bounds of Points. A larger INX throws and
                        ' goes to the catch, which makes the whole load report False even if
                        ' earlier rows were copied.
                        Inx = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("INX"))
                        Points(Inx).Value = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("VALUE"))
                        Points(Inx).Player = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("PLAYER"))

                    End If
                End If

            End While

            SQLCmd.Dispose()

            MySQLDataReader.Close()
            MySQLDataReader.Dispose()

        Catch ex As Exception
            myStatus = False
            MsgBox("[Get_Points] error " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")

        End Try

        Return myStatus

    End Function

    ''' <summary>
    ''' Follows the same pattern as Get_Points for the Checkers table and fills Pawns by INX. The
    ''' query parameter has no declared type and is assigned straight to CommandText.
    ''' </summary>
    Public Function Get_Checkers(ByVal MySQL) As Boolean

        Dim myStatus As Boolean = False
        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()


            Dim Inx As Integer

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand
            SQLCmd.CommandText = MySQL

            Dim MySQLDataReader As SQLiteDataReader
            MySQLDataReader = SQLCmd.ExecuteReader()

            While MySQLDataReader.Read()
                If MySQLDataReader.HasRows Then
                    If IsDBNull(MySQLDataReader.Item(0)) = False Then
                        myStatus = True
                        ' WriteCheckers stores INX 0 to 29, so each row maps back to the Pawns
                        ' slot it came from.
                        Inx = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("INX"))
                        Pawns(Inx).Name = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("NAME"))
                        Pawns(Inx).Player = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("PLAYER"))
                        Pawns(Inx).MyLocation = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("MYLOCATION"))
                        Pawns(Inx).MyPointIndex = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("MYPOINTINDEX"))
                        ' CANMOVE and SELECTED4MOVE were written from Boolean values and are read
                        ' back with GetBoolean.
                        Pawns(Inx).CanMove = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("CANMOVE"))
                        Pawns(Inx).Selected4Move = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("SELECTED4MOVE"))

                    End If
                End If

            End While

            SQLCmd.Dispose()

            MySQLDataReader.Close()
            MySQLDataReader.Dispose()
        Catch ex As Exception
            myStatus = False
            MsgBox("[Get_Checkers] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")

        End Try

        Return myStatus

    End Function


    ''' <summary>
    ''' Restores PlayerSequence entries by INX from the Player rows of the query. It returns True
    ''' once any row has been copied.
    ''' </summary>
    Public Function Get_player(ByVal MySQL As String) As Boolean

        Dim myStatus As Boolean = False
        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim Inx As Integer

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand
            SQLCmd.CommandText = MySQL

            Dim MySQLDataReader As SQLiteDataReader
            MySQLDataReader = SQLCmd.ExecuteReader()

            While MySQLDataReader.Read()
                If MySQLDataReader.HasRows Then
                    If IsDBNull(MySQLDataReader.Item(0)) = False Then
                        myStatus = True
                        Inx = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("INX"))
                        PlayerSequence(Inx).FirstDiceThrow = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("FIRSTDICETHROW"))
                        PlayerSequence(Inx).MyColor = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("MYCOLOR"))
                        PlayerSequence(Inx).MyTypeOfPlayer = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("MYTYPEOFPLAYER"))
                        PlayerSequence(Inx).Dice1Value = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("DICE1VALUE"))
                        PlayerSequence(Inx).Dice2Value = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("DICE2VALUE"))

                    End If
                End If

            End While

            SQLCmd.Dispose()

            MySQLDataReader.Close()
            MySQLDataReader.Dispose()

        Catch ex As Exception
            myStatus = False
            MsgBox("[Get_player] error " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")

        End Try

        Return myStatus

    End Function

    ''' <summary>
    ''' Restores TurnStatus entries by INX. Nothing here resizes the array, so it must already hold
    ''' every stored INX.
    ''' </summary>
    Public Function Get_TurnStatus(ByVal MySQL As String) As Boolean

        Dim myStatus As Boolean = False
        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim Inx As Integer

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand
            SQLCmd.CommandText = MySQL

            Dim MySQLDataReader As SQLiteDataReader
            MySQLDataReader = SQLCmd.ExecuteReader()

            While MySQLDataReader.Read()
                If MySQLDataReader.HasRows Then
                    If IsDBNull(MySQLDataReader.Item(0)) = False Then
                        myStatus = True
                        Inx = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("INX"))
                        TurnStatus(Inx).Player = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("PLAYER"))
                        TurnStatus(Inx).DieValue = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("DIEVALUE"))
                        TurnStatus(Inx).MoveCount = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("MOVECOUNT"))
                        TurnStatus(Inx).CheckerID = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("CHECKER_ID"))
                        TurnStatus(Inx).OldPosition = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("OLDPOSITION"))
                        TurnStatus(Inx).NewPosition = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("NEWPOSITION"))
                        TurnStatus(Inx).MoveHasbeenMade = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("MOVE_MADE"))

                    End If
                End If

            End While

            SQLCmd.Dispose()

            MySQLDataReader.Close()
            MySQLDataReader.Dispose()

        Catch ex As Exception
            myStatus = False
            MsgBox("[Get_TurnStatus] error " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")

        End Try

        Return myStatus

    End Function

    ''' <summary>
    ''' Reload an endgame situation
    ''' </summary>
    Public Sub LoadEndGame(ByRef Succes As Boolean)

        Dim MySqlClause As String

        ' Succes starts False, so each early Exit Sub below reports failure.
        Succes = False

        'LoadLogRecord

        MySqlClause = "select * from Logrecord where GME_ID =" & CInt(Savegame.txt_game_id.Text) & " order by REGELNR asc"

        ' The red cross marker is moved onto pb_park_vink and hidden before loading, so no die
        ' shows it.
        BackGammon.pb_red_cross.Parent = BackGammon.pb_park_vink
        BackGammon.pb_red_cross.Visible = False
        ' Rebuilds the history list from the stored log lines in REGELNR order.
        Get_LogRecord(MySqlClause)
        ParkAllStones()



        MySqlClause = ""
        ' The game mode follows from the stored players: zero 'Computer Opponent' rows selects
        ' man-to-man, and any other count selects play against the computer.
        MySqlClause = "select count(*) from Player where MYTYPEOFPLAYER ='Computer Opponent' and GME_ID=" & CInt(Savegame.txt_game_id.Text)
        If Get_Aantal(MySqlClause) = 0 Then
            BackGammon.rb_man_to_man.Checked = True
        Else
            BackGammon.rb_vs_computer.Checked = True
        End If

        MySqlClause = "select * from SaveGames where ID =" & CInt(Savegame.txt_game_id.Text)
        ' Get_SaveGames sets Succes, and a missing SaveGames row ends the load before any other
        ' table is read.
        SaveGameArray(0) = Get_SaveGames(MySqlClause, Succes)

        If Not Succes Then Exit Sub

        ' RestoreMetaData runs only after SaveGameArray(0) holds the loaded row.
        RestoreMetaData()

        MySqlClause = "select * from TurnStatus where GME_ID =" & CInt(Savegame.txt_game_id.Text)

        ' Each table loads only if the previous one succeeded, in the order TurnStatus, Player,
        ' Points, Checkers. RestoreCheckers runs after all of those arrays have been filled.
        Succes = Get_TurnStatus(MySqlClause)
        If Not Succes Then Exit Sub


        MySqlClause = "select * from Player where GME_ID =" & CInt(Savegame.txt_game_id.Text)

        Succes = Get_player(MySqlClause)
        If Not Succes Then Exit Sub

        MySqlClause = "select * from Points where GME_ID =" & CInt(Savegame.txt_game_id.Text)
        Succes = Get_Points(MySqlClause)
        If Not Succes Then Exit Sub

        MySqlClause = "select * from Checkers where GME_ID =" & CInt(Savegame.txt_game_id.Text)
        Succes = Get_Checkers(MySqlClause)
        If Not Succes Then Exit Sub

        Succes = RestoreCheckers()
        If Not Succes Then Exit Sub

        ' DoEvents lets pending UI messages be processed before move permissions and labels are
        ' recalculated.
        Application.DoEvents()

        SetPawnCanMove()
        SetSurplusLabels()
        BackGammon.pb_crown.Visible = False
        ' This method only shows the bear-off images; it does not hide an image whose player
        ' cannot bear off.
        If CBool(PlayerCanBearOff("Red")) Then BackGammon.pb_red_bear.Visible = True
        If CBool(PlayerCanBearOff("Black")) Then BackGammon.pb_black_bear.Visible = True

        ' The crown is shown only when the info text exactly matches one of the two game-over
        ' messages.
        If BackGammon.txt_info.Text = "Game over, player Black has won the game" Then
            BackGammon.pb_crown.Visible = True
        ElseIf BackGammon.txt_info.Text = "Game over, player Red has won the game" Then
            BackGammon.pb_crown.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Follows the same load sequence as LoadEndGame but is keyed on RecordingID instead of the
    ''' save dialog's ID, and has no game-over crown check.
    ''' </summary>
    Public Sub LoadBeginningOfGame(ByRef Succes As Boolean)

        Dim MySqlClause As String

        Succes = False

        'LoadLogRecord

        MySqlClause = "select * from Logrecord where GME_ID =" & RecordingID & " order by REGELNR asc"

        BackGammon.pb_red_cross.Parent = BackGammon.pb_park_vink
        BackGammon.pb_red_cross.Visible = False
        Get_LogRecord(MySqlClause)

        ParkAllStones()

        MySqlClause = ""
        MySqlClause = "select count(*) from Player where MYTYPEOFPLAYER ='Computer Opponent' and GME_ID=" & RecordingID
        If Get_Aantal(MySqlClause) = 0 Then
            BackGammon.rb_man_to_man.Checked = True
        Else
            BackGammon.rb_vs_computer.Checked = True
        End If


        ' RecordingID serves as the SaveGames ID here and as the GME_ID of every child table read
        ' below.
        MySqlClause = "select * from SaveGames where ID =" & RecordingID
        SaveGameArray(0) = Get_SaveGames(MySqlClause, Succes)

        If Not Succes Then Exit Sub

        RestoreMetaData()

        MySqlClause = "select * from TurnStatus where GME_ID =" & RecordingID

        Succes = Get_TurnStatus(MySqlClause)
        If Not Succes Then Exit Sub


        MySqlClause = "select * from Player where GME_ID =" & RecordingID

        Succes = Get_player(MySqlClause)
        If Not Succes Then Exit Sub

        MySqlClause = "select * from Points where GME_ID =" & RecordingID
        Succes = Get_Points(MySqlClause)
        If Not Succes Then Exit Sub

        MySqlClause = "select * from Checkers where GME_ID =" & RecordingID
        Succes = Get_Checkers(MySqlClause)
        If Not Succes Then Exit Sub

        Succes = RestoreCheckers()
        If Not Succes Then Exit Sub

        Application.DoEvents()

        SetPawnCanMove()
        SetSurplusLabels()
        BackGammon.pb_crown.Visible = False
        If CBool(PlayerCanBearOff("Red")) Then BackGammon.pb_red_bear.Visible = True
        If CBool(PlayerCanBearOff("Black")) Then BackGammon.pb_black_bear.Visible = True


    End Sub

    ''' <summary>
    ''' Replaces the history list with the TEXT column of each returned row, in query order, passing
    ''' each line to Log.
    ''' </summary>
    Public Sub Get_LogRecord(ByVal MySQL As String)


        Dim LogRow As String
        ' The list is cleared before the Try, so a failed query leaves it empty.
        BackGammon.lst_history.Items.Clear()
        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()


            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand

            SQLCmd.CommandText = MySQL

            Dim MySQLDataReader As SQLiteDataReader
            MySQLDataReader = SQLCmd.ExecuteReader()

            While MySQLDataReader.Read()
                If MySQLDataReader.HasRows Then
                    If IsDBNull(MySQLDataReader.Item(0)) = False Then

                        LogRow = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("TEXT"))

                        Log(LogRow)

                    End If
                End If

            End While

            SQLCmd.Dispose()

            MySQLDataReader.Close()
            MySQLDataReader.Dispose()

        Catch ex As Exception
            MsgBox("[Get_LogRecord] error " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")

        End Try


    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as an Integer and is used for count(*) queries. A
    ''' NULL, no row or an error all give 0.
    ''' </summary>
    Public Function Get_Aantal(ByVal MySQL As String) As Integer

        Dim Aantal As Integer
        Try
            ' The shared connection is closed unconditionally and reopened, so the query runs on a
            ' newly opened connection.
            Connect.Close()
            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand
            SQLCmd.CommandText = MySQL

            Dim MySQLDataReader As SQLiteDataReader
            MySQLDataReader = SQLCmd.ExecuteReader()

            MySQLDataReader.Read()

            If MySQLDataReader.HasRows Then
                If IsDBNull(MySQLDataReader.Item(0)) = False Then
                    ' For example, a count(*) of 3 comes back as 3.
                    Aantal = CInt(MySQLDataReader.Item(0))
                Else
                    Aantal = 0
                End If
            Else
                Aantal = 0
            End If

            MySQLDataReader.Close()
            SQLCmd.Dispose()


        Catch ex As Exception
            MsgBox("[Get_Aantal] error " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
            Aantal = 0
        End Try

        Return Aantal

    End Function

    ''' <summary>
    ''' The string counterpart of Get_Aantal returns the first column of the first row as text. A
    ''' NULL, no row or an error give an empty string.
    ''' </summary>
    Public Function Get_String(ByVal MySQL As String) As String

        Dim Str As String
        Try
            ' Like Get_Aantal, this cycles the shared connection before querying.
            Connect.Close()
            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand
            SQLCmd.CommandText = MySQL
            Dim MySQLDataReader As SQLiteDataReader
            MySQLDataReader = SQLCmd.ExecuteReader()

            MySQLDataReader.Read()

            If MySQLDataReader.HasRows Then
                If IsDBNull(MySQLDataReader.Item(0)) = False Then
                    Str = CStr(MySQLDataReader.Item(0))
                Else
                    Str = ""
                End If
            Else
                Str = ""
            End If

            MySQLDataReader.Close()
            SQLCmd.Dispose()

        Catch ex As Exception
            MsgBox("[Get_String] error " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
            Str = ""
        End Try

        Return Str

    End Function

    ''' <summary>
    ''' Runs one statement that returns no result set on the shared connection and reports success
    ''' as a Boolean; errors are shown and returned as False.
    ''' </summary>
    Public Function ExecuteSQL(ByVal SQLCmd As String) As Boolean

        Dim ExecStatus As Boolean = False
        Try

            ' The connection is opened only if it is closed; an open one left by an earlier caller
            ' is reused.
            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim ExecuteSQLCmd As SQLiteCommand
            ExecuteSQLCmd = Connect.CreateCommand

            ExecuteSQLCmd.CommandText = SQLCmd
            ' The text runs as given; callers such as RecordMove double single quotes themselves
            ' before building it.
            ExecuteSQLCmd.ExecuteNonQuery()

            ExecuteSQLCmd.Dispose()

            ExecStatus = True
            Return ExecStatus
        Catch ex As Exception
            MsgBox("[ExecuteSQL] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
            Return ExecStatus
        End Try

    End Function


    ''' <summary>
    ''' Does the same as ExecuteSQL, except that it closes an open connection and reopens it before
    ''' running the statement.
    ''' </summary>
    Public Function RemoveSaveGame(ByVal SQLCmd As String) As Boolean

        Dim ExecStatus As Boolean = False


        Try

            If Connect.State = ConnectionState.Open Then Connect.Close()

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim ExecuteSQLCmd As SQLiteCommand
            ExecuteSQLCmd = Connect.CreateCommand

            ExecuteSQLCmd.CommandText = SQLCmd
            ExecuteSQLCmd.ExecuteNonQuery()

            ExecuteSQLCmd.Dispose()

            ExecStatus = True
            Return ExecStatus
        Catch ex As Exception
            MsgBox("[RemoveSaveGame] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
            Return ExecStatus
        End Try

    End Function


    ''' <summary>
    ''' Deletes every row saved under the game ID in Savegame.txt_game_id, first from the child
    ''' tables and then the SaveGames row itself. Callers must invoke it while that box still holds
    ''' the ID.
    ''' </summary>
    Public Sub doRollBack()

        ' The ID is converted outside the Try, so a blank box throws to the caller.
        Dim GameID As Integer = CInt(Savegame.txt_game_id.Text)
        Dim Cmd As String

        Try

            If Connect.State = ConnectionState.Open Then Connect.Close()

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim ExecuteSQLCmd As SQLiteCommand
            ExecuteSQLCmd = Connect.CreateCommand

            ' Child tables are cleared before the Savegames row, which is deleted last in the same
            ' batch that turns foreign key enforcement on.
            Cmd = "delete from Checkers where GME_ID =" & GameID
            ExecuteSQLCmd.CommandText = Cmd
            ExecuteSQLCmd.ExecuteNonQuery()

            Cmd = "delete from Points where GME_ID =" & GameID
            ExecuteSQLCmd.CommandText = Cmd
            ExecuteSQLCmd.ExecuteNonQuery()

            Cmd = "delete from Checkers where GME_ID =" & GameID
            ExecuteSQLCmd.CommandText = Cmd
            ExecuteSQLCmd.ExecuteNonQuery()

            Cmd = "delete from Player where GME_ID =" & GameID
            ExecuteSQLCmd.CommandText = Cmd
            ExecuteSQLCmd.ExecuteNonQuery()

            Cmd = "delete from Turnstatus where GME_ID =" & GameID
            ExecuteSQLCmd.CommandText = Cmd
            ExecuteSQLCmd.ExecuteNonQuery()

            Cmd = "PRAGMA foreign_keys = ON; delete from Savegames where ID =" & GameID
            ExecuteSQLCmd.CommandText = Cmd
            ExecuteSQLCmd.ExecuteNonQuery()

            ExecuteSQLCmd.Dispose()
            ' Closing ends the foreign key setting, so a save tried again can write its log rows
            ' before their Savegames row.
            Connect.Close()


        Catch ex As Exception
            MsgBox("[doRollBack] error " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
        End Try
    End Sub
    ''' <summary>
    ''' Save End of Game
    ''' </summary>
    Public Sub SaveEndGame()

        Dim Success As Boolean = False
        Dim Descriptie As String
        ' With RecordingID 12, for example, the description reads "Saved Endgame situation
        ' belonging to savegame ID 12".
        Descriptie = "Saved Endgame situation belonging to savegame ID " & RecordingID
        WriteRecordingEindSituatie(Success, Descriptie)

    End Sub

    ''' <summary>
    ''' Loads every Moves row for the recording chosen in LoadRecording into RecordedMoves, ordered
    ''' by Number.
    ''' </summary>
    Public Sub LoadRecordedMoves(ByRef Succes As Boolean)

        ' Succes starts True, so a recording with no moves returns True and leaves RecordedMoves
        ' as it was.
        Succes = True

        Dim Inx As Integer = -1
        Dim GME_ID As Integer = CInt(LoadRecording.txt_game_id.Text)
        Dim MySQL As String
        Dim AantalRecords As Integer
        MySQL = "select count(*) from Moves where GME_ID= " & GME_ID
        AantalRecords = Get_Aantal(MySQL)
        If AantalRecords = 0 Then Exit Sub

        ' The array is sized from a separate count first. With 25 moves, indexes run 0 to 24 and
        ' are filled in order as Inx rises from -1.
        ReDim RecordedMoves(AantalRecords - 1)

        ' Ordering by Number returns the moves in the sequence RecordMove numbered them.
        MySQL = "select * from Moves where GME_ID= " & GME_ID & " order by Number asc"
        Try
            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand
            SQLCmd.CommandText = MySQL

            Dim MySQLDataReader As SQLiteDataReader
            MySQLDataReader = SQLCmd.ExecuteReader()

            While MySQLDataReader.Read()
                If MySQLDataReader.HasRows Then
                    If IsDBNull(MySQLDataReader.Item(0)) = False Then
                        Succes = True

                        ' Inx starts at -1, so the first row lands at index 0. If more rows arrive
                        ' than were counted, the index runs past the array and the catch reports
                        ' failure.
                        Inx = Inx + 1
                        RecordedMoves(Inx).ID = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("ID"))
                        RecordedMoves(Inx).Number = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("Number"))
                        RecordedMoves(Inx).Die1 = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("Die1"))
                        RecordedMoves(Inx).Die2 = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("Die2"))
                        RecordedMoves(Inx).Die1_checked = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("Die1_checked"))
                        RecordedMoves(Inx).Die2_checked = MySQLDataReader.GetBoolean(MySQLDataReader.GetOrdinal("Die2_checked"))
                        RecordedMoves(Inx).AllowedDoubleCount = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("AllowedDoubleCount"))
                        RecordedMoves(Inx).AllowedDie1Count = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("AllowedDie1Count"))
                        RecordedMoves(Inx).AllowedDie2Count = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("AllowedDie2Count"))
                        RecordedMoves(Inx).Ogen = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("Ogen"))
                        RecordedMoves(Inx).Player = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("Player"))
                        RecordedMoves(Inx).PlayerID = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("PlayerID"))
                        RecordedMoves(Inx).Checker_ID = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("Checker_ID"))
                        RecordedMoves(Inx).Source = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("Source"))
                        RecordedMoves(Inx).Destination = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("Destination"))
                        ' RecordMove writes the literal empty into Log_text for every move it
                        ' stores.
                        RecordedMoves(Inx).Log_text = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("Log_text"))
                        RecordedMoves(Inx).Txt_info = MySQLDataReader.GetString(MySQLDataReader.GetOrdinal("Txt_info"))
                        RecordedMoves(Inx).GME_ID = MySQLDataReader.GetInt32(MySQLDataReader.GetOrdinal("GME_ID"))

                    End If
                End If
            End While

            SQLCmd.Dispose()

            MySQLDataReader.Close()
            MySQLDataReader.Dispose()

        Catch ex As Exception
            Succes = False
            MsgBox("[LoadRecordedMoves] error " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one SaveGames row holding the shared turn and dice state and the info and
    ''' description texts, using the ID from Savegame.txt_game_id. It returns True only if the
    ''' insert ran.
    ''' </summary>
    Public Function WriteToSaveGames() As Boolean

        Dim WTTSStatus As Boolean = False
        Dim GameID As Integer = CInt(Savegame.txt_game_id.Text)

        Dim Timestamp As String
        Dim MyTime As DateTime = Now()
        ' The timestamp is local time with a four-digit year, month and day followed by 24-hour
        ' hours, minutes and seconds.
        Timestamp = MyTime.ToString("yyyy-MM-dd HH:mm:ss")

        Dim Die1HasCross As Boolean
        Dim Die2HasCross As Boolean

        ' The marker's parent name sets the two flags: Die1 gives True and False, Die2 gives False
        ' and True, and anywhere else both are False, the same result RecordMove computes.
        Select Case BackGammon.pb_red_cross.Parent.Name
            Case "Die1"
                Die1HasCross = True
                Die2HasCross = False
            Case "Die2"
                Die1HasCross = False
                Die2HasCross = True
            Case Else
                Die1HasCross = False
                Die2HasCross = False
        End Select

        ' Die values come from the dice controls' Tag and are converted with CInt.
        Dim Die1Value As Integer = CInt(BackGammon.Die1.Tag)
        Dim Die2Value As Integer = CInt(BackGammon.Die2.Tag)
        ' The result is -1 when TurnStatus is Nothing and otherwise its length, so 4 entries give
        ' 4; Get_SaveGames reads it back with GetInt32.
        Dim TURNSTATUS_LENGTH As String = -1

        If Not IsNothing(TurnStatus) Then TURNSTATUS_LENGTH = TurnStatus.Length

        Try

            If Connect.State = ConnectionState.Closed Then Connect.Open()

            Dim SQLCmd As SQLiteCommand
            SQLCmd = Connect.CreateCommand

            ' Flags and counts are concatenated as literal values, with Booleans rendered as True
            ' or False. Game stage, info text and description go in as parameters.
            Dim MySqlCmd As String = "insert into SaveGames (ID, TIMESTAMP, WAIT4DICE, WAIT4SELECT, WAIT4SELECTDICE2PLAY, GAMESTAGE, GAME_IN_SESSION, CURRENT_PLAYER, ALLOWED_DIE1_COUNT, ALLOWED_DIE2_COUNT, ALLOWED_DBL_COUNT, DIE1_VALUE, DIE2_VALUE, DIE1_HAS_CROSS, DIE2_HAS_CROSS, DIE1_VISIBLE, DIE2_VISIBLE, TXT_INFO , TURNSTATUS_LENGTH, DESCRIPTION)   VALUES (" _
                & GameID & ",'" _
                & Timestamp & "'," _
                & Waiting4Dice & "," _
                & Waiting4Selection & "," _
                & Waiting4SelectDice2Play & "," _
                & "@gamestage," _
                & GameInSession & "," _
                & CurrentPlayer & "," _
                & AllowedDie1Count & "," _
                & AllowedDie2Count & "," _
                & AllowedDoubleCount & "," _
                & Die1Value & "," _
                & Die2Value & "," _
                & Die1HasCross & "," _
                & Die2HasCross & "," _
                & BackGammon.Die1.Visible & "," _
                & BackGammon.Die2.Visible & "," _
                                    & "@txtinfo" _
                & "," & TURNSTATUS_LENGTH & "," _
                                    & "@description" _
                & ") ;"

            SQLCmd.CommandText = MySqlCmd
            ' This command is newly created and runs once, so its parameters are added without
            ' clearing first.
            SQLCmd.Parameters.AddWithValue("@gamestage", GameStage & "")
            SQLCmd.Parameters.AddWithValue("@txtinfo", BackGammon.txt_info.Text & "")
            ' Both recording routines overwrite the stored description afterwards with their own
            ' update.
            SQLCmd.Parameters.AddWithValue("@description", Savegame.txt_description.Text & "")


            SQLCmd.ExecuteNonQuery()

            SQLCmd.Dispose()

            WTTSStatus = True

        Catch ex As Exception
            MsgBox("[WriteToSaveGames] error: " & ex.Message, MsgBoxStyle.Exclamation, "Backgammon says:")

        Finally
            WriteToSaveGames = WTTSStatus
        End Try

    End Function

End Module
End Namespace
