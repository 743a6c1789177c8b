' Lists saved games, lets the user pick one row, and rebuilds the board and game state from
' database tables for that game. On load the controls are reset and the list is filled. A
' single-row click copies that row's id, date and description into text boxes and enables the
' restore button. Restore then runs numbered steps in a fixed order: log, player type and meta
' data, turn status, players, points, then checkers. Every step after the log is checked, and a
' failed one shows a message and exits, keeping what earlier steps already changed. Cancel and
' Exit both close an open connection, clear the fields and close the form.
Namespace Backgammon
Public Class Restoregame
    ''' <summary>
    ''' The number of selected rows decides the outcome: zero disables restore and exactly one fills
    ''' the details; with more than one, neither branch runs and the fields and button keep their
    ''' previous state.
    ''' </summary>
    Private Sub lv_MouseClick(sender As Object, e As MouseEventArgs) Handles lv.MouseClick
        Dim itm As ListViewItem
        Select Case lv.SelectedItems.Count
            Case 0
                btn_restore.Enabled = False
            Case 1
                itm = lv.SelectedItems(0)
                txt_game_id.Text = itm.Text
                txt_date.Text = itm.SubItems(1).Text
                ' The description is shortened to fit a width of 200 using the text box's own
                ' font, with path-style ellipsis.
                txt_description.Text = CompactString(itm.SubItems(2).Text, 200, txt_description.Font, TextFormatFlags.PathEllipsis)
                ' The button caption carries the selected id, for example id 7 gives "Restore Game
                ' 7".
                btn_restore.Text = "Restore Game " & txt_game_id.Text
                btn_restore.Enabled = True
        End Select
    End Sub

    Private Sub Restoregame_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cursor = Cursors.AppStarting
        InitControls()
        Vul_lv()
        ' This is checked after Vul_lv, so the message reflects the rows just loaded.
        If lv.Items.Count = 0 Then
            Meld("There are no Saved Games in the database.")
        Else
            Meld("Select Row to restore the Saved game")
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub InitControls()
        btn_cancel.Enabled = True
        btn_exit.Enabled = True
        btn_restore.Enabled = False
        ' Cleared on every load; only the Cancel handler sets it to True.
        CancelWasPressed = False
    End Sub
    Private Sub Meld(txt As String)
        lbl_status.Items("status").Text = txt
        ' DoEvents lets the status text repaint at once, because the restore steps run on the UI
        ' thread between messages.
        Application.DoEvents()
    End Sub
    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        If Connect.State = ConnectionState.Open Then
            Connect.Close()
        End If
        txt_game_id.Text = ""
        txt_date.Text = ""
        txt_description.Text = ""
        ' This flag is the only difference between Cancel and Exit.
        CancelWasPressed = True
        Close()
    End Sub
    Private Sub btn_exit_Click(sender As Object, e As EventArgs) Handles btn_exit.Click
        If Connect.State = ConnectionState.Open Then
            Connect.Close()
        End If
        txt_game_id.Text = ""
        txt_date.Text = ""
        txt_description.Text = ""
        Close()
    End Sub

    Private Sub btn_restore_Click(sender As Object, e As EventArgs) Handles btn_restore.Click
        Cursor = Cursors.AppStarting
        Dim found As Boolean
        Dim query As String
        '
        ' Get all data in order to update the Game to the state it was saved in.
        '
        ' 1. Restore Logging
        '
        query = "select * from Logrecord where GME_ID =" & CInt(txt_game_id.Text) & " order by REGELNR asc"
        Get_LogRecord(query)
        Meld("Step 1: Resetting Game Board and retrieving log")
        ' The board is emptied before any saved data is applied, so checkers placed in step 6
        ' start from a clear board.
        ParkAllStones()
        query = ""
        Meld("Step 1: Complete")
        Meld("Step 2: Restoring Meta Game data")
        query = "select count(*) from Player where MYTYPEOFPLAYER ='Computer Opponent' and GME_ID=" & CInt(txt_game_id.Text)
        ' A count of zero computer-opponent rows selects man-to-man and hides both colour
        ' pictures; any higher count selects play against the computer.
        If Get_Aantal(query) = 0 Then
            '
            ' No computer opponent: man - man
            ' 
            BackGammon.rb_man_to_man.Checked = True
            BackGammon.pb_red.Visible = False
            BackGammon.pb_black.Visible = False
        Else
            BackGammon.rb_vs_computer.Checked = True
            BackGammon.pb_red.Visible = True
            BackGammon.pb_black.Visible = True
        End If
        found = False
        query = "select * from SaveGames where ID =" & CInt(txt_game_id.Text)
        ' found is checked right after the call, and the returned record is kept in slot 0.
        SaveGameArray(0) = Get_SaveGames(query, found)
        If Not found Then
            Cursor = Cursors.Default
            MsgBox("Could not retrieve Meta Game Data, restore not possible")
            Exit Sub
        End If
        Meld("Step 2: Complete")
        RestoreMetaData()
        Meld("Step 3: Restoring Player TurnStatus Information")
        '
        ' Process TurnStatus
        '
        query = "select * from TurnStatus where GME_ID =" & CInt(txt_game_id.Text)
        found = Get_TurnStatus(query)
        If Not found Then
            Cursor = Cursors.Default
            MsgBox("Could not retrieve Player TurnStatus Information, restore not possible")
            Exit Sub
        End If
        Meld("Step 3: Complete")
        Meld("Step 4: Restoring Player Information")
        '
        ' Process Player
        '
        query = "select * from Player where GME_ID =" & CInt(txt_game_id.Text)
        found = Get_player(query)
        If Not found Then
            Cursor = Cursors.Default
            MsgBox("Could not retrieve Player Information, restore not possible")
            Exit Sub
        End If
        Meld("Step 4: Complete")
        Meld("Step 5: Restoring Points Information")
        '
        ' Process Points
        '
        query = "select * from Points where GME_ID =" & CInt(txt_game_id.Text)
        found = Get_Points(query)
        If Not found Then
            Cursor = Cursors.Default
            MsgBox("Could not retrieve Points Information, restore not possible")
            Exit Sub
        End If
        Meld("Step 5: Complete")
        Meld("Step 6: Restoring Checkers Locations")
        '
        ' Process Checkers
        '
        query = "select * from Checkers where GME_ID =" & CInt(txt_game_id.Text)
        found = Get_Checkers(query)
        If Not found Then
            Cursor = Cursors.Default
            MsgBox("Could not retrieve Checker Information, restore not possible")
            Exit Sub
        End If
        ' Loading the checker rows and placing them on the board are checked separately, and both
        ' use the same failure message.
        found = RestoreCheckers()
        If Not found Then
            Cursor = Cursors.Default
            MsgBox("Could not retrieve Checker Information, restore not possible")
            Exit Sub
        End If
        Application.DoEvents()

        SetPawnCanMove()
        SetSurplusLabels()
        BackGammon.pb_crown.Visible = False

        ' The bear-off indicators are only switched on here, never off.
        If PlayerCanBearOff("Red") Then
            BackGammon.pb_red_bear.Visible = True
        End If
        If PlayerCanBearOff("Black") Then
            BackGammon.pb_black_bear.Visible = True
        End If

        ' A restored game starts without recording but with recording allowed, then the buttons
        ' are refreshed to match.
        SessionIsRecording = False
        CurrentlyRecording = False
        RecordingAllowed = True
        SetRecordingButtons()
        If Connect.State = ConnectionState.Open Then
            Connect.Close()
        End If
        '
        ' Restore done
        '
        Meld("Restore succesful, press Exit to return to the restored Game")
        Cursor = Cursors.Default

    End Sub

    Private Sub lv_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lv.SelectedIndexChanged

    End Sub

    Private Sub grp_restore_Enter(sender As Object, e As EventArgs) Handles grp_restore.Enter

    End Sub

    Private Sub lbl_batch_list_Click(sender As Object, e As EventArgs) Handles lbl_batch_list.Click

    End Sub
End Class
End Namespace
