Imports System.Data.SQLite

Namespace Backgammon
Public Class LoadRecording
    Private Sub lv_MouseClick(sender As Object, e As MouseEventArgs) Handles lv.MouseClick
        Dim itm As ListViewItem
        ' MultiSelect is off, so only 0 or 1 selected rows can occur here.
        Select Case lv.SelectedItems.Count
            Case 0
                btn_load.Enabled = False
            Case 1
                itm = lv.SelectedItems(0)
                txt_game_id.Text = itm.Text
                txt_date.Text = itm.SubItems(1).Text
                txt_description.Text = CompactString(itm.SubItems(2).Text, 200, txt_description.Font, TextFormatFlags.PathEllipsis)
                btn_load.Text = "Load Recording " & txt_game_id.Text
                btn_load.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Lists the finished recordings: the SaveGames rows marked IS_RECORDING whose GME_ID links
    ''' their end row, as the replay needs; their ID is the GME_ID of their moves. Newest come first.
    ''' </summary>
    Private Sub LoadRecording_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btn_load.Enabled = False
        lv.Items.Clear()
        Try
            If Connect.State = ConnectionState.Closed Then
                Connect.Open()
            End If
            Dim cmd As SQLiteCommand = Connect.CreateCommand()
            cmd.CommandText = "select cast(ID as text), cast(TIMESTAMP as text), DESCRIPTION from SaveGames " & _
                "where IS_RECORDING=TRUE and GME_ID is not null order by id DESC"
            Using reader As SQLiteDataReader = cmd.ExecuteReader
                While reader.Read
                    lv.Items.Add(New ListViewItem(New String() {reader.GetString(0), reader.GetString(1), reader.GetString(2)}))
                End While
            End Using
        Catch ex As Exception
            MsgBox("[LoadRecording] error: " & ex.Message)
        End Try
        If lv.Items.Count = 0 Then
            Meld("There are no Recordings in the database.")
        Else
            Meld("Select Row to load the Recording")
        End If
    End Sub

    Private Sub Meld(txt As String)
        lbl_status.Items("status").Text = txt
        Application.DoEvents()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click, btn_exit.Click
        If Connect.State = ConnectionState.Open Then
            Connect.Close()
        End If
        txt_game_id.Text = ""
        txt_date.Text = ""
        txt_description.Text = ""
        Close()
    End Sub

    ''' <summary>
    ''' Puts the board at the start of the recording and hands it to the replay buttons, which take
    ''' the recorded moves from RecordedMoves and the end situation from the row linked to
    ''' Recording_GME_ID.
    ''' </summary>
    Private Sub btn_load_Click(sender As Object, e As EventArgs) Handles btn_load.Click
        Dim found As Boolean
        Cursor = Cursors.AppStarting
        ' A replay that is running ends before another recording is loaded over it.
        BackGammon.PlayTimer.Enabled = False
        SessionIsRecording = False
        Recording_GME_ID = CInt(txt_game_id.Text)
        RecordingID = Recording_GME_ID
        ' LoadRecordedMoves leaves the array untouched when there are no moves.
        RecordedMoves = Nothing
        LoadRecordedMoves(found)
        If Not found OrElse RecordedMoves Is Nothing Then
            Cursor = Cursors.Default
            Meld("Recording " & txt_game_id.Text & " holds no moves, load not possible")
            Exit Sub
        End If
        LoadBeginningOfGame(found)
        If Not found Then
            Cursor = Cursors.Default
            MsgBox("Could not load the beginning of the Recording, load not possible")
            Exit Sub
        End If
        SessionIsRecording = True
        CurrentlyRecording = False
        RecPlaypausePressed = False
        CurrentMove = 0
        Lastplayer = -1
        PlayerMoveNumber = 0
        BackGammon.pgr_bar.Maximum = RecordedMoves.Length
        BackGammon.pgr_bar.Value = 0
        BackGammon.lbl_pgr.Text = "Beginning of Recording reached."
        BackGammon.grp_progression.Visible = True
        BackGammon.grp_progression.BringToFront()
        BackGammon.txt_info.Text = "Press Start to run Recording"
        SetRecordingButtons()
        Log("Recording " & Recording_GME_ID & " loaded")
        Cursor = Cursors.Default
        Meld("Recording loaded, press Exit to return to the board")
    End Sub
End Class
End Namespace
